' The About window (Loader and DashboardPage set VersionLbl and show it).
Public Class Information
    Inherits Form
    Public VersionLbl As New Label With {.Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Text = "About"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 110)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(112, 70)}
        Controls.AddRange({ok, VersionLbl, New Label With {.Text = "Management Studio", .Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter}})
        AcceptButton = ok
    End Sub
End Class
