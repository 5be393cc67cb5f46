' Runs a drag-and-drop level editor. Clicking a palette control drops a PictureBox copy of its
' image onto the canvas Panel2, named after that control plus "Make", and the Ind* handlers let
' the user drag, grid-snap or double-click-delete each copy. The copy named "Sonic1Make" is the
' start marker: it is created at load, raised after each placement, never deleted, and its
' bottom-centre opens every save and export. Drag state lives on the controls: AliceBlue BackColor
' marks the dragged item, and NumericUpDown3 and 4 hold the grab offset. LoadLevel reads saves
' back, finding each image by stripping "Make".
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Sonic1's BackgroundImage is the image used for the start marker Sonic1Make.
    ''' </summary>
    Friend WithEvents Sonic1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Panel5 only supplies the background image that CheckBox1 shows behind the canvas.
    ''' </summary>
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    ''' <summary>
    ''' TextBox1 holds the level name, which goes into the title and the engine exports.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Moves the dragged item so the cursor keeps the grab offset recorded by IndMouseDown: the new
    ''' top-left is the cursor position in Panel2 minus that offset. Every canvas item is wired
    ''' here, and sender is late-bound, so the members used must exist at run time.
    ''' </summary>
    Protected Sub IndMouseMove(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim P As System.Drawing.Point = Panel2.PointToClient(System.Windows.Forms.Cursor.Position)
        Dim X As Integer = P.X - NumericUpDown3.Value
        Dim Y As Integer = P.Y - NumericUpDown4.Value
        sender.Refresh()
        ' With snapping on, the step is half the item's size for most items, 16 for 192-wide items
        ' and 8 for the three named items; a 256 tile therefore moves in steps of 128 and a 32
        ' monitor in steps of 16.
        If CheckBox2.Checked = True Then
            If Not (sender.name = "Sonic1Make" Or sender.name = "Motobug1Make" Or sender.name = "Spike1Make") Then
                If Not sender.width = 192 Then
                    SnapToGridX(X, sender.Width / 2)
                    SnapToGridY(Y, sender.Height / 2)
                Else
                    SnapToGridX(X, 16)
                    SnapToGridY(Y, 16)
                End If
            Else
                SnapToGridX(X, 8)
                SnapToGridY(Y, 8)
            End If
        End If
        ' Snapping runs on every move, but the position is only applied between MouseDown and
        ' MouseUp, so hovering never moves an item.
        If sender.backcolor = Color.AliceBlue Then
            sender.Left = X
            sender.Top = Y
        End If
    End Sub
    ''' <summary>
    ''' Starts a drag: marks sender for IndMouseMove and stores where the cursor grabbed it, e.g.
    ''' cursor at (300,200) on an item at (256,128) stores (44,72). Setting Value outside a
    ''' NumericUpDown's Minimum..Maximum throws, so their range must cover such offsets.
    ''' </summary>
    Protected Sub IndMouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.backcolor = Color.AliceBlue
        Dim X As Integer = Panel2.PointToClient(System.Windows.Forms.Cursor.Position).X
        Dim Y As Integer = Panel2.PointToClient(System.Windows.Forms.Cursor.Position).Y
        NumericUpDown3.Value = X - sender.Left
        NumericUpDown4.Value = Y - sender.Top
        ' Items 256 wide, as tiles are made, are not raised, so grabbing a tile leaves smaller
        ' objects above it.
        If Not sender.width = 256 Then
            sender.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Ends the drag; once BackColor is no longer AliceBlue, IndMouseMove stops moving the item.
    ''' </summary>
    Protected Sub IndMouseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.backcolor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Rounds X to the nearest multiple of W. CInt rounds halves to even, so with W = 8, X = 12
    ''' gives 1.5 → 2 → 16 and X = 20 gives 2.5 → 2 → 16. A zero W makes CInt throw.
    ''' </summary>
    Private Sub SnapToGridX(ByRef X As Integer, ByVal W As Double)
        X = W * CInt(X / W)
    End Sub
    ''' <summary>
    ''' Same rounding as SnapToGridX, applied to Y with step H.
    ''' </summary>
    Private Sub SnapToGridY(ByRef Y As Integer, ByVal H As Double)
        Y = H * CInt(Y / H)
    End Sub
    ''' <summary>
    ''' Places a draggable copy at the top-left of Panel2's visible area: a negative Left or Top is
    ''' flipped, so Left = -300 puts the item at x 300. Called for the marker itself, the Find below
    ''' returns the control just created, which is how Form1_Load can make the marker with this
    ''' method.
    ''' </summary>
    Public Sub TileMake(ByVal tileimage As Image, ByVal name As String, ByVal W As Integer, ByVal H As Integer)
        Dim newPicturebox As New PictureBox
        Dim a As Integer = 0
        Dim b As Integer = 0
        If Panel2.Left < 0 Then
            a = (Panel2.Left * -1)
        End If
        If Panel2.Top < 0 Then
            b = (Panel2.Top * -1)
        End If
        newPicturebox.Left = a
        newPicturebox.Top = b
        newPicturebox.Name = name
        newPicturebox.Width = W
        newPicturebox.Height = H
        newPicturebox.Cursor = Cursors.Hand
        newPicturebox.Parent = Panel2
        newPicturebox.BackColor = Color.Transparent
        newPicturebox.Image = tileimage
        ' Items exactly 42 wide get no double-click handler, so IndClick cannot delete them.
        If Not newPicturebox.Width = 42 Then
            AddHandler newPicturebox.DoubleClick, AddressOf IndClick
        End If
        AddHandler newPicturebox.MouseUp, AddressOf IndMouseUp
        AddHandler newPicturebox.MouseDown, AddressOf IndMouseDown
        AddHandler newPicturebox.MouseMove, AddressOf IndMouseMove
        newPicturebox.Show()
        newPicturebox.Focus()
        newPicturebox.BringToFront()
        ' Raises the marker over every item; Find returns an empty array, so indexing throws, if
        ' Panel2 holds no Sonic1Make.
        Panel2.Controls.Find("Sonic1Make", True)(0).BringToFront()
    End Sub
    ''' <summary>
    ''' Like TileMake, but at an explicit position and always deletable; LoadLevel uses it to
    ''' restore the marker. The Find covers the whole form and still reaches the marker, since
    ''' palette controls are named without the Make suffix.
    ''' </summary>
    Public Sub TileMakeExt(ByVal tileimage As Image, ByVal name As String, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer)
        Dim newPicturebox As New PictureBox
        newPicturebox.Left = X
        newPicturebox.Top = Y
        newPicturebox.Name = name
        newPicturebox.Width = W
        newPicturebox.Height = H
        newPicturebox.Cursor = Cursors.SizeAll
        newPicturebox.Parent = Panel2
        newPicturebox.BackColor = Color.Transparent
        newPicturebox.BorderStyle = BorderStyle.None
        newPicturebox.Image = tileimage
        AddHandler newPicturebox.DoubleClick, AddressOf IndClick
        AddHandler newPicturebox.MouseUp, AddressOf IndMouseUp
        AddHandler newPicturebox.MouseDown, AddressOf IndMouseDown
        AddHandler newPicturebox.MouseMove, AddressOf IndMouseMove
        newPicturebox.Show()
        newPicturebox.Focus()
        newPicturebox.BringToFront()
        Me.Controls.Find("Sonic1Make", True)(0).BringToFront()
    End Sub
    ''' <summary>
    ''' Double-click deletes a canvas item, except the marker, which saves and exports look up by
    ''' name.
    ''' </summary>
    Protected Sub IndClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not sender.name = "Sonic1Make" Then
            Panel2.Controls.Remove(sender)
            sender.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each palette click passes its background image to TileMake with Make appended to its name;
    ''' LoadLevel strips those four characters to find this palette control again. Tiles are placed
    ''' 256 by 256.
    ''' </summary>
    Private Sub Tile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tile11.Click, Tile10.Click, Tile9.Click, Tile8.Click, Tile7.Click, Tile6.Click, Tile5.Click, Tile4.Click, Tile3.Click, Tile2.Click, Tile12.Click, Tile1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", 256, 256)
    End Sub
    ''' <summary>
    ''' Rings are 16 by 16, monitors 32 by 32, spikes as wide as their image and 32 high, the enemy
    ''' 48 by 32, bridge and waterfall at their image size.
    ''' </summary>
    Private Sub Ring1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ring1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", 16, 16)
    End Sub
    Private Sub Monitor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Monitor7.Click, Monitor6.Click, Monitor5.Click, Monitor4.Click, Monitor3.Click, Monitor2.Click, Monitor1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", 32, 32)
    End Sub
    Private Sub Spike_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Spike1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", sender.BackGroundImage.Width, 32)
    End Sub
    Private Sub Enemy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Motobug1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", 48, 32)
    End Sub
    Private Sub Bridge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bridge1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", sender.BackGroundImage.Width, sender.BackGroundImage.Height)
    End Sub
    Private Sub Waterfall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Waterfall1.Click
        TileMake(sender.BackGroundImage, sender.Name & "Make", sender.BackGroundImage.Width, sender.BackGroundImage.Height)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Panel2.BackgroundImage = Panel5.BackgroundImage
        Else
            Panel2.BackgroundImage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Creates the marker at a fixed 29 by 39 before anything else, since placement, saves and
    ''' exports look it up by name, then applies the background checkbox's starting state.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TileMake(Sonic1.BackgroundImage, "Sonic1Make", 29, 39)
        If CheckBox1.Checked = True Then
            Panel2.BackgroundImage = Panel5.BackgroundImage
        Else
            Panel2.BackgroundImage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only asks when more than the marker is on the canvas; ClearCanvas removes the marker too, so
    ''' it is recreated at its image size at the visible corner.
    ''' </summary>
    Private Sub NewGameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewGameToolStripMenuItem.Click
        If Panel2.Controls.Count > 1 Then
            Dim s As Integer = MsgBox("Clear all objects and tiles from layout?", MsgBoxStyle.OkCancel, "New Layout")
            If s = MsgBoxResult.Ok Then
                ClearCanvas()
                TileMake(Sonic1.BackgroundImage, "Sonic1Make", Sonic1.BackgroundImage.Width, Sonic1.BackgroundImage.Height)
            End If
        End If
    End Sub
    Private Sub ClearCanvas()
        ' Controls.Clear leaves the removed items holding their window handles, so they are disposed.
        Dim old As Control() = Panel2.Controls.Cast(Of Control).ToArray()
        Panel2.Controls.Clear()
        For Each c As Control In old
            c.Dispose()
        Next
    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        LoadLevel()
    End Sub
    ''' <summary>
    ''' Rebuilds the canvas from a file in the layout the save handlers write; a cancelled dialog
    ''' changes nothing, but after OK the canvas is cleared before reading.
    ''' </summary>
    Private Sub LoadLevel()
        Dim t As Integer = OpenFileDialog1.ShowDialog()
        If t = System.Windows.Forms.DialogResult.OK Then
            Dim xx As Integer
            Dim yy As Integer
            ClearCanvas()
            Dim reader As StreamReader = File.OpenText(OpenFileDialog1.FileName())
            ' The first two lines are the marker's foot, as Save writes it: the marker goes back
            ' first, with its bottom-centre there, so that every later item finds it.
            xx = Val(reader.ReadLine) - Sonic1.BackgroundImage.Width / 2
            yy = Val(reader.ReadLine) - Sonic1.BackgroundImage.Height
            TileMakeExt(Sonic1.BackgroundImage, "Sonic1Make", xx, yy, Sonic1.BackgroundImage.Width, Sonic1.BackgroundImage.Height)
            ' Then reads records of three lines each: name, Left, Top.
            While reader.Peek <> -1
                Dim line As String = reader.ReadLine()
                ' Drops the last four characters, the Make suffix: Tile3Make gives Tile3. A name
                ' shorter than four characters makes Remove throw.
                Dim paletteName As String = line.Remove(line.Length - 4)
                xx = Val(reader.ReadLine)
                yy = Val(reader.ReadLine)
                Dim newPicturebox As New PictureBox
                newPicturebox.Left = xx
                newPicturebox.Top = yy
                newPicturebox.Name = line
                ' Size and image come from the palette control, not the file, so a loaded item
                ' takes its image's natural size; indexing throws when no control on the form
                ' carries that name.
                newPicturebox.Width = Controls.Find(paletteName, True)(0).BackgroundImage.Width
                newPicturebox.Height = Controls.Find(paletteName, True)(0).BackgroundImage.Height
                newPicturebox.Cursor = Cursors.SizeAll
                newPicturebox.Parent = Panel2
                newPicturebox.BackColor = Color.Transparent
                newPicturebox.BorderStyle = BorderStyle.None
                newPicturebox.Image = Controls.Find(paletteName, True)(0).BackgroundImage
                AddHandler newPicturebox.DoubleClick, AddressOf IndClick
                AddHandler newPicturebox.MouseUp, AddressOf IndMouseUp
                AddHandler newPicturebox.MouseDown, AddressOf IndMouseDown
                AddHandler newPicturebox.MouseMove, AddressOf IndMouseMove
                newPicturebox.Show()
                newPicturebox.Focus()
                newPicturebox.BringToFront()
                ' Keeps the marker in front after each item is added.
                Me.Controls.Find("Sonic1Make", True)(0).BringToFront()
            End While
            reader.Close()
        End If
    End Sub


    ''' <summary>
    ''' Saves the level as text: two lines with the marker's bottom-centre, then name, Left and Top
    ''' lines per other item. A marker at Left 100, width 29 writes 114.5, as / divides in floating
    ''' point.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim t As Integer = SaveFileDialog1.ShowDialog()
        Dim ctrl As Control
        Dim i As Integer = 0

        If t = System.Windows.Forms.DialogResult.OK Then

            ' File.CreateText replaces any existing file of that name.
            Dim writer As StreamWriter = File.CreateText(SaveFileDialog1.FileName)

            Dim marker As Control = Panel2.Controls.Find("Sonic1Make", True)(0)
            writer.WriteLine(marker.Left + marker.Width / 2)
            writer.WriteLine(marker.Top + marker.Height)

            ' Items go out in Panel2.Controls order, where index 0 is the front-most control; the
            ' marker is skipped because the first two lines already hold its position.
            While i < Panel2.Controls.Count

                ctrl = Panel2.Controls(i)
                If ctrl.Name <> "Sonic1Make" Then
                    writer.WriteLine(ctrl.Name)
                    writer.WriteLine(ctrl.Left)
                    writer.WriteLine(ctrl.Top)
                End If

                i = i + 1
            End While

            writer.Close()
        End If
    End Sub


    ''' <summary>
    ''' Same as the New Layout menu item, but with Yes/No buttons.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If Panel2.Controls.Count > 1 Then
            Dim s As Integer = MsgBox("Clear all objects and tiles from layout?", MsgBoxStyle.YesNo, "New Layout")
            If s = MsgBoxResult.Yes Then
                ClearCanvas()
                TileMake(Sonic1.BackgroundImage, "Sonic1Make", Sonic1.BackgroundImage.Width, Sonic1.BackgroundImage.Height)
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        MsgBox("Not available in this build")
    End Sub

    Private Sub SaveGameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveGameToolStripMenuItem.Click
        MsgBox("Not available in this build")
    End Sub

    ''' <summary>
    ''' Mirrors the level name into the window title.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Text = TextBox1.Text & " - Sonic Maker"
    End Sub

    Private Sub BasicControlsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicControlsToolStripMenuItem.Click
        ' Each click opens another non-modal Form2.
        Dim f As New Form2
        f.Show()
    End Sub

    ''' <summary>
    ''' Exports for the engine: level name, marker bottom-centre, canvas width and height on
    ''' separate lines, then all other items on one final line as instance_create calls. The filter
    ''' is set back to the .sml filter afterwards, confirmed or not, so the level save dialogs list
    ''' .sml files again.
    ''' </summary>
    Private Sub SaveForGMEngineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveForGMEngineToolStripMenuItem.Click
        SaveFileDialog1.Filter = "Data File|*.dat"
        SaveFileDialog1.FileName = "Level"
        Dim t As Integer = SaveFileDialog1.ShowDialog()
        Dim ctrl As Control
        Dim i As Integer = 0

        If t = System.Windows.Forms.DialogResult.OK Then

            Dim writer As StreamWriter = File.CreateText(SaveFileDialog1.FileName)

            Dim marker As Control = Panel2.Controls.Find("Sonic1Make", True)(0)
            writer.WriteLine(TextBox1.Text)
            writer.WriteLine(marker.Left + marker.Width / 2)
            writer.WriteLine(marker.Top + marker.Height)
            writer.WriteLine(Panel2.Width)
            writer.WriteLine(Panel2.Height)

            While i < Panel2.Controls.Count

                ctrl = Panel2.Controls(i)
                If ctrl.Name <> "Sonic1Make" Then
                    ' Ring1Make at Left 64, Top 128 is written as
                    ' instance_create(64,128,objRing1Make); plus a space, so object names come
                    ' straight from canvas item names.
                    writer.Write("instance_create(" & ctrl.Left.ToString & "," & ctrl.Top.ToString & ",obj" & ctrl.Name & "); ")
                End If

                i = i + 1
            End While

            writer.Close()
        End If
        SaveFileDialog1.Filter = "Sonic Maker Level|*.sml"
    End Sub
    ''' <summary>
    ''' Writes the same text layout as ToolStripButton3_Click, which LoadLevel reads.
    ''' </summary>
    Private Sub SaveForSonicMakerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveForSonicMakerToolStripMenuItem.Click
        Dim t As Integer = SaveFileDialog1.ShowDialog()
        Dim ctrl As Control
        Dim i As Integer = 0

        If t = System.Windows.Forms.DialogResult.OK Then

            Dim writer As StreamWriter = File.CreateText(SaveFileDialog1.FileName)

            Dim marker As Control = Panel2.Controls.Find("Sonic1Make", True)(0)

            writer.WriteLine(marker.Left + marker.Width / 2)
            writer.WriteLine(marker.Top + marker.Height)

            While i < Panel2.Controls.Count

                ctrl = Panel2.Controls(i)
                If ctrl.Name <> "Sonic1Make" Then
                    writer.WriteLine(ctrl.Name)
                    writer.WriteLine(ctrl.Left)
                    writer.WriteLine(ctrl.Top)
                End If

                i = i + 1
            End While

            writer.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes the engine export without a dialog to tempdata.dat under data\engines beside the
    ''' executable, then starts AutoGMSonic.exe there. The writer is closed first so the file is
    ''' complete on disk before the process starts; a missing folder or executable makes the call
    ''' throw.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        Dim ctrl As Control
        Dim i As Integer = 0

        Dim writer As StreamWriter = File.CreateText(Application.StartupPath & "\data\engines\tempdata.dat")
        Dim marker As Control = Panel2.Controls.Find("Sonic1Make", True)(0)

        writer.WriteLine(TextBox1.Text)
        writer.WriteLine(marker.Left + marker.Width / 2)
        writer.WriteLine(marker.Top + marker.Height)
        writer.WriteLine(Panel2.Width)
        writer.WriteLine(Panel2.Height)

        While i < Panel2.Controls.Count

            ctrl = Panel2.Controls(i)
            If ctrl.Name <> "Sonic1Make" Then
                writer.Write("instance_create(" & ctrl.Left.ToString & "," & ctrl.Top.ToString & ",obj" & ctrl.Name & "); ")
            End If

            i = i + 1
        End While

        writer.Close()
        Process.Start(Application.StartupPath & "\data\engines\AutoGMSonic.exe")
    End Sub


    ''' <summary>
    ''' Shows the cursor position in Panel2 coordinates; the event fires only while the cursor is
    ''' over the panel itself, not over an item on it.
    ''' </summary>
    Private Sub Panel2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel2.MouseMove
        ToolStripStatusLabel1.Text = Panel2.PointToClient(System.Windows.Forms.Cursor.Position).X.ToString
        ToolStripStatusLabel4.Text = Panel2.PointToClient(System.Windows.Forms.Cursor.Position).Y.ToString
    End Sub

    ''' <summary>
    ''' Same export as SaveForGMEngineToolStripMenuItem_Click, including resetting the filter
    ''' afterwards.
    ''' </summary>
    Private Sub GameMakerEngineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameMakerEngineToolStripMenuItem.Click
        SaveFileDialog1.Filter = "Data File|*.dat"
        SaveFileDialog1.FileName = "Level"
        Dim t As Integer = SaveFileDialog1.ShowDialog()
        Dim ctrl As Control
        Dim i As Integer = 0

        If t = System.Windows.Forms.DialogResult.OK Then

            Dim writer As StreamWriter = File.CreateText(SaveFileDialog1.FileName)

            Dim marker As Control = Panel2.Controls.Find("Sonic1Make", True)(0)
            writer.WriteLine(TextBox1.Text)
            writer.WriteLine(marker.Left + marker.Width / 2)
            writer.WriteLine(marker.Top + marker.Height)
            writer.WriteLine(Panel2.Width)
            writer.WriteLine(Panel2.Height)

            While i < Panel2.Controls.Count

                ctrl = Panel2.Controls(i)
                If ctrl.Name <> "Sonic1Make" Then
                    writer.Write("instance_create(" & ctrl.Left.ToString & "," & ctrl.Top.ToString & ",obj" & ctrl.Name & "); ")
                End If

                i = i + 1
            End While

            writer.Close()
        End If
        SaveFileDialog1.Filter = "Sonic Maker Level|*.sml"
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        MsgBox("Not available in this build")
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        MsgBox("Not available in this build")
    End Sub
End Class
