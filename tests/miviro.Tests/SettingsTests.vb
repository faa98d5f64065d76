Imports Xunit

' Settings (Configuration): the settings page as the management window shows it; saving, and installing a licence file.
Public Class SettingsTests

    Friend Shared Function Page() As SettingsControl
        If Public_Subs.Management Is Nothing OrElse Public_Subs.Management.IsDisposed Then
            Public_Subs.Management = New MainManagement
            Public_Subs.Management.Show()
        End If
        Dim tree = CType(Public_Subs.Management.Controls.Find("ConfigurationTree", True)(0), Infragistics.Win.UltraWinTree.UltraTree)
        tree.GetNodeByKey("Modules").Selected = True
        tree.GetNodeByKey("Settings").Selected = True
        ' the Modules screen stays behind, and each of its refreshes would ask the engine for every cell again
        CType(tree.GetNodeByKey("Modules").Tag, ModulesControl).DoAutomaticRefresh = False
        Return CType(tree.GetNodeByKey("Settings").Tag, SettingsControl)
    End Function

    <Fact>
    Public Sub SavedSettingsAreWrittenAndRead()
        LoggedIn.AsUser()
        Dim text = Unique("module down")
        Dim settings = Page()
        settings.UltraTabControl1.Tabs(0).Selected = True
        settings.CheckBox22.Checked = False
        settings.DownMsgTxt1.Text = text
        Assert.Equal({"Settings Saved"}, Notifications.Answered(AddressOf settings.SaveBtn.PerformClick))
        Assert.Equal(text, ReadBack("SELECT Value FROM TBL_Settings WHERE Name = 'ModuleDownMsg'"))
        Assert.Equal(text, Page().DownMsgTxt1.Text)
        Assert.Equal(text, eyeShareSettings._ModuleMsgDown)

        settings.CheckBox22.Checked = True
        settings.TextBox17.Text = "0"
        Assert.Equal({"Synchronize users period equals to 0"}, Notifications.Answered(AddressOf settings.SaveBtn.PerformClick))

        ' an uptime that is no number is refused
        settings.CheckBox22.Checked = False
        settings.UpTimeCmb.SelectedIndex = -1
        Assert.Equal({"Uptime value must be a number"}, Notifications.Answered(AddressOf settings.SaveBtn.PerformClick))
    End Sub

    <Fact>
    Public Sub ALicenceFileAtATypedPathReachesTheEngineWhichRefusesIt()
        LoggedIn.AsUser()
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "<eyeShareLicenseKey> AB CD </eyeShareLicenseKey>" & vbCrLf)
        Dim settings = Page()
        settings.UltraTabControl1.Tabs(4).Selected = True
        settings.LicensePathTxt.Text = ""
        Assert.Equal({"License is missing"}, Notifications.Answered(AddressOf settings.InstallBtn.PerformClick))
        settings.LicensePathTxt.Text = file
        Assert.Equal({"Incorrect License Key"}, Notifications.Answered(AddressOf settings.InstallBtn.PerformClick))
        IO.File.Delete(file)
    End Sub

End Class
