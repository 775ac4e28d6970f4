''' <summary>
''' The plain "please wait" window shown while the vendor's bridge is asked.
''' </summary>
Public Class FormWait
    Inherits Form

    Public Sub New()
        Text = "GALLETO"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(260, 60)
        Controls.Add(New Label With {.Text = "Please wait...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub
End Class
