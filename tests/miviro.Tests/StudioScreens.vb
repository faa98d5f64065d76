Imports System.Reflection
Imports eyeShareGrid
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Test helper for the studio and workflow-tool screens: a grid screen shown as MainManagement shows it (docked in
''' a form), its rows found by primary key, its top-panel buttons clicked, and the dialog it opens filled in and
''' confirmed by the test while it is shown modally.
''' </summary>
Public Module StudioScreens

    ''' <summary>
    ''' Opens the management window as Loader does after login (once: it is the session's) and selects the node of a screen, as the user does;
    ''' gives back the screen's grid, shown in the window's main area.
    ''' </summary>
    Public Function Open(Of T As Grid)(ByVal tree As String, ByVal key As String) As T
        If Public_Subs.Management Is Nothing OrElse Public_Subs.Management.IsDisposed Then
            Public_Subs.Management = New MainManagement
            Public_Subs.Management.Show()
        End If
        Dim found = CType(Public_Subs.Management.Controls.Find(tree, True)(0), Infragistics.Win.UltraWinTree.UltraTree)
        found.GetNodeByKey(key).Selected = True
        Dim screen = CType(found.GetNodeByKey(key).Tag, T)
        screen.ReloadData("")
        Return screen
    End Function

    Public Function Rows(ByVal screen As Grid) As UltraGrid
        Return CType(screen.Controls.Find("UltraGrid1", True)(0), UltraGrid)
    End Function

    ''' <summary>Selects the one row whose primary column holds the key.</summary>
    Public Sub SelectRow(ByVal screen As Grid, ByVal key As Integer)
        Dim grid = Rows(screen)
        grid.Selected.Rows.Clear()
        For Each row As UltraGridRow In grid.Rows
            If CInt(row.Cells(screen.PrimaryColumnName).Value) = key Then row.Selected = True : Return
        Next
        Throw New InvalidOperationException("no row " & key)
    End Sub

    ''' <summary>Reloads the grid (as the management window does) and selects the rows of the given keys.</summary>
    Public Sub ReloadAndSelect(ByVal screen As Grid, ParamArray keys As Integer())
        screen.ReloadData("")
        Dim grid = Rows(screen)
        grid.Selected.Rows.Clear()
        For Each row As UltraGridRow In grid.Rows
            If keys.Contains(CInt(row.Cells(screen.PrimaryColumnName).Value)) Then row.Selected = True
        Next
    End Sub

    ''' <summary>Clicks a top-panel button (Newbtn, EditBtn, DeleteBtn, CopyBtn, UPBtn, DownBtn, RunBtn ...).</summary>
    Public Sub Click(ByVal screen As Control, ByVal button As String)
        CType(screen.Controls.Find(button, True)(0), Infragistics.Win.Misc.UltraButton).PerformClick()
    End Sub

    ''' <summary>Calls a screen's own handler, as its context menu item does.</summary>
    Public Function Handle(ByVal screen As Object, ByVal handler As String) As Object
        Dim m = screen.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return m.Invoke(screen, If(m.GetParameters().Length = 0, Nothing, New Object() {screen, EventArgs.Empty}))
    End Function

    ''' <summary>
    ''' Runs the job; each dialog of type TDialog it shows is handed to fill (which confirms or cancels it), and the
    ''' console's messages are answered. Gives back the messages' texts.
    ''' </summary>
    Public Function WithDialog(Of TDialog As Form)(ByVal fill As Action(Of TDialog), ByVal job As Action) As List(Of String)
        Dim handled As New Dictionary(Of Form, Date) ' when the fill of each returned
        Dim failed As Exception = Nothing
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    For Each shown As TDialog In Application.OpenForms.OfType(Of TDialog)().ToList()
                                        If Not shown.Visible Then Continue For
                                        If handled.ContainsKey(shown) Then
                                            ' one the fill left open would hold the job for good
                                            If Now - handled(shown) > TimeSpan.FromSeconds(30) AndAlso failed Is Nothing Then
                                                failed = New InvalidOperationException("the dialog stayed open")
                                                shown.Close()
                                            End If
                                            Continue For
                                        End If
                                        handled(shown) = Date.MaxValue
                                        Try
                                            fill(shown)
                                            handled(shown) = Now
                                        Catch ex As Exception
                                            ' A failed check closes the dialog, so that the job returns and the test reports it.
                                            failed = ex
                                            shown.Close()
                                        End Try
                                    Next
                                End Sub
        answer.Start()
        Try
            Dim texts = Notifications.Answered(job)
            If failed IsNot Nothing Then Throw New Exception("while the dialog was shown", failed)
            Return texts
        Finally
            answer.Stop()
        End Try
    End Function

    ''' <summary>A button of a dialog, found by name, as the user clicks it.</summary>
    Public Sub Press(ByVal dialog As Control, ByVal button As String)
        Dim found = dialog.Controls.Find(button, True)(0)
        Dim m = found.GetType().GetMethod("PerformClick", Type.EmptyTypes)
        m.Invoke(found, Nothing)
    End Sub

    ''' <summary>The first column of the first row a statement gives (what a job wrote, read back; or a row a test puts in).</summary>
    Public Function ReadBack(ByVal sql As String, ParamArray values As Object()) As Object
        Using conn As New SqlClient.SqlConnection(connectionstring), cmd As New SqlClient.SqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Unique(ByVal prefix As String) As String
        Return prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

End Module
