Public Class DetailedMessage

    Sub New(ByVal Text As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Set only after InitializeComponent, because TxtMessage does not exist before it.
        Me.TxtMessage.Text = Text
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        Me.Close()
    End Sub

    Private Sub TxtMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMessage.KeyPress
        ' Swallowing each typed character keeps the message from being edited.
        e.Handled = True

    End Sub
End Class
