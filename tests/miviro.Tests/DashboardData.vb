''' <summary>Test helper for the dashboard's and incidents' screens: incidents in the database, and time for a screen's own timers.</summary>
Public Module DashboardData

    ''' <summary>A new open incident with a unique event number; returns its number.</summary>
    Public Function NewIncident(ByVal text As String, Optional ByVal severity As Integer = 2, Optional ByVal objectType As Integer = 0) As Integer
        Return CInt(ReadBack("INSERT INTO Incidents (DateOpen, Eventnumber, Theevent, Severity, State1, Last_update_date, IsProblem, TTRAVG, Object_Name, Class_Name, Object_Type, Site, CurrentHistoryID) " &
                           "VALUES (@p0, @p1, @p2, @p3, 1, @p0, 0, 0, 'host1', 'Disk', @p4, @p5, 0); SELECT SCOPE_IDENTITY()",
                           Now, Guid.NewGuid().ToString("N").Substring(0, 16), text, severity, objectType, LoggedInUserSiteNumber))
    End Function

    ''' <summary>A new device (a host of site 0) of that name; returns its number.</summary>
    Public Function NewDevice(ByVal name As String) As Integer
        Return CInt(ReadBack("INSERT INTO Hosts (Hname, Deleted, DeviceType, Site) VALUES (@p0, 0, 0, 0); SELECT SCOPE_IDENTITY()", name))
    End Function

    ''' <summary>Closes the test's dashboard; its grid's refresh timer, which runs on until the program ends, is stopped first.</summary>
    Public Sub CloseDashboard()
        DashboardForm.DashboardGridControl.DoAutomaticRefresh = False
        DashboardForm.Dispose()
        ServerAliveCounter = 0
    End Sub

    ''' <summary>Lets the screen's own timers and messages run for the given time.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

End Module
