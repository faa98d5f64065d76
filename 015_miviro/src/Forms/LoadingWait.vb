' The "loading" window Loader shows while it builds the dashboard and management screens.
Public Class LoadingWait
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(260, 60)
        Controls.Add(New Label With {.Text = "Loading, please wait...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub
End Class
