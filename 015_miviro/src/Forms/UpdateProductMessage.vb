' Tells the user that a newer version exists (MainManagement, after UpdateProduct answers True).
Public Class UpdateProductMessage
    Inherits Form

    Public Sub New()
        Text = "Update"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(340, 100)
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(132, 62)}
        Controls.AddRange({ok, New Label With {.Text = "A newer version of the product is available.", .Dock = DockStyle.Top, .Height = 50, .TextAlign = ContentAlignment.MiddleCenter}})
        AcceptButton = ok
    End Sub
End Class
