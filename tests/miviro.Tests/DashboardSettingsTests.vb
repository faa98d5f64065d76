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

    <Fact>
    Public Sub AUserWithTwentyColumnsGetsNoMore()
        LoggedIn.AsUser()
        Dim user = CInt(ReadBack("INSERT INTO accounts (uname, fname, lname, role, deleted) VALUES (@p0, 'Cy', 'Moss', 2, 0); SELECT SCOPE_IDENTITY()", Unique("cy")))
        For i = 1 To 20
            ReadBack("INSERT INTO TBL_TableColumns (UserNumber, DisplayName, Position, Size, Hidden, Filter, DBField, Sort, CustomFieldRecordNumber) VALUES (@p0, @p1, @p2, 120, 0, 1, @p1, 1, 0)", user, "Col" & i, i + 2)
        Next
        Dim screen = Open(Of AccountsControl)("ResourcesTree", "Users")
        SelectRow(screen, user)
        Dim rows As Integer
        WithDialog(Of Dashboard_settings)(Sub(d)
                                              WithDialog(Of DashboardColumnAdd)(Sub(a)
                                                                                    a.NameTxt.Text = "Where"
                                                                                    a.ParameterCmb.Text = "Site"
                                                                                    a.OKBtn.PerformClick()
                                                                                End Sub, Sub() d.Addbtn.PerformClick())
                                              rows = d.GridControl1.RowCount
                                              d.CancelBtn.PerformClick()
                                          End Sub,
                                          Sub() screen.SingleRowMenuItems.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = "Dashboard settings").PerformClick())
        Assert.Equal(20, rows)
    End Sub

End Class
