Partial Class Server
    ' The grid screens call ReloadIncidents() unqualified for the console's own incident list.
    Public Shared Sub ReloadIncidents()
        Public_Subs.ReloadIncidents()
    End Sub
End Class

