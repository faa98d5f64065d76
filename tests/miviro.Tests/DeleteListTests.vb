Imports Infragistics.Win.UltraWinGrid
Imports Xunit

' The shared delete list: a row the screen refuses to delete is shown unticked with its reason, and nothing is deleted.
Public Class DeleteListTests

    Private Shared Function Listed(ByVal d As DeleteList) As List(Of String)
        Dim shown As New List(Of String)
        For Each row As UltraGridRow In CType(d.Controls.Find("UltraGrid1", True)(0), UltraGrid).Rows
            shown.Add(row.Cells("Name").Value & ": " & CBool(row.Cells("Delete").Value) & ": " & row.Cells("Remark").Value)
        Next
        Return shown
    End Function

    <Fact>
    Public Sub ThePrimaryAdministratorIsRefusedWithItsReason()
        LoggedIn.AsUser()
        Dim screen = Open(Of AccountsControl)("ResourcesTree", "Users")
        SelectRow(screen, 1)
        Dim shown As List(Of String) = Nothing
        WithDialog(Of DeleteList)(Sub(d)
                                      shown = Listed(d)
                                      Confirm(d)
                                  End Sub, Sub() Click(screen, "DeleteBtn"))
        Assert.Equal({"Admin - Admin: False: Delete primary administrator account is illegal"}, shown)
        Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM accounts WHERE unumber = 1")))
        SelectRow(screen, 1)
    End Sub

    <Fact>
    Public Sub ARefusedItemLeftTickedIsShownUnticked()
        Dim shown As List(Of String) = Nothing
        WithDialog(Of DeleteList)(Sub(d)
                                      shown = Listed(d)
                                      d.OKBtn.PerformClick()
                                  End Sub, Sub() Call New DeleteList().LoadDialog("Delete", New List(Of DeleteItem) From {
                                      New DeleteItem With {.Index = 1, .Name = "free"},
                                      New DeleteItem With {.Index = 2, .Name = "used", .Enabled = False, .Remark = "in use"}}, 1))
        Assert.Equal({"free: True: ", "used: False: in use"}, shown)
    End Sub

End Class
