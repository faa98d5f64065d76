' Collects a new dashboard column in a dialog: a column name and a parameter chosen from a fixed
' activity list merged with names read from TBL_Global_Parameters. The constructor stores the
' caller's user number and existing column list and paints the back panel. Load fills and sorts
' the combo and maps each global name to its Number. OK validates the input, leaves the matched
' number in CustomRecordNumber and closes with DialogResult OK, so the caller reads that field
' after ShowDialog returns.
Imports System.Data.SqlClient

Public Class DashboardColumnAdd

    Private SettingUserNumber As Integer
    Private CurrentColumnList As New List(Of String)
    ''' <summary>
    ''' Maps each global parameter name to its database Number; predefined names never enter it.
    ''' </summary>
    Private VariablesList As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Set by OK to the Number of the chosen global parameter, or 0 when a predefined name is
    ''' chosen, because TryGetValue writes the default on a miss.
    ''' </summary>
    Public CustomRecordNumber As Integer

    Public Sub New(ByVal SettingUserNumber As Integer, ByVal CurrentColumnList As List(Of String))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.SettingUserNumber = SettingUserNumber

        ' The caller's list is held by reference, not copied; OK rejects any parameter text
        ' already in it.
        Me.CurrentColumnList = CurrentColumnList

        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop
    End Sub

    Private Sub AddDashboardColumn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'fill up list with pre-defined activity parameters
        ParameterCmb.Items.Add("Site")
        ParameterCmb.Items.Add("Severity")
        ParameterCmb.Items.Add("MTTR")
        ParameterCmb.Items.Add("Remark")
        ParameterCmb.Items.Add("Assignment")
        ParameterCmb.Items.Add("Workflow")
        ParameterCmb.Items.Add("Information")
        ParameterCmb.Items.Add("Classification")
        ParameterCmb.Items.Add("EventName")
        ParameterCmb.Items.Add("Type")
        ParameterCmb.Items.Add("Last Update")
        ParameterCmb.Items.Add("Opened")
        ParameterCmb.Items.Add("State")


        Dim complete As Boolean = False

        'check if user has any custom variables, if yes, fill up combo box
        Try
            Using newconnection As New SqlConnection(connectionstring)

                Using cmd As New SqlCommand("SELECT Number , Name FROM TBL_Global_Parameters", newconnection)
                    newconnection.Open()

                    Using myreader As SqlDataReader = cmd.ExecuteReader()
                        While (myreader.Read())
                            ' A global name that matches a predefined name or an earlier row is
                            ' skipped, so it gets no VariablesList entry and yields 0 as
                            ' CustomRecordNumber.
                            If (Not ParameterCmb.Items.Contains(myreader("Name"))) Then
                                ParameterCmb.Items.Add(myreader("Name"))
                                VariablesList(myreader("Name")) = myreader("Number")
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch
            ' On any database failure the error is logged and the dialog still opens with only the
            ' predefined parameters.
            writelog(2, "Unable to load global parameters " + Err.Description)
        End Try

        ' Sorting after every add has run orders the predefined and global names together
        ' alphabetically.
        ParameterCmb.Sorted = True

    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click

        're-check if name is blank, if yes show error message "Name is blank"
        Dim MyNotification As New Notification

        If (Trim(NameTxt.Text) = "") Then
            MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Column name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        If (Trim(ParameterCmb.Text) = "") Then
            MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Variable is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        If (CurrentColumnList.Contains(ParameterCmb.Text)) Then
            MyNotification.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Column already exists", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        VariablesList.TryGetValue(Trim(ParameterCmb.Text), CustomRecordNumber)

        ' Setting OK signals acceptance; Cancel closes without setting it, so a modal caller sees
        ' Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click

        Me.Close()

    End Sub
End Class
