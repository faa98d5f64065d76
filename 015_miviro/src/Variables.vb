' Dialog for adding a global parameter (variable) to TBL_Global_Parameters or editing one. The
' constructor picks the mode and the record Number. In edit mode, Load reads the stored name and
' type and locks a fixed list of reserved names. Key filtering and the OK checks keep names to
' letters and digits. OK inserts a new row after a duplicate-name check, or updates the row by
' Number, then refreshes the variable lists and closes with an OK result.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Public Class Variables
    Dim UpdateData As Boolean
    Dim ParameterNumber As Integer
    ''' <summary>
    ''' RecordNumber is used only when UpdateData is True, as the Number key for both the load query
    ''' and the update; the defaults (0, False) open the dialog for a new variable.
    ''' </summary>
    Sub New(Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ParameterNumber = RecordNumber
        Me.UpdateData = UpdateData

        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal

    End Sub

    Private Sub Variable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default usage is set first so a new variable starts on the first entry; in edit mode
        ' the stored Type replaces it and is used directly as the combo index.
        UsageCmb.SelectedIndex = 0
        If UpdateData Then

            Try
                Using cn As New SqlConnection(connectionstring)
                    Using cmd As New SqlCommand("SELECT Name , Type FROM TBL_Global_Parameters where number = " & ParameterNumber, cn)
                        cn.Open()
                        Using dr As SqlDataReader = cmd.ExecuteReader()
                            If dr.Read() Then
                                TextBox1.Text = dr("Name")
                                UsageCmb.SelectedIndex = dr("Type")
                            End If
                        End Using
                    End Using
                End Using
            Catch
                ' If the read fails, the name box keeps its current text, and the reserved-name
                ' check below runs against that text.
                writelog(2, "Unable to get parameter type " & Err.Description)
            End Try

            ' LCase makes the match case-insensitive, so a stored "Subject" is also locked; with
            ' OK disabled, these names can't be saved from this dialog.
            Select Case LCase(TextBox1.Text)
                Case "eventname", "process", "service", "classification", "state", "information", "severity", _
                "solution", "externalid", "site", "system", "source", "destination", "subject", "body", "htmlbody", "return value", _
                "device"

                    TextBox1.Enabled = False
                    UsageCmb.Enabled = False
                    OkBtn.Enabled = False
                    Label3.Visible = True

            End Select

        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Backspace is let through so characters can still be deleted; otherwise the filter below
        ' would swallow it.
        If e.KeyChar = ControlChars.Back Then
            Return
        End If

        ' Each typed character must be one ASCII letter or digit; any other key is dropped by
        ' setting Handled.
        Dim match As Match = Regex.Match(e.KeyChar, "^[a-zA-Z0-9]+$")
        If match.Success Then Exit Sub
        e.Handled = True
    End Sub

    Private Sub OkBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkBtn.Click
        Dim n As New Notification

        If TextBox1.Text = "" Then
            n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Variable name is missing", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        ' InStr returns the position of the first space, and any nonzero position counts as True;
        ' the pattern check below would also reject spaces, but this gives a specific message.
        If InStr(TextBox1.Text, " ") Then
            n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Spaces are not allowed in variable name", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        Dim match As Match = Regex.Match(TextBox1.Text, "^[a-zA-Z0-9]+$")
        If Not match.Success Then
            n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Variable name contains invalid characters. use: A-Z,a-z,0-9", Notification.DialogModeEnum.ShowDialog, Me)
            Exit Sub
        End If

        ' A new name that already exists stops the save, and so does a failed lookup.
        If UpdateData = False Then
            Try
                Using cn As New SqlConnection(connectionstring)
                    Using cmd As New SqlCommand("SELECT Name FROM TBL_Global_Parameters where Name = '" & cont(TextBox1.Text) & "'", cn)
                        cn.Open()
                        Using dr As SqlDataReader = cmd.ExecuteReader()
                            If dr.Read() Then
                                n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Variable name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                                Exit Sub
                            End If
                        End Using
                    End Using
                End Using
            Catch
                writelog(2, "Unable to check variable name " & Err.Description)
                n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to check variable name", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End Try

            Try
                ' Type is stored as the combo's selected index, so index 2 is saved as '2'.
                ExecuteSQLStmt("insert into TBL_Global_Parameters (Name,Type) VALUES ( '" & cont(TextBox1.Text) & "','" & UsageCmb.SelectedIndex & "')")
            Catch
                writelog(2, "Unable to save new variable " & Err.Description)
                n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to save new variable", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End Try

        End If
        If UpdateData = True Then
            ' Rewrites the name and type of the row whose Number was passed to the constructor.
            ExecuteSQLStmt("update TBL_Global_Parameters set Name = '" & cont(TextBox1.Text) & "'  , Type = " & UsageCmb.SelectedIndex & " where Number = " & ParameterNumber)
        End If
        NewObjectName = TextBox1.Text

        ' Both variable lists are reloaded so the new or renamed name is available as soon as the
        ' dialog closes.
        LoadVariables(Me.ParentForm)
        GetInfo.LoadGlobalParamters()

        ' Only a successful save sets DialogResult; Cancel closes without it, so a ShowDialog
        ' caller can tell the two apart.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Close()
    End Sub

End Class
