<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.Label1 = New Label
        Me.Label1.Dock = DockStyle.Fill
        Me.Label1.Padding = New Padding(8)
        Me.Label1.Text = "Click a tile or an object in the palette to place it at the top-left of the visible canvas." & vbCrLf & vbCrLf &
            "Drag an item to move it. With Snap to grid checked, it snaps to a grid that fits its size." & vbCrLf & vbCrLf &
            "Show grid draws the grid behind the canvas." & vbCrLf & vbCrLf &
            "Double-click an item to delete it. The player start can be moved but not deleted."
        Me.ClientSize = New Size(360, 200)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Basic Controls"
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
