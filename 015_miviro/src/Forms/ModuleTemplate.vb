' Edits a module's message template; Modules reads TxtMessage back after the dialog closes.
Public Class ModuleTemplate
    Inherits Form
    Public TxtMessage As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}

    Public Sub New(ByVal Template As String)
        Text = "Message template"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 260)
        TxtMessage.Text = Template
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        Controls.AddRange({TxtMessage, ok})
    End Sub
End Class
