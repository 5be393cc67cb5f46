<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New MenuStrip
        Me.ToolStripMenuItem1 = New ToolStripMenuItem("File")
        Me.NewGameToolStripMenuItem = New ToolStripMenuItem("New Game")
        Me.ToolStripMenuItem2 = New ToolStripMenuItem("Open Game")
        Me.ToolStripSeparator1 = New ToolStripSeparator
        Me.SaveGameToolStripMenuItem = New ToolStripMenuItem("Save Game")
        Me.SaveForSonicMakerToolStripMenuItem = New ToolStripMenuItem("Save Level")
        Me.SaveForGMEngineToolStripMenuItem = New ToolStripMenuItem("Save for GM Engine")
        Me.EditToolStripMenuItem = New ToolStripMenuItem("Edit")
        Me.UndoToolStripMenuItem = New ToolStripMenuItem("Undo")
        Me.RedoToolStripMenuItem = New ToolStripMenuItem("Redo")
        Me.ExportToolStripMenuItem = New ToolStripMenuItem("Export")
        Me.GameMakerEngineToolStripMenuItem = New ToolStripMenuItem("Game Maker Engine")
        Me.HelpToolStripMenuItem = New ToolStripMenuItem("Help")
        Me.BasicControlsToolStripMenuItem = New ToolStripMenuItem("Basic Controls")
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.NewGameToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripSeparator1, Me.SaveGameToolStripMenuItem, Me.SaveForSonicMakerToolStripMenuItem, Me.SaveForGMEngineToolStripMenuItem})
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem})
        Me.ExportToolStripMenuItem.DropDownItems.Add(Me.GameMakerEngineToolStripMenuItem)
        Me.HelpToolStripMenuItem.DropDownItems.Add(Me.BasicControlsToolStripMenuItem)
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripMenuItem1, Me.EditToolStripMenuItem, Me.ExportToolStripMenuItem, Me.HelpToolStripMenuItem})

        Me.ToolStrip1 = New ToolStrip
        Me.ToolStripButton1 = New ToolStripButton("New")
        Me.ToolStripButton2 = New ToolStripButton("Open")
        Me.ToolStripButton3 = New ToolStripButton("Save")
        Me.ToolStripSeparator2 = New ToolStripSeparator
        Me.ToolStripButton5 = New ToolStripButton("Test")
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator2, Me.ToolStripButton5})
        Me.StatusStrip1 = New StatusStrip
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel("0")
        Me.ToolStripStatusLabel4 = New ToolStripStatusLabel("0")
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {New ToolStripStatusLabel("X:"), Me.ToolStripStatusLabel1, New ToolStripStatusLabel("Y:"), Me.ToolStripStatusLabel4})

        ' Left: level settings over the palette. Right: the scrolling canvas.
        Me.SplitContainer1 = New SplitContainer
        Me.SplitContainer1.Dock = DockStyle.Fill
        Me.SplitContainer1.FixedPanel = FixedPanel.Panel1
        Me.TabControl1 = New TabControl
        Me.TabControl1.Dock = DockStyle.Top
        Me.TabControl1.Height = 110
        Me.TabPage1 = New TabPage("Level")
        Me.TabControl1.TabPages.Add(Me.TabPage1)
        Me.Label17 = Caption("Level name:", Me.TabPage1, 8, 8)
        Me.TextBox1 = New TextBox
        Me.TextBox1.SetBounds(80, 5, 150, 20)
        Me.CheckBox1 = New CheckBox
        Me.CheckBox1.Text = "Show grid"
        Me.CheckBox1.SetBounds(8, 32, 150, 22)
        Me.CheckBox2 = New CheckBox
        Me.CheckBox2.Text = "Snap to grid"
        Me.CheckBox2.SetBounds(8, 54, 150, 22)
        Me.TabPage1.Controls.AddRange(New Control() {Me.TextBox1, Me.CheckBox1, Me.CheckBox2})

        Me.TabControl2 = New TabControl
        Me.TabControl2.Dock = DockStyle.Fill
        Me.TabPage3 = New TabPage("Tiles")
        Me.TabPage4 = New TabPage("Items")
        Me.TabPage5 = New TabPage("Scenery")
        Me.TabPage7 = New TabPage("Enemies")
        Me.TabControl2.TabPages.AddRange(New TabPage() {Me.TabPage3, Me.TabPage4, Me.TabPage5, Me.TabPage7})
        Me.Panel4 = New Panel
        Me.Panel4.Dock = DockStyle.Fill
        Me.Panel4.AutoScroll = True
        Me.TabPage3.Controls.Add(Me.Panel4)
        ' Tiles are shown small; the palette control's Name becomes the placed item's name.
        Me.Tile1 = PaletteItem("Tile1", "tile", Me.Panel4, 8, 8, 64, 64)
        Me.Tile2 = PaletteItem("Tile2", "tile", Me.Panel4, 80, 8, 64, 64)
        Me.Tile3 = PaletteItem("Tile3", "tile", Me.Panel4, 152, 8, 64, 64)
        Me.Tile4 = PaletteItem("Tile4", "tile", Me.Panel4, 8, 80, 64, 64)
        Me.Tile5 = PaletteItem("Tile5", "tile", Me.Panel4, 80, 80, 64, 64)
        Me.Tile6 = PaletteItem("Tile6", "tile", Me.Panel4, 152, 80, 64, 64)
        Me.Tile7 = PaletteItem("Tile7", "tile", Me.Panel4, 8, 152, 64, 64)
        Me.Tile8 = PaletteItem("Tile8", "tile", Me.Panel4, 80, 152, 64, 64)
        Me.Tile9 = PaletteItem("Tile9", "tile", Me.Panel4, 152, 152, 64, 64)
        Me.Tile10 = PaletteItem("Tile10", "tile", Me.Panel4, 8, 224, 64, 64)
        Me.Tile11 = PaletteItem("Tile11", "tile", Me.Panel4, 80, 224, 64, 64)
        Me.Tile12 = PaletteItem("Tile12", "tile", Me.Panel4, 152, 224, 64, 64)
        Me.Label10 = Caption("Ring", Me.TabPage4, 8, 8)
        Me.Ring1 = PaletteItem("Ring1", "ring", Me.TabPage4, 8, 28, 16, 16)
        Me.Label11 = Caption("Monitors", Me.TabPage4, 8, 56)
        Me.Monitor1 = PaletteItem("Monitor1", "monitor", Me.TabPage4, 8, 76, 32, 32)
        Me.Monitor2 = PaletteItem("Monitor2", "monitor", Me.TabPage4, 48, 76, 32, 32)
        Me.Monitor3 = PaletteItem("Monitor3", "monitor", Me.TabPage4, 88, 76, 32, 32)
        Me.Monitor4 = PaletteItem("Monitor4", "monitor", Me.TabPage4, 128, 76, 32, 32)
        Me.Monitor5 = PaletteItem("Monitor5", "monitor", Me.TabPage4, 8, 116, 32, 32)
        Me.Monitor6 = PaletteItem("Monitor6", "monitor", Me.TabPage4, 48, 116, 32, 32)
        Me.Monitor7 = PaletteItem("Monitor7", "monitor", Me.TabPage4, 88, 116, 32, 32)
        Me.Label12 = Caption("Spikes", Me.TabPage5, 8, 8)
        Me.Spike1 = PaletteItem("Spike1", "spike", Me.TabPage5, 8, 28, 32, 32)
        Me.Label13 = Caption("Bridge", Me.TabPage5, 8, 72)
        Me.Bridge1 = PaletteItem("Bridge1", "bridge", Me.TabPage5, 8, 92, 192, 16)
        Me.Label15 = Caption("Waterfall", Me.TabPage5, 8, 120)
        Me.Waterfall1 = PaletteItem("Waterfall1", "waterfall", Me.TabPage5, 8, 140, 64, 128)
        Me.Panel11 = New Panel
        Me.Panel11.Dock = DockStyle.Fill
        Me.TabPage7.Controls.Add(Me.Panel11)
        Me.Label18 = Caption("Click an enemy to place it", Me.Panel11, 8, 8)
        Me.Label16 = Caption("Motobug", Me.Panel11, 8, 32)
        Me.Motobug1 = PaletteItem("Motobug1", "motobug", Me.Panel11, 8, 52, 48, 32)
        Me.SplitContainer1.Panel1.Controls.AddRange(New Control() {Me.TabControl2, Me.TabControl1})

        ' Panel2 is the level canvas; its size is the room size that the export writes.
        Me.Panel1 = New Panel
        Me.Panel1.Dock = DockStyle.Fill
        Me.Panel1.AutoScroll = True
        Me.Panel2 = New Panel
        Me.Panel2.SetBounds(0, 0, 4096, 3072)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)

        ' Hidden helpers: the marker's and the grid's images, and the grab offsets of a drag.
        Me.Sonic1 = PaletteItem("Sonic1", "marker", Me, 0, 0, 29, 39)
        Me.Sonic1.Visible = False
        Me.Panel5 = PaletteItem("Panel5", "grid", Me, 0, 0, 32, 32)
        Me.Panel5.Visible = False
        Me.NumericUpDown3 = New NumericUpDown
        Me.NumericUpDown3.Maximum = 256
        Me.NumericUpDown3.Visible = False
        Me.NumericUpDown4 = New NumericUpDown
        Me.NumericUpDown4.Maximum = 256
        Me.NumericUpDown4.Visible = False
        Me.SaveFileDialog1 = New SaveFileDialog
        Me.SaveFileDialog1.Filter = "Sonic Maker Level|*.sml"
        Me.OpenFileDialog1 = New OpenFileDialog
        Me.OpenFileDialog1.Filter = "Sonic Maker Level|*.sml"
        Me.ColorDialog1 = New ColorDialog

        Me.ClientSize = New Size(1000, 700)
        Me.Controls.AddRange(New Control() {Me.SplitContainer1, Me.StatusStrip1, Me.ToolStrip1, Me.MenuStrip1, Me.NumericUpDown3, Me.NumericUpDown4})
        Me.SplitContainer1.SplitterDistance = 250
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Text = "Level Editor"
    End Sub

    Private Function PaletteItem(ByVal name As String, ByVal image As String, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Panel
        Dim p As New Panel
        p.Name = name
        p.BackgroundImage = New Bitmap(GetType(Form1), image & ".png")
        p.BackgroundImageLayout = ImageLayout.Stretch
        p.Cursor = Cursors.Hand
        p.SetBounds(x, y, w, h)
        parent.Controls.Add(p)
        Return p
    End Function

    Private Function Caption(ByVal text As String, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer) As Label
        Dim l As New Label
        l.Text = text
        l.AutoSize = True
        l.Location = New Point(x, y)
        parent.Controls.Add(l)
        Return l
    End Function

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Tile1 As System.Windows.Forms.Panel
    Friend WithEvents Tile2 As System.Windows.Forms.Panel
    Friend WithEvents Tile6 As System.Windows.Forms.Panel
    Friend WithEvents Tile5 As System.Windows.Forms.Panel
    Friend WithEvents Tile4 As System.Windows.Forms.Panel
    Friend WithEvents Tile3 As System.Windows.Forms.Panel
    Friend WithEvents Tile9 As System.Windows.Forms.Panel
    Friend WithEvents Tile8 As System.Windows.Forms.Panel
    Friend WithEvents Tile7 As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Monitor1 As System.Windows.Forms.Panel
    Friend WithEvents Ring1 As System.Windows.Forms.Panel
    Friend WithEvents Spike1 As System.Windows.Forms.Panel
    Friend WithEvents Monitor7 As System.Windows.Forms.Panel
    Friend WithEvents Monitor6 As System.Windows.Forms.Panel
    Friend WithEvents Monitor5 As System.Windows.Forms.Panel
    Friend WithEvents Monitor4 As System.Windows.Forms.Panel
    Friend WithEvents Monitor3 As System.Windows.Forms.Panel
    Friend WithEvents Monitor2 As System.Windows.Forms.Panel
    Friend WithEvents Tile12 As System.Windows.Forms.Panel
    Friend WithEvents Tile11 As System.Windows.Forms.Panel
    Friend WithEvents Tile10 As System.Windows.Forms.Panel
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasicControlsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Motobug1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Bridge1 As System.Windows.Forms.Panel
    Friend WithEvents Waterfall1 As System.Windows.Forms.Panel
    Friend WithEvents SaveForSonicMakerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveForGMEngineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameMakerEngineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
End Class
