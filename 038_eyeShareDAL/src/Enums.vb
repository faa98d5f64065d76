' The incident states (Incidents.State1) and object types (Incidents.Object_Type) that the console names.
' States 4 to 6 are the disabled forms of 1 to 3, each 3 higher; below 3 an incident is open.
Public Enum IncidentState
    NotAssigned_Down = 1
    NotAssigned_Warning = 2
    NotAssigned_Up = 3
    NotAssigned_DownOff = 4
    NotAssigned_WarningOff = 5
    NotAssigned_UpOff = 6
End Enum

' Incidents.Object_Type: 0 a device (hosts), 1 a service, 10 a problem.
Public Enum DashboardObjectType
    Device = 0
    Service = 1
    Problem = 10
End Enum
