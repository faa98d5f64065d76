' The message template dialog of TemplatesControl.
Public Class Templates
    Inherits RecordDialog

    Public Sub New(ByVal TemplateNumber As Integer, ByVal UpdateData As Boolean)
        MyBase.New("Templates", "Tnumber", {"Tname", "Tdescription", "TemplSubjectDown", "TemplEmailDown", "TemplSMSDown", "TemplVoiceDown"}, TemplateNumber, UpdateData)
        Text = "Message template"
    End Sub

    Protected Overrides Function Validate(ByVal values As Dictionary(Of String, Object)) As Boolean
        Return Trim(values("Tname")) <> ""
    End Function
End Class
