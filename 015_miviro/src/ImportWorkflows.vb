Imports Infragistics.Win.UltraWinTree
Imports System.Xml
Imports brilavik_Skinning
Imports System.Web.Services.Protocols
Imports Infragistics.Win
Imports Telerik.WinControls

''' <summary>
''' Imports a workflow definition from an XML file the user picks into the plans table of the
''' database. The browse button fills the path box. The import button reads the whole file and
''' passes its text to a license check. It then picks a plan name not already taken, adding " - Copy
''' n" if needed, and inserts a row tagged with the workflow type and folder given to the
''' constructor. Finally it licenses the new plan by the ID the insert returns, and reports errors
''' through Notification dialogs while leaving the form open.
''' </summary>
Public Class ImportWorkflows
    Private WorkflowName As String = ""
    Private WorkflowType As WorkflowsControl.EWorkflowType
    Private WorkflowFolder As Integer
    Public Function FileExists(ByVal FileFullPath As String) As Boolean
        Dim fi As New System.IO.FileInfo(FileFullPath)

        Return fi.Exists
    End Function

    ''' <summary>
    ''' The type and folder are kept in fields so the import can write them into the WorkflowType
    ''' and WorkflowFolderID columns of the new plan.
    ''' </summary>
    Public Sub New(ByVal WorkflowType As WorkflowsControl.EWorkflowType, ByVal WorkflowFolder As Integer)
        InitializeComponent()
        Me.WorkflowType = WorkflowType
        Me.WorkflowFolder = WorkflowFolder

        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = GradientStyle.ForwardDiagonal

    End Sub

    Private Sub Form13_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton2.Click
        Me.Close()

    End Sub

    Private Sub UltraButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton1.Click
        Dim Notification As New Notification
        ' A blank or whitespace-only path stops here, before any file access.
        If Trim(TextBox1.Text) = "" Then
            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Workflow is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If
        Try

            If IO.File.Exists(TextBox1.Text) Then

                Dim sr As New IO.StreamReader(TextBox1.Text)
                Dim xoml As String = sr.ReadToEnd
                sr.Close()
                ' A False result ends the import with nothing written, and the form stays open.
                If Server.CheckXomlLicese(xoml, Me) = False Then
                    Exit Sub
                End If

                Dim PlanExists As Boolean = False
                Dim newplan As String
                Dim k As Integer = 0
                ' The name is rebuilt from the path box here, so it replaces any name set while
                ' browsing.
                WorkflowName = IO.Path.GetFileNameWithoutExtension(TextBox1.Text)
                newplan = WorkflowName
                ' Tries the base name first, then numbered copies, until get_plan_number returns
                ' 0. For example, with "Sales" and "Sales - Copy 1" taken, the plan becomes "Sales
                ' - Copy 2".
                While PlanExists = False

                    If GetInfo.get_plan_number(WorkflowName) = 0 Then
                        PlanExists = True
                    Else

                        k = k + 1
                        WorkflowName = newplan + " - Copy " + k.ToString

                    End If

                End While
                ' Both dates get the same UTC time, and the logged-in user is recorded as both
                ' creator and modifier. The returned value is used as the new plan's ID for
                ' licensing.
                Dim newplanID As Integer = Database.ExecuteSQLStmt2("insert into plans (name,description,xoml,xomlstatus,datelic,Details,DateCreated,DateModified,DateCreatedUser,DateModifiedUser,WorkflowType,WorkflowFolderID) VALUES ( '" & cont(WorkflowName) & "','','" & cont(xoml) & "','" & 1 & "','','','" & Date.UtcNow & "','" & Date.UtcNow & "','" & LoggedInUserNumber & "','" & LoggedInUserNumber & "','" & WorkflowType & "','" & WorkflowFolder & "')")

                Server.LicenseAWorkflow(newplanID, Me)
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, "Workflow imported successfully", Notification.DialogModeEnum.ShowDialog, Me)
                Me.Close()
            Else
                Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "File not found", Notification.DialogModeEnum.ShowDialog, Me)

            End If
        Catch ex As Exception
            ' Any exception in reading, checking, naming or inserting ends here with one generic
            ' message, and the form stays open.
            Notification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to import the workflow", Notification.DialogModeEnum.ShowDialog, Me)


        End Try
    End Sub

    Private Sub UltraButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraButton3.Click

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "XML Files|*.xml"
        If OpenFileDialog1.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        TextBox1.Text = OpenFileDialog1.FileName
        WorkflowName = OpenFileDialog1.SafeFileName
        ' Only the last extension is dropped, so "a.b.xml" becomes "a.b".
        If Not WorkflowName Is Nothing AndAlso WorkflowName <> "" AndAlso WorkflowName.Contains(".") Then
            WorkflowName = WorkflowName.Substring(0, WorkflowName.LastIndexOf("."))
        End If
    End Sub
End Class
