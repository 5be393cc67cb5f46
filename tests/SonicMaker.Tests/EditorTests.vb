Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 as a user would: clicks on menus, buttons and palette controls, the mouse on the
' canvas, and answers to the modal dialogs.
Public Class EditorTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test starts with a fresh
    ''' editor window that no earlier test has touched.
    ''' </summary>
    Private ReadOnly f As New Form1
    ''' <summary>
    ''' A fresh, randomly named temp folder for this test's saved and exported files; Dispose
    ''' deletes it with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Counts the modal windows that Answer has closed, so a test can check how many dialogs its
    ''' clicks actually raised.
    ''' </summary>
    Private answered As Integer

    ''' <summary>
    ''' The form is placed at the screen origin so that Panel2.PointToScreen and Cursor.Position map
    ''' predictably. DoEvents lets the shown window finish its pending messages before a test drives
    ''' it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        f.StartPosition = FormStartPosition.Manual
        f.Location = Point.Empty
        f.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ' Raises a control's event as WinForms does, through its protected On... method.
    Private Shared Sub Raise(ByVal c As Object, ByVal name As String, Optional ByVal e As EventArgs = Nothing)
        ' GetMethod returns Nothing when the control has no such protected method, and Invoke then
        ' throws. A missing event argument becomes EventArgs.Empty.
        c.GetType().GetMethod("On" & name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub

    Private Function Item(ByVal name As String) As Control
        ' The canvas's ControlCollection string indexer returns Nothing when no item has that
        ' name.
        Return f.Panel2.Controls(name)
    End Function

    ' Answers the next modal window, a file dialog or a message box, with its accept or its cancel button.
    Private Sub Answer(ByVal accept As Boolean)
        ' Call this before the click that opens the dialog, because PerformClick blocks inside the
        ' modal loop. The timer still ticks on the UI thread there, every 100 ms, until some open
        ' form has an AcceptButton. If no dialog appears, the timer keeps running and answers the
        ' next one that does.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each m As Form In Application.OpenForms
                                   If m.AcceptButton IsNot Nothing Then
                                       t.Stop()
                                       answered += 1
                                       CType(If(accept, m.AcceptButton, m.CancelButton), IButtonControl).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ' Grabs an item (gx, gy) inside it and drags it until its corner would be at (x, y).
    Private Sub Drag(ByVal c As Control, ByVal gx As Integer, ByVal gy As Integer, ByVal x As Integer, ByVal y As Integer)
        ' The cursor first goes to the grab point in screen coordinates, then moves by (x - left,
        ' y - top). The move and up events carry the same in-item offsets as the down event, so
        ' only the cursor position changes between them.
        Cursor.Position = f.Panel2.PointToScreen(New Point(c.Left + gx, c.Top + gy))
        Raise(c, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, gx, gy, 0))
        Cursor.Position = f.Panel2.PointToScreen(New Point(x + gx, y + gy))
        Raise(c, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, gx, gy, 0))
        Raise(c, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, gx, gy, 0))
    End Sub

    Private Sub Place(ByVal palette As Control, ByVal x As Integer, ByVal y As Integer)
        ' The palette click adds an item named after the palette control plus "Make". Setting
        ' Location directly then skips dragging and snapping.
        Raise(palette, "Click")
        Item(palette.Name & "Make").Location = New Point(x, y)
    End Sub

    <Fact>
    Public Sub Start_MyApplicationOpensForm1WithTheMarkerInTheCorner()
        ' Builds the VB application object through its non-public constructor and calls
        ' OnCreateMainForm as startup would. The marker must sit at the origin with size 29x39,
        ' and the grid must be off.
        Dim app As Object = Activator.CreateInstance(GetType(Form1).Assembly.GetType("SonicMaker.My.MyApplication"), True)
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Using main As Form1 = app.GetType().GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(app)
            main.Show()
            Assert.Equal(New Rectangle(0, 0, 29, 39), main.Panel2.Controls("Sonic1Make").Bounds)
            Assert.Null(main.Panel2.BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub Tile_PlacedAtTheVisibleTopLeftOfTheCanvas()
        Raise(f.Tile1, "Click")
        Assert.Equal(New Rectangle(0, 0, 256, 256), Item("Tile1Make").Bounds)
        ' Once Panel1 is scrolled to (300, 200), the next tile lands at that canvas point. The
        ' marker stays first in the control collection after items are added.
        f.Panel1.AutoScrollPosition = New Point(300, 200)
        Raise(f.Tile12, "Click")
        Assert.Equal(New Rectangle(300, 200, 256, 256), Item("Tile12Make").Bounds)
        Assert.Equal("Sonic1Make", f.Panel2.Controls(0).Name)
    End Sub

    <Fact>
    Public Sub Objects_PlacedWithTheirSizes()
        For Each p In {Tuple.Create(f.Ring1, 16, 16), Tuple.Create(f.Monitor5, 32, 32), Tuple.Create(f.Spike1, 32, 32),
                       Tuple.Create(f.Motobug1, 48, 32), Tuple.Create(f.Bridge1, 192, 16), Tuple.Create(f.Waterfall1, 64, 128)}
            Raise(p.Item1, "Click")
            Assert.Equal(New Size(p.Item2, p.Item3), Item(p.Item1.Name & "Make").Size)
        Next
    End Sub

    ''' <summary>
    ''' The drag moves the tile by its grab point (200, 150) until its corner is at (50, 40). A
    ''' later move with no button held must leave it there. The marker can be dragged like any item.
    ''' </summary>
    <Fact>
    Public Sub Drag_MovesItemsOnlyWhileTheButtonIsHeld()
        Raise(f.Tile3, "Click")
        Dim tile As Control = Item("Tile3Make")
        Drag(tile, 200, 150, 50, 40)
        Assert.Equal(New Point(50, 40), tile.Location)
        Raise(tile, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
        Assert.Equal(New Point(50, 40), tile.Location)
        Drag(Item("Sonic1Make"), 10, 10, 300, 20)
        Assert.Equal(New Point(300, 20), Item("Sonic1Make").Location)
    End Sub

    <Fact>
    Public Sub Drag_SnapsByTheKindOfItem()
        f.CheckBox2.Checked = True
        Raise(f.Tile1, "Click")
        Raise(f.Monitor1, "Click")
        Raise(f.Bridge1, "Click")
        Drag(Item("Tile1Make"), 120, 110, 150, 100)
        Assert.Equal(New Point(128, 128), Item("Tile1Make").Location)
        Drag(Item("Monitor1Make"), 5, 5, 41, 57)
        Assert.Equal(New Point(48, 64), Item("Monitor1Make").Location)
        Drag(Item("Bridge1Make"), 5, 5, 41, 57)
        Assert.Equal(New Point(48, 64), Item("Bridge1Make").Location)
        Drag(Item("Sonic1Make"), 5, 5, 41, 57)
        Assert.Equal(New Point(40, 56), Item("Sonic1Make").Location)
    End Sub

    <Fact>
    Public Sub DoubleClick_DeletesAnItemButNotTheMarker()
        Raise(f.Ring1, "Click")
        ' Double-clicking removes the ring, but the marker survives its own double-click, so it is
        ' the only control left.
        Raise(Item("Ring1Make"), "DoubleClick")
        Raise(Item("Sonic1Make"), "DoubleClick")
        Assert.Equal({"Sonic1Make"}, f.Panel2.Controls.Cast(Of Control).Select(Function(c) c.Name))
    End Sub

    <Fact>
    Public Sub ShowGrid_PutsTheGridBehindTheCanvas()
        f.CheckBox1.Checked = True
        ' Turning the grid on makes the canvas show the very same image object that Panel5 holds.
        Assert.Same(f.Panel5.BackgroundImage, f.Panel2.BackgroundImage)
        f.CheckBox1.Checked = False
        Assert.Null(f.Panel2.BackgroundImage)
    End Sub

    <Fact>
    Public Sub MouseMove_ShowsTheCursorPositionOnTheCanvas()
        ' The cursor and the event arguments carry the same point, so the status labels read 120
        ' and 80 whichever source the form uses.
        Cursor.Position = f.Panel2.PointToScreen(New Point(120, 80))
        Raise(f.Panel2, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, 120, 80, 0))
        Assert.Equal("120 80", f.ToolStripStatusLabel1.Text & " " & f.ToolStripStatusLabel4.Text)
    End Sub

    <Fact>
    Public Sub New_ClearsTheCanvasFromTheMenuAndTheToolbar()
        ' Both New commands are checked. After the confirmation is accepted, only the marker
        ' remains, back at the origin even though it was moved to (90, 90).
        For Each b As ToolStripItem In {f.NewGameToolStripMenuItem, f.ToolStripButton1}
            Place(f.Tile2, 0, 0)
            Item("Sonic1Make").Location = New Point(90, 90)
            Answer(True)
            b.PerformClick()
            Assert.Equal(New Rectangle(0, 0, 29, 39), Assert.Single(f.Panel2.Controls.Cast(Of Control)).Bounds)
        Next
    End Sub

    <Fact>
    Public Sub New_AsksNothingWithOnlyTheMarker_AndKeepsTheLayoutWhenDeclined()
        ' Trace: with only the marker, neither New command shows a dialog, so answered stays 0 and
        ' the timer keeps waiting. The ring then makes the menu's New ask, and the waiting timer
        ' declines it (1). A second Answer declines the toolbar's prompt (2). The marker and the
        ' ring remain.
        Answer(False)
        f.ToolStripButton1.PerformClick()
        f.NewGameToolStripMenuItem.PerformClick()
        Assert.Equal(0, answered)
        Place(f.Ring1, 0, 0)
        f.NewGameToolStripMenuItem.PerformClick()
        Answer(False)
        f.ToolStripButton1.PerformClick()
        Assert.Equal(2, answered)
        Assert.Equal(2, f.Panel2.Controls.Count)
    End Sub

    <Fact>
    Public Sub Save_WritesTheMarkerFootThenEveryItem()
        ' The marker moved to (100, 50) is saved as 114.5 and 89: its left plus half its width of
        ' 29, and its top plus its height of 39. Each item follows as its name, x and y. Each
        ' command saves to its own file, named after its text.
        Place(f.Tile1, 256, 0)
        Item("Sonic1Make").Location = New Point(100, 50)
        For Each b As ToolStripItem In {f.ToolStripButton3, f.SaveForSonicMakerToolStripMenuItem}
            Dim file As String = Path.Combine(dir, b.Text & ".sml")
            f.SaveFileDialog1.FileName = file
            Answer(True)
            b.PerformClick()
            Assert.Equal({"114.5", "89", "Tile1Make", "256", "0"}, IO.File.ReadAllLines(file))
        Next
    End Sub

    Private Function Layout() As String()
        ' Lines are sorted so two layouts compare equal whatever order the controls are in.
        Return f.Panel2.Controls.Cast(Of Control).Select(Function(c) c.Name & " " & c.Bounds.ToString).OrderBy(Function(l) l).ToArray
    End Function

    <Fact>
    Public Sub Open_BringsBackWhatSaveWrote_AndCancelKeepsTheCanvas()
        ' Round trip: save, clear with New, then open, which must rebuild every name and bounds. A
        ' cancelled Open must leave the canvas as it is.
        Place(f.Tile4, 256, 0)
        Place(f.Ring1, 300, 40)
        Place(f.Spike1, 64, 200)
        Item("Sonic1Make").Location = New Point(100, 50)
        Dim saved As String() = Layout()
        f.SaveFileDialog1.FileName = Path.Combine(dir, "a.sml")
        Answer(True)
        f.ToolStripButton3.PerformClick()
        Answer(True)
        f.ToolStripButton1.PerformClick()
        f.OpenFileDialog1.FileName = Path.Combine(dir, "a.sml")
        Answer(True)
        f.ToolStripButton2.PerformClick()
        Assert.Equal(saved, Layout())
        Answer(False)
        f.ToolStripButton2.PerformClick()
        Assert.Equal(saved, Layout())
    End Sub

    <Fact>
    Public Sub Export_WritesTheEngineFile_AndOffersSmlAgain()
        ' The accepted dialog writes Level.dat into InitialDirectory. It holds the level name, the
        ' marker foot for a marker at the origin (14.5, 39), the room size 4096 x 3072, and one
        ' instance_create per item with an "obj" prefix, the later-placed item first. The save
        ' dialog's filter must match the open dialog's again afterwards. The file is deleted so
        ' that the second command's write is checked on its own.
        f.TextBox1.Text = "Zone 1"
        Place(f.Ring1, 40, 8)
        Place(f.Motobug1, 300, 200)
        f.SaveFileDialog1.InitialDirectory = dir
        For Each b As ToolStripItem In {f.SaveForGMEngineToolStripMenuItem, f.GameMakerEngineToolStripMenuItem}
            Answer(True)
            b.PerformClick()
            Assert.Equal({"Zone 1", "14.5", "39", "4096", "3072", "instance_create(300,200,objMotobug1Make); instance_create(40,8,objRing1Make); "},
                         File.ReadAllLines(Path.Combine(dir, "Level.dat")))
            Assert.Equal(f.OpenFileDialog1.Filter, f.SaveFileDialog1.Filter)
            File.Delete(Path.Combine(dir, "Level.dat"))
        Next
    End Sub

    <Fact>
    Public Sub TestButton_WritesTheLevelBesideTheProgramAndStartsTheEngine()
        ' The test host's folder stands for the program's; a script in the engine's place tells that it was started.
        Dim data As String = Path.Combine(Application.StartupPath, "data")
        Dim engine As String = Path.Combine(data, "engines", "AutoGMSonic.exe")
        ' The folder must not exist beforehand, so the recursive delete in Finally removes only
        ' what this test made.
        Assert.False(Directory.Exists(data), data)
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(engine))
            ' A shell script stands in for the engine executable; chmod makes it runnable, so this
            ' test needs a Unix-like host with sh.
            File.WriteAllText(engine, "#!/bin/sh" & vbLf & "touch " & dir & "/started" & vbLf)
            Process.Start("chmod", "+x " & engine).WaitForExit()
            f.TextBox1.Text = "Zone 1"
            Place(f.Tile5, 256, 0)
            Place(f.Spike1, 40, 216)
            f.ToolStripButton5.PerformClick()
            Assert.Equal({"Zone 1", "14.5", "39", "4096", "3072", "instance_create(40,216,objSpike1Make); instance_create(256,0,objTile5Make); "},
                         File.ReadAllLines(Path.Combine(data, "engines", "tempdata.dat")))
            ' The started process runs on its own, so the test polls up to 100 times at 100 ms,
            ' about ten seconds.
            Dim waited As Integer = 0
            While Not File.Exists(Path.Combine(dir, "started")) AndAlso waited < 100
                Threading.Thread.Sleep(100)
                waited += 1
            End While
            Assert.True(File.Exists(Path.Combine(dir, "started")))
        Finally
            Directory.Delete(data, True)
        End Try
    End Sub

    <Fact>
    Public Sub LevelName_SetsTheTitle()
        f.TextBox1.Text = "Zone 1"
        ' The title is the level name followed by " - Sonic Maker".
        Assert.Equal("Zone 1 - Sonic Maker", f.Text)
    End Sub

    <Fact>
    Public Sub BasicControls_OpensTheHelpWindow()
        f.BasicControlsToolStripMenuItem.PerformClick()
        ' Single fails unless exactly one help window is open; Using closes it afterwards.
        Using help As Form = Application.OpenForms.OfType(Of Form2).Single()
            Assert.Contains("Double-click", help.Controls(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub UnfinishedCommands_SayTheyAreNotAvailable()
        ' Each of the four commands must raise exactly one modal window; each window is accepted
        ' in turn.
        For Each b As ToolStripItem In {f.ToolStripMenuItem2, f.SaveGameToolStripMenuItem, f.UndoToolStripMenuItem, f.RedoToolStripMenuItem}
            Answer(True)
            b.PerformClick()
        Next
        Assert.Equal(4, answered)
    End Sub
End Class
