' Wraps SQL Server access in helpers that each open a connection from the shared connectionstring,
' run one statement and log failures through writelog. ExecuteSQLStmt relies on opendb and closedb
' and rethrows SQL errors. ExecuteSQLStmt2 and ExecuteQuery use Using blocks and swallow errors,
' returning 0 or an empty string instead.
Imports System.Data.SqlClient

Module Database

    'Executes an SQL statement returning no information.
    'Arguments: sql = SQL statement to be executed
    Sub ExecuteSQLStmt(ByVal sql As String)

        Dim cmd As SqlCommand
        Dim conn As New SqlConnection(connectionstring)
        ' opendb yields 1 only when it opened a Closed connection; any other outcome returns 0,
        ' and the statement is skipped without an error.
        If opendb(conn) = 1 Then
            Try
                cmd = New SqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            Catch ex As SqlException
                writelog(2, "Error 115 " & Err.Description)
                Try
                    If (conn.State = ConnectionState.Closed) Then
                        conn.Open()
                    End If
                Catch ex2 As Exception
                    writelog(2, "Error 116 " & Err.Description)
                End Try
                closedb(conn)
                ' After logging and closing, the SqlException is rethrown, so callers still see
                ' the failure.
                Throw
            End Try
        End If
        cmd = Nothing
        closedb(conn)
        conn = Nothing
    End Sub

    Function ExecuteSQLStmt2(ByVal Statement As String) As Integer

        Try
            Using NewConnection As New SqlConnection(connectionstring)
                Using Command As New SqlCommand(Statement, NewConnection)

                    NewConnection.Open()

                    ' Appending SELECT SCOPE_IDENTITY() makes the scalar result the identity
                    ' generated by an insert in the statement, under the column alias statement.
                    Command.CommandText = Statement & "; SELECT SCOPE_IDENTITY() statement"
                    ' The Object scalar is converted to Integer. A failure here or in the query is
                    ' logged, and the function returns 0.
                    Return Command.ExecuteScalar()

                End Using
            End Using
        Catch
            writelog(2, "Unble to write database " & Statement & " " & Err.Description)
        End Try
    End Function

    Function ExecuteQuery(ByVal Statement As String, ByVal SearchValue As String) As String

        ExecuteQuery = ""

        Try
            Using NewConnection As New SqlConnection(connectionstring)
                Using Command As New SqlCommand(Statement, NewConnection)

                    NewConnection.Open()

                    Using MyReader As SqlDataReader = Command.ExecuteReader()
                        If (MyReader.Read()) Then
                            ' Only the first row is read; no rows, a NULL value or an error leave
                            ' the result as an empty string.
                            If (Not MyReader(SearchValue) Is System.DBNull.Value) Then ExecuteQuery = MyReader(SearchValue)
                        End If
                    End Using
                End Using
            End Using
        Catch
            writelog(2, "Unble to perform query " & Statement & " " & Err.Description)
        End Try
    End Function

    'Open the DB connection
    'Arguments:     TheConn = SQL connection object to be opened
    'Returns:       1 if successful, 0 otherwise
    Function opendb(ByVal TheConn As SqlConnection) As Integer
        Try
            If (TheConn.State = ConnectionState.Closed) Then
                TheConn.Open()
                ' When the connection is not Closed, no Return runs and the function yields the
                ' Integer default 0.
                Return 1
            End If
        Catch
            writelog(2, "Unable to open DB connection " & Err.Description)
            Return 0
        End Try
    End Function

    'Close the DB connection
    'Arguments:     TheConn = SQL connection object to be closed
    'Returns:       1 if successful, 0 otherwise
    Function closedb(ByVal TheConn As SqlConnection) As Integer
        Try
            ' Likewise returns 0 without closing when the connection is not Open.
            If (TheConn.State = ConnectionState.Open) Then
                TheConn.Close()
                Return 1
            End If
        Catch
            writelog(2, "Unable to close DB connection " & Err.Description)
            Return 0
        End Try
    End Function

End Module
