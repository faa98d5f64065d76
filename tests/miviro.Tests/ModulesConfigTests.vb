Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' Modules (Configuration): a new module passes the engine's licence gate first; an existing one is disabled, enabled
' and deleted from the screen, which shows its queue counters as the engine gives them.
Public Class ModulesConfigTests
    Implements IDisposable

    ' The Modules screen asks the engine for its counters in every cell it paints: after each test its refresh is stopped
    ' and another screen shown in its place, so that it doesn't go on painting through the later tests.
    Public Sub Dispose() Implements IDisposable.Dispose
        If Public_Subs.Management Is Nothing OrElse Public_Subs.Management.IsDisposed Then Return
        Dim tree = CType(Public_Subs.Management.Controls.Find("ConfigurationTree", True)(0), Infragistics.Win.UltraWinTree.UltraTree)
        Dim screen = TryCast(tree.GetNodeByKey("Modules").Tag, ModulesControl)
        If screen IsNot Nothing Then screen.DoAutomaticRefresh = False
        tree.GetNodeByKey("Variables").Selected = True
    End Sub

    Private Shared Function Seeded(ByVal name As String, Optional ByVal mtype As Integer = 10, Optional ByVal voicespeed As Integer = 0) As Integer
        Return CInt(ReadBack("INSERT INTO modules (mtype, mname, mdescp, mip, mport, enabled, monitored, voicerepeat, voicespeed, deleted) " &
                             "SELECT @p1, @p0, 'test', MAX(hnumber), '11902', 1, 0, @p2, @p3, 0 FROM hosts WHERE hname = 'localhost'; SELECT SCOPE_IDENTITY()",
                             name, mtype, If(voicespeed = 0, 0, 2), voicespeed))
    End Function

    ''' <summary>The module's row as the screen shows it after a reload (Nothing once it is gone).</summary>
    Private Shared Function Shown(ByVal screen As ModulesControl, ByVal number As Integer) As UltraGridRow
        screen.ReloadData("")
        Return Rows(screen).Rows.Cast(Of UltraGridRow)().FirstOrDefault(Function(r) CInt(r.Cells("Mnumber").Value) = number)
    End Function

    <Fact>
    Public Sub TheEngineRefusesANewModule()
        LoggedIn.AsUser()
        Dim name = Unique("executor")
        Dim screen = Open(Of ModulesControl)("ConfigurationTree", "Modules")
        Assert.Equal({"This operation exceeds your license"},
                     WithDialog(Of Modules)(Sub(d)
                                                d.TypeCB.Text = "Executor"
                                                d.TextBox4.Text = name
                                                d.DeviceCB.Text = "localhost"
                                                d.TextBox3.Text = "11903"
                                                d.OKBtn.PerformClick()
                                                If d.Visible Then d.CancelBtn.PerformClick()
                                            End Sub, Sub() Click(screen, "Newbtn")))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM modules WHERE mname = @p0", name)))
    End Sub

    <Fact>
    Public Sub AModuleIsDisabledEnabledAndDeletedWithItsQueueFromTheEngine()
        LoggedIn.AsUser()
        Dim number = Seeded(Unique("executor"))
        ReadBack("INSERT INTO engine_messages (Direction, ModuleNumber) VALUES ('in', @p0)", number)
        Dim screen = Open(Of ModulesControl)("ConfigurationTree", "Modules")
        ' a module that does not answer the engine is down; its in queue is the engine's count
        Assert.Equal("Down", Shown(screen, number).Cells("Isavailable").Value)
        Assert.Equal(1, CInt(Shown(screen, number).Cells("incom").Value))

        SelectRow(screen, number)
        Handle(screen, "HandleDisable")
        Assert.Equal(0, CInt(ReadBack("SELECT enabled FROM modules WHERE mnumber = @p0", number)))
        Dim row = Shown(screen, number)
        Assert.Equal("Executor", CType(row.Cells("MType").Value, Drawing.Bitmap).Tag)
        Assert.Equal(Drawing.Color.DarkGray, row.Appearance.ForeColor)
        SelectRow(screen, number)
        Handle(screen, "HandleEnabled")
        Assert.Equal(1, CInt(ReadBack("SELECT enabled FROM modules WHERE mnumber = @p0", number)))

        SelectRow(screen, number)
        WithDialog(Of DeleteList)(AddressOf Confirm, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM modules WHERE mnumber = @p0", number)))
        Assert.Null(Shown(screen, number))
    End Sub

    <Fact>
    Public Sub ARunningModuleIsUp()
        LoggedIn.AsUser()
        Dim number = CInt(ReadBack("SELECT Mnumber FROM Modules WHERE Mtype = 10 AND Deleted = 0"))
        Dim screen = Open(Of ModulesControl)("ConfigurationTree", "Modules")
        Dim executor = CommandsTests.StartExecutor()
        Try
            ' the console's reload of the module has the engine link it
            Server.LoadModule(number, Nothing)
            Assert.Equal("UP", Shown(screen, number).Cells("Isavailable").Value)
        Finally
            executor.Kill()
            executor.WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub AModuleAnSMSModuleSendsThroughIsNotDeleted()
        LoggedIn.AsUser()
        Dim queue = Seeded(Unique("queue"), 13)
        Seeded(Unique("sms"), 2, queue)
        Dim screen = Open(Of ModulesControl)("ConfigurationTree", "Modules")
        SelectRow(screen, queue)
        Dim offered As Boolean = True
        WithDialog(Of DeleteList)(Sub(d)
                                      offered = d.OKBtn.Enabled
                                      Confirm(d)
                                  End Sub, Sub() Click(screen, "DeleteBtn"))
        Assert.False(offered)
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM modules WHERE mnumber = @p0", queue)))
        Assert.NotNull(Shown(screen, queue))
    End Sub

    <Fact>
    Public Sub TheModulesScreenAsksForEachCellOnceAPaint()
        LoggedIn.AsUser()
        Dim screen = Open(Of ModulesControl)("ConfigurationTree", "Modules")
        Dim source = CType(Rows(screen).DataSource, Infragistics.Win.UltraWinDataSource.UltraDataSource)
        Dim asked As New Dictionary(Of String, Integer)
        Dim count As Infragistics.Win.UltraWinDataSource.CellDataRequestedEventHandler = Sub(o, e)
                                                                                                Dim key = e.Row.Index & " " & e.Column.Key
                                                                                                asked(key) = If(asked.ContainsKey(key), asked(key), 0) + 1
                                                                                            End Sub
        AddHandler source.CellDataRequested, count
        Try
            ' one paint of the grid's rows (the view underneath, a window of its own, paints at once)
            Rows(screen).Controls.OfType(Of DataGridView)().Single().Refresh()
        Finally
            RemoveHandler source.CellDataRequested, count
        End Try
        ' each cell's value (the module's state and queues: calls to the engine) is asked for once
        Assert.Contains(asked.Keys, Function(k) k.EndsWith(" Isavailable"))
        Assert.All(asked.Values, Sub(n) Assert.Equal(1, n))
    End Sub

End Class
