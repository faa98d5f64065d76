Imports Xunit

' The activation page that a console without a licence opens first: a typed licence key goes to the licence center (the
' engine stand-in's licence web service, which the page has already told that it was entered), and is refused.
Public Class ActivationPageTests

    <Fact>
    Public Sub ATypedLicenceKeyIsRefusedByTheLicenceCenter()
        ' the configuration system that the first web service proxy hands to ASP.NET is put back (as WebServicesTests does)
        Dim configSystem = Type.GetType("System.Configuration.ConfigurationManager, System.Configuration").GetField("configSystem", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        Dim programsConfiguration = configSystem.GetValue(Nothing)
        Try
            Using page As New ActivationPage
                page.Show()
                page.TxtLicenseKey.Text = "AB12-CD34-EF56"
                Dim deadline = Now.AddSeconds(30)
                Assert.Equal({"Incorrect License Key"}, Notifications.Answered(Sub()
                                                                                   page.BtnOK.PerformClick()
                                                                                   While page.Timer1.Enabled AndAlso Now < deadline
                                                                                       Application.DoEvents()
                                                                                       Threading.Thread.Sleep(10)
                                                                                   End While
                                                                               End Sub))
            End Using
        Finally
            configSystem.SetValue(Nothing, programsConfiguration)
        End Try
    End Sub

End Class
