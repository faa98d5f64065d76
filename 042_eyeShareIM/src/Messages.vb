''' <summary>
''' Prompt that reports its outcome through shared module fields: ButtonAdv1 stores 0 in
''' questionvalue and TextBox1's text in MyMessage, ButtonAdv2 stores 1 only, and loading clears
''' MyMessage and pins the window on top.
''' </summary>
Public Class Messages

    Private Sub ButtonAdv2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdv2.Click
        questionvalue = 1
        Me.Close()
    End Sub

    Private Sub Message_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        MyMessage = ""
    End Sub

    Private Sub ButtonAdv1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdv1.Click
        questionvalue = 0
        MyMessage = Me.TextBox1.Text
        Me.Close()
    End Sub
End Class
