Imports Xunit

' The console's tests share its globals (the logged-in user, the connection string, the engine proxy): one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: runs a job of the console while its modal messages (the Notification form) are answered as a user
''' would, OK where it is offered, else Cancel (a MsgBox is closed), and gives back their texts in order.
''' </summary>
Public Module Notifications

    Public Function Answered(ByVal job As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each shown As Notification In Application.OpenForms.OfType(Of Notification)().ToList()
                                        If Not shown.Visible Then Continue For
                                        texts.Add(shown.Label1.Text)
                                        If shown.OKButton.Visible Then shown.OKButton.PerformClick() Else shown.CancelButton.PerformClick()
                                    Next
                                    ' MsgBox: its caption and text, closed as OK
                                    For Each shown As Form In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
                                        texts.Add(shown.Text & ": " & CStr(shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(shown)))
                                        shown.Close()
                                    Next
                                End Sub
        answer.Start()
        Try
            job()
        Finally
            answer.Stop()
        End Try
        Return texts
    End Function

End Module
