Imports Xunit

' What the rows of a fresh install (db/00_4_seed.sql) give the console's dialogs: the default site 0, preselected,
' and the operating systems a device is given.
Public Class FreshInstallTests

    <Fact>
    Public Sub TheServiceDutyAndDeviceDialogsOfferTheDefaultSite()
        LoggedIn.AsUser()
        Dim sites As New List(Of String)
        WithDialog(Of Services)(Sub(d)
                                    sites.Add(d.SiteCb.Text)
                                    d.CancelBtn.PerformClick()
                                End Sub, Sub() Click(Open(Of ServicesControl)("IncidentManagementTree", "Services"), "Newbtn"))
        WithDialog(Of Duties)(Sub(d)
                                  sites.Add(d.ComboBox16.Text)
                                  d.CancelBtn.PerformClick()
                              End Sub, Sub() Click(Open(Of DutiesControl)("ResourcesTree", "Duties"), "Newbtn"))
        WithDialog(Of Hosts)(Sub(d)
                                 sites.Add(d.ComboBox16.Text)
                                 d.CancelBtn.PerformClick()
                             End Sub, Sub() Click(Open(Of HostsControl)("IncidentManagementTree", "Devices"), "Newbtn"))
        Assert.Equal({"Default Site", "Default Site", "Default Site"}, sites)
    End Sub

    <Fact>
    Public Sub TheDeviceDialogListsTheOperatingSystemsAndStoresTheOneChosen()
        LoggedIn.AsUser()
        Dim name = Unique("host"), systems As New List(Of String)
        WithDialog(Of Hosts)(Sub(d)
                                 systems.AddRange(d.ComboBox1.Items.Cast(Of String)())
                                 d.TextBox1.Text = name
                                 d.ComboBox1.Text = "Unix"
                                 d.OKBtn.PerformClick()
                             End Sub, Sub() Click(Open(Of HostsControl)("IncidentManagementTree", "Devices"), "Newbtn"))
        Assert.Equal({"Unix", "Windows"}, systems)
        Assert.Equal(1, CInt(ReadBack("SELECT Platform FROM Hosts WHERE Hname = @p0", name)))
    End Sub

End Class
