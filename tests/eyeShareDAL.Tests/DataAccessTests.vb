Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports eyeShareDAL
Imports Xunit

' Runs against the SQL Server stand-in that test.sh starts (stubs/SqlServer/start.sh) on 127.0.0.1.
Public Class DataAccessTests

    Const Connection As String = "Data Source=127.0.0.1;Initial Catalog=eyeShare;User ID=sa;Password=sa"

    Shared Sub New()
        DashboardDataProvider.ConnectionString = Connection
    End Sub

    <Fact>
    Public Sub ReadsTheAdminAccount()
        Dim db = DashboardDataProvider.GetDashBoardData()
        Dim admin = DashboardDataProvider.GetByPk(Of Account)(db, 1)
        Assert.Equal("Admin", admin.Uname)
        Assert.Contains(db.Accounts, Function(a) a.Uname = "Admin")
    End Sub

    <Fact>
    Public Sub CopiesATemplateUnderANewName()
        Dim db = DashboardDataProvider.GetDashBoardData()
        Dim name = "Template " & Guid.NewGuid().ToString("N")
        Dim t As New Template With {.Tname = name, .Tdescription = "to copy", .Onumber = 3}
        db.Templates.InsertOnSubmit(t)
        db.SubmitChanges()
        Assert.True(t.Tnumber > 0)

        Dim copy = DashboardDataProvider.CopyAndInsertObject(Of Template)(DashboardDataProvider.GetDashBoardData(), t.Tnumber, "Tname")

        Assert.Equal(name & " Copy1", copy.Tname)
        Dim stored = DashboardDataProvider.GetDashBoardData().Templates.Single(Function(x) x.Tnumber = copy.Tnumber)
        Assert.Equal("to copy", stored.Tdescription)
        Assert.NotEqual(t.Tnumber, copy.Tnumber)

        ' a second copy of the same row takes the next free number
        Dim second = DashboardDataProvider.CopyAndInsertObject(Of Template)(DashboardDataProvider.GetDashBoardData(), CStr(t.Tnumber), "Tname")
        Assert.Equal(name & " Copy2", second.Tname)
    End Sub

    <Fact>
    Public Sub GetByPkNeedsASingleColumnKey()
        Dim db = DashboardDataProvider.GetDashBoardData()
        ' a view has no key at all; DutyTimeFrames has a two-column key
        Dim noKey = Assert.ThrowsAny(Of Exception)(Function() DashboardDataProvider.GetByPk(Of IncidentsView)(db, 1))
        Assert.Contains("does not contain a Primary Key", noKey.Message)
        Assert.Throws(Of InvalidOperationException)(Function() DashboardDataProvider.GetByPk(Of DutyTimeFrame)(db, 1))
        Assert.Null(DashboardDataProvider.GetByPk(Of Account)(db, -1))
    End Sub

    <Fact>
    Public Sub SwapsTheOrderOfTwoRowsAndDeletes()
        Dim db = DashboardDataProvider.GetDashBoardData()
        Dim a As New TBL_Incidents_Solution With {.SolutionNumber = 7, .Rank = 1}
        Dim b As New TBL_Incidents_Solution With {.SolutionNumber = 7, .Rank = 2}
        db.TBL_Incidents_Solutions.InsertAllOnSubmit({a, b})
        db.SubmitChanges()

        ' The grid's move up/down: both rows from one context, order values swapped, one SubmitChanges.
        Dim ctx = DashboardDataProvider.GetDashBoardData()
        Dim r1 = DashboardDataProvider.GetByPk(Of TBL_Incidents_Solution)(ctx, a.Number)
        Dim r2 = DashboardDataProvider.GetByPk(Of TBL_Incidents_Solution)(ctx, b.Number)
        Dim n = r1.Rank
        r1.Rank = r2.Rank
        r2.Rank = n
        ctx.SubmitChanges()

        Dim check = DashboardDataProvider.GetDashBoardData()
        Assert.Equal(2, check.TBL_Incidents_Solutions.Single(Function(x) x.Number = a.Number).Rank)
        Assert.Equal(1, check.TBL_Incidents_Solutions.Single(Function(x) x.Number = b.Number).Rank)

        check.TBL_Incidents_Solutions.DeleteOnSubmit(check.TBL_Incidents_Solutions.Single(Function(x) x.Number = a.Number))
        check.SubmitChanges()
        Assert.False(DashboardDataProvider.GetDashBoardData().TBL_Incidents_Solutions.Any(Function(x) x.Number = a.Number))
    End Sub

    <Fact>
    Public Sub InsertReturnsScopeIdentity()
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Dim cmd As New SqlCommand("INSERT INTO dbo.[Speller] (Source, Target) VALUES (@s, N'target'); SELECT SCOPE_IDENTITY()", cn)
            cmd.Parameters.AddWithValue("@s", "source")
            Dim id = CInt(cmd.ExecuteScalar())
            Dim back As New SqlCommand("SELECT Source FROM Speller WHERE Snumber = " & id, cn)
            Assert.Equal("source", back.ExecuteScalar())
            Dim last As New SqlCommand("SELECT MAX(Snumber) FROM Speller", cn)
            Assert.Equal(id, CInt(last.ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub FailingStatementRaisesSqlException()
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Dim ex = Assert.Throws(Of SqlException)(Function() New SqlCommand("SELECT * FROM NoSuchTable", cn).ExecuteReader())
            Assert.Equal(208, ex.Number)
            ' the connection stays usable after the error
            Assert.Equal(1, CInt(New SqlCommand("SELECT COUNT(*) FROM Accounts WHERE Unumber = 1", cn).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNoRow()
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Dim tx = cn.BeginTransaction()
            Dim cmd As New SqlCommand("INSERT INTO Speller (Source, Target) VALUES ('rolled back', 'x')", cn, tx)
            Assert.Equal(1, cmd.ExecuteNonQuery())
            tx.Rollback()
            Assert.Equal(0, CInt(New SqlCommand("SELECT COUNT(*) FROM Speller WHERE Source = 'rolled back'", cn).ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub ATransactionThatOnlyReadsDoesNotHoldUpAnotherWrite()
        Using cn As New SqlConnection(Connection), other As New SqlConnection(Connection)
            cn.Open()
            other.Open()
            Dim tx = cn.BeginTransaction()
            Assert.Equal(1, CInt(New SqlCommand("SELECT COUNT(*) FROM Accounts WHERE Unumber = 1", cn, tx).ExecuteScalar()))
            Dim write As New SqlCommand("INSERT INTO Speller (Source, Target) VALUES ('while read', 'x')", other) With {.CommandTimeout = 5}
            Assert.Equal(1, write.ExecuteNonQuery())
            tx.Commit()
        End Using
    End Sub

    <Fact>
    Public Sub APooledConnectionComesBackWithoutItsOpenTransaction()
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Call New SqlCommand("BEGIN TRAN; INSERT INTO Speller (Source, Target) VALUES ('left open', 'x')", cn).ExecuteNonQuery()
        End Using
        ' the same connection again, reset by its first request: one longer than a network packet
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Dim count As New SqlCommand("SELECT COUNT(*) FROM Speller WHERE Source = 'left open' AND Target <> '" & New String("y"c, 5000) & "'", cn)
            Assert.Equal(0, CInt(count.ExecuteScalar()))
        End Using
    End Sub

    <Fact>
    Public Sub ProcedureFillsADataSetWithSeveralResultSets()
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Dim dutyId = CInt(New SqlCommand("INSERT INTO Duty (Dname, Site, FollowTheSun) VALUES ('Night', 1, 0); SELECT SCOPE_IDENTITY()", cn).ExecuteScalar())
            Dim add As New SqlCommand("INSERT INTO Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@d, 1, 1, 0); " &
                                      "INSERT INTO DutyDetails (DutyId, UserId, UserLevel, StartTime, EndTime) VALUES (@d, 1, 1, @s, DATEADD(hour, 8, @s))", cn)
            add.Parameters.AddWithValue("@d", dutyId)
            add.Parameters.AddWithValue("@s", New DateTime(2024, 1, 2, 8, 0, 0))
            add.ExecuteNonQuery()

            Dim cmd As New SqlCommand("dbo.stp_FillDutyDataByDutyId", cn) With {.CommandType = CommandType.StoredProcedure}
            cmd.Parameters.AddWithValue("@dutyId", dutyId)
            Dim ds As New DataSet()
            Call New SqlDataAdapter(cmd).Fill(ds)

            Assert.Equal(5, ds.Tables.Count)
            Assert.Equal("Admin", ds.Tables(0).Rows(0)("Uname"))
            Assert.Equal("Night", ds.Tables(1).Rows(0)("Dname"))
            Assert.Equal(New DateTime(2024, 1, 2, 16, 0, 0), ds.Tables(2).Rows(0)("EndTime"))
            Assert.Equal(1, ds.Tables(3).Rows.Count)
            Assert.Equal(GetType(Integer), ds.Tables(4).Columns("ID").DataType)
        End Using
    End Sub

    <Fact>
    Public Sub DeletingFutureAssignmentsKeepsEarlierOnes()
        Using cn As New SqlConnection(Connection)
            cn.Open()
            Dim dutyId = CInt(New SqlCommand("INSERT INTO Duty (Dname) VALUES ('Day'); SELECT SCOPE_IDENTITY()", cn).ExecuteScalar())
            For Each start In {New DateTime(2024, 3, 1, 8, 0, 0), New DateTime(2024, 3, 2, 8, 0, 0), New DateTime(2024, 3, 3, 8, 0, 0)}
                Dim add As New SqlCommand("INSERT INTO DutyDetails (DutyId, UserId, UserLevel, StartTime, EndTime) VALUES (@d, 1, 1, @s, @e)", cn)
                add.Parameters.AddWithValue("@d", dutyId)
                add.Parameters.AddWithValue("@s", start)
                add.Parameters.AddWithValue("@e", start.AddHours(8))
                add.ExecuteNonQuery()
            Next
            Dim del As New SqlCommand("dbo.stp_DutyDetails_DeleteFutureAssignmentsOfUserId", cn) With {.CommandType = CommandType.StoredProcedure}
            del.Parameters.AddWithValue("@dutyId", dutyId)
            del.Parameters.AddWithValue("@userId", 1)
            del.Parameters.AddWithValue("@fromDate", New DateTime(2024, 3, 2))
            Assert.Equal(2, del.ExecuteNonQuery())
            Dim left As New SqlCommand("SELECT StartTime FROM DutyDetails WHERE DutyId = @d", cn)
            left.Parameters.AddWithValue("@d", dutyId)
            Assert.Equal(New DateTime(2024, 3, 1, 8, 0, 0), left.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub JoinsTextColumnsWithAConditionalText()
        Dim db = DashboardDataProvider.GetDashBoardData()
        Dim h As New Host With {.Hname = "web", .IPAddress = "127.0.0.1", .Deleted = 0}
        db.Hosts.InsertOnSubmit(h)
        db.SubmitChanges()
        Dim label = DashboardDataProvider.GetDashBoardData().Hosts.Where(Function(x) x.Hnumber = h.Hnumber).Select(Function(x) x.Hname & " " & x.IPAddress & If(x.Deleted = 1, " (deleted)", "")).Single()
        Assert.Equal("web 127.0.0.1", label)
    End Sub

End Class
