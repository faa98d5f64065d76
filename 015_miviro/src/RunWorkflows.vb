' Lets the user pick a workflow plan and start it for one event of an incident. Load fills the
' combo with the names of plans whose XomlStatus is 0, in name order, and selects the first. OK
' turns the chosen name back into a plan number with the same filter and asks Server.RunWorkflow
' to start it. When that call returns a non-empty string, the event's incidents_logs row is
' flagged runworkflow = 1. IncidentNumber and Eventnumber are fixed when the form is constructed.
Imports System.Data.SqlClient
Public Class RunWorkflows
    Dim IncidentNumber As Integer
    ''' <summary>
    ''' The event number is kept as text and is matched as a quoted literal in the final update.
    ''' </summary>
    Dim Eventnumber As String
    Public Sub New(ByVal IncidentNumber As Integer, ByVal Eventnumber As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.IncidentNumber = IncidentNumber
        Me.Eventnumber = Eventnumber

        Me.BackPanel.Appearance.BackColor = FormBackColor1
        Me.BackPanel.Appearance.BackColor2 = FormBackColor2
        Me.BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
    End Sub

    Private Sub RunWorkflow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Using sqlconn As New SqlConnection(connectionstring)
                Using cmd As New SqlCommand("SELECT name FROM plans where XomlStatus = 0 order by name ASC", sqlconn)
                    sqlconn.Open()
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        Do While dr.Read = True
                            Me.UltraComboEditor1.Items.Add(dr.Item("Name"))
                        Loop
                    End Using
                End Using
            End Using
        Catch
            ' A failed query is only logged, so the form still opens with whatever names were read
            ' before the error.
            writelog(LogLevelEnum.LogLevelError, "Unable to load workflow list " & Err.Description)
        End Try
        ' Selecting the first entry gives the combo non-empty text, while an empty list leaves the
        ' text "" and OK then rejects it.
        If Me.UltraComboEditor1.Items.Count > 0 Then
            UltraComboEditor1.SelectedIndex = 0
        End If
    End Sub

    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        ' Zero marks that no plan was found, and the check further down relies on it.
        Dim planNumber As Integer = 0
        Dim Notification As New Notification()
        Try
            If UltraComboEditor1.Text = "" Then
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            Try
                Using sqlconn As New SqlConnection(connectionstring)
                    Using cmd As New SqlCommand("SELECT pnumber FROM plans where XomlStatus = 0 and name = @name", sqlconn)
                        ' The lookup goes by the combo's current text, passed as a parameter and
                        ' limited to the same XomlStatus = 0 plans that Load listed.
                        cmd.Parameters.AddWithValue("@name", UltraComboEditor1.Text)
                        sqlconn.Open()
                        Using dr As SqlDataReader = cmd.ExecuteReader()
                            ' If several plans share the name, only the first row is used.
                            If dr.Read = True Then
                                ' The column value is converted to Integer on assignment.
                                planNumber = dr.Item("pnumber")
                            End If
                        End Using
                    End Using
                End Using
            Catch
                ' If the lookup fails, planNumber stays 0 and the user sees the does-not-exist
                ' message.
                writelog(LogLevelEnum.LogLevelError, "Unable to load workflow list " & Err.Description)
            End Try

            ' This covers a name with no matching row, a failed lookup and a plan whose pnumber is
            ' 0.
            If planNumber = 0 Then
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow does not exist", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            ' The event is flagged runworkflow = 1 only once the server has started the workflow;
            ' a refusal has already been shown by Server.RunWorkflow.
            If Server.RunWorkflow(IncidentNumber, planNumber, Eventnumber, Me.ParentForm) <> "" Then
                ' Single quotes in the event number are doubled so it fits inside the SQL string
                ' literal.
                Database.ExecuteSQLStmt("Update incidents_logs set runworkflow = 1 where eventnumber = '" & Replace(Eventnumber, "'", "''") & "'")
            End If
            ' The form closes whether or not the server started the workflow.
            Me.Close()
        Catch
            ' An exception raised before Close leaves the dialog open after it is logged.
            writelog(LogLevelEnum.LogLevelError, "Unable to run new workflow " & Err.Description)
        End Try

    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Cancel closes the form without running anything or touching incidents_logs.
        Me.Close()
    End Sub
End Class
