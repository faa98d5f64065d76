' The rest of the Modules form: its constructor (ModulesControl opens it for a new or an existing module).
Partial Class Modules

    Public Sub New(ByVal ModuleNumber As Integer, ByVal UpdateData As Boolean)
        InitializeComponent()
        Me.ModuleNumber = ModuleNumber
        Me.UpdateData = UpdateData
    End Sub
End Class
