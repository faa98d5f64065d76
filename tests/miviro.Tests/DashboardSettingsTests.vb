Imports Xunit

' A user's dashboard columns (Dashboard_settings, from the users screen's menu): the columns are read, edited and
' written back for that user.
Public Class DashboardSettingsTests

    <Fact>
    Public Sub AUsersColumnIsRenamedAndAnEmptyNameRefused()
        LoggedIn.AsUser()
        Dim screen = Open(Of AccountsControl)("ResourcesTree", "Users")
        SelectRow(screen, 1)
        Dim name = Unique("Ev")
        Dim messages = WithDialog(Of Dashboard_settings)(Sub(d)
                                                             Dim grid = d.GridControl1
                                                             Dim row = Enumerable.Range(1, grid.RowCount).Single(Function(i) CStr(grid(i, 7).CellValue) = "Theevent")
                                                             grid(row, 2).CellValue = ""
                                                             d.OKBtn.PerformClick()
                                                             grid(row, 2).CellValue = name
                                                             d.OKBtn.PerformClick()
                                                         End Sub,
                                                         Sub() screen.SingleRowMenuItems.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = "Dashboard settings").PerformClick())
        Assert.Equal({"Empty display names are not allowed", "In order for the changes to take affect, Please restart your dashboard."}, messages)
        Assert.Equal(name, ReadBack("SELECT DisplayName FROM TBL_TableColumns WHERE UserNumber = 1 AND DBField = 'Theevent'"))
        ReadBack("UPDATE TBL_TableColumns SET DisplayName = 'Event' WHERE UserNumber = 1 AND DBField = 'Theevent'")
    End Sub

End Class
