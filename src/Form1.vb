''' <summary>
''' Main window: shows the two logos and opens the connection when it loads.
''' </summary>
Public Class Form1
    Inherits Form

    Private ReadOnly logoGolf As New PictureBox With {.Image = My.Resources.LOGOGOLF, .SizeMode = PictureBoxSizeMode.Zoom, .Dock = DockStyle.Left, .Width = 300}
    Private ReadOnly logoCorporativo As New PictureBox With {.Image = My.Resources.quaroro_CORPORATIVO__2_, .SizeMode = PictureBoxSizeMode.Zoom, .Dock = DockStyle.Right, .Width = 300}

    Public Sub New()
        Me.Text = "controlcajas"
        Me.ClientSize = New Size(600, 200)
        Me.Controls.Add(logoGolf)
        Me.Controls.Add(logoCorporativo)
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        conectar()
    End Sub
End Class
