' Provides a dialog for creating or editing a stored piece of source code, compiling it through
' the embedded editor control, and saving the source together with its compiled bytes into
' TBL_CompiledAssemblies. The constructor fixes the mode (new or update) and the record ID. Load
' then either fills the editor with defaults or reads that record back. The OK handler validates
' the input, rejects a name already used by another record of the same type, and compiles the
' code. Only after a successful compile does it insert or update the row.
Imports ActivityLibraryUserControls
Imports System.Data.SqlClient

Public Class Codes
    ''' <summary>
    ''' ID of the record being edited. It is 0 when the constructor is called without RecordNumber,
    ''' and it is used both to load the row and to exclude that row from the duplicate-name check.
    ''' </summary>
    Dim CodeNumber As Integer
    Public CodeType As Integer
    ''' <summary>
    ''' Mode flag, set once by the constructor and read by Load and OKBtn_Click. True means update
    ''' the existing row, and False means insert a new one.
    ''' </summary>
    Dim UpdateData As Boolean

    ''' <summary>
    ''' In new mode the editor gets its default code and assemblies. In update mode the row whose ID
    ''' equals CodeNumber is read and its four columns are copied into the editor. If no row
    ''' matches, reader.Read is False and the editor keeps its designer state.
    ''' </summary>
    Private Sub Code_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If UpdateData = False Then
            UserControlCodeEditor1.Code = UserControlCodeEditor1.GenerateDefaultCode
            UserControlCodeEditor1.AssemblyList = UserControlCodeEditor1.GenerateDefaultAssemblies
        End If
        If UpdateData = True Then
            Using SQLConnection1 As New SqlConnection(connectionstring)
                Using SQLCommand1 As SqlCommand = New SqlCommand("SELECT * FROM TBL_CompiledAssemblies where ID = " & CodeNumber, SQLConnection1)
                    SQLConnection1.Open()
                    Using reader As SqlDataReader = SQLCommand1.ExecuteReader
                        If reader.Read Then
                            UserControlCodeEditor1.cmbCodeName.Text = reader.Item("CodeName")
                            UserControlCodeEditor1.CodeDescription = reader.Item("CodeDescription")
                            UserControlCodeEditor1.AssemblyList = reader.Item("ReferencedAssemblies")
                            UserControlCodeEditor1.Code = reader.Item("Code")
                        End If
                    End Using
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Stores the mode, record ID and type for later use by Load and OK, then styles the name combo
    ''' and gives the back panel its gradient from the shared form colours.
    ''' </summary>
    Sub New(ByVal newCodeType As Integer, Optional ByVal RecordNumber As Integer = 0, Optional ByVal UpdateData As Boolean = False)
        ' This call is required by the Windows Form Designer.
        CodeType = newCodeType
        CodeNumber = RecordNumber
        Me.UpdateData = UpdateData
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        UserControlCodeEditor1.cmbCodeName.AutoCompleteMode = CType(1, Infragistics.Win.AutoCompleteMode)
        UserControlCodeEditor1.cmbCodeName.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        BackPanel.Appearance.BackColor = FormBackColor1
        BackPanel.Appearance.BackColor2 = FormBackColor2
        BackPanel.Appearance.BackGradientStyle = CType(4, Infragistics.Win.GradientStyle)
    End Sub

    ''' <summary>
    ''' Reads the whole file at FullPath as text. Any failure is rethrown as a new Exception
    ''' carrying only Err.Description, so the caller never sees the original exception type.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As String

        Dim strContents As String
        Dim objReader As System.IO.StreamReader

        Try

            objReader = New System.IO.StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents


        Catch Ex As Exception
            Throw New Exception(Err.Description)

        End Try

    End Function


    ''' <summary>
    ''' The steps run in a fixed order: emptiness checks, duplicate check, compile, then save. Each
    ''' failed step shows a message and exits, which leaves the dialog open with the user's edits
    ''' intact.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        Try
            Dim notif As New Notification
            ' The checks run in sequence, so only the first missing item is reported on each
            ' click.
            If UserControlCodeEditor1.cmbCodeName.Text = "" Then
                notif.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Code name is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            If UserControlCodeEditor1.AssemblyList = "" Then
                notif.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Assemblies basic dlls are missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If

            If UserControlCodeEditor1.Code = "" Then
                notif.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Source code is missing", Notification.DialogModeEnum.ShowDialog, Me)
                Exit Sub
            End If




            ' A row with the same type and name but a different ID blocks the save. For example,
            ' re-saving record 5 under its unchanged name matches only row 5, which the ID filter
            ' excludes, so the save goes ahead.
            Using SQLConnection1 As New SqlConnection(connectionstring)
                Using SQLCommand1 As SqlCommand = New SqlCommand("SELECT * FROM TBL_CompiledAssemblies where type = @Type and ID <> " & CodeNumber & " and Codename = @CodeName", SQLConnection1)
                    ' If(x, "") passes an empty string whenever the value is Nothing.
                    SQLCommand1.Parameters.AddWithValue("@Type", If(UserControlCodeEditor1.CodeType, ""))
                    SQLCommand1.Parameters.AddWithValue("@CodeName", UserControlCodeEditor1.cmbCodeName.Text)
                    SQLConnection1.Open()
                    Using reader As SqlDataReader = SQLCommand1.ExecuteReader
                        If reader.Read Then
                            notif.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Code name already exists", Notification.DialogModeEnum.ShowDialog, Me)
                            Exit Sub
                        End If
                    End Using
                End Using
            End Using

            Dim objAssembly As Byte()
            Dim compiledcodeasstring As String
            ' Compiling happens before any write, so code that fails to compile is never stored.
            ' Its error is shown here directly and does not reach the outer log.
            Try

                objAssembly = UserControlCodeEditor1.Compile
                ' Base64 turns the compiled bytes into text for the CompiledCodeAsString column.
                ' Every 3 bytes become 4 characters.
                compiledcodeasstring = Convert.ToBase64String(objAssembly)


            Catch compileError As Exception
                MsgBox(Err.Description, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End Try

            Dim strsql As String
            ' Only the insert stores Type. The update below leaves Type untouched, so an edited
            ' record keeps its original type.
            If UpdateData = False Then
                strsql = "insert into TBL_CompiledAssemblies (CodeName,CodeDescription,ReferencedAssemblies,Code,Type, CompiledCodeAsString) VALUES (@CodeName, @CodeDescription, @ReferencedAssemblies, @Code, @Type, @CompiledCodeAsString)"
                Using SQLConnection1 As New SqlConnection(connectionstring)
                    Using SQLCommand1 As SqlCommand = New SqlCommand(strsql, SQLConnection1)
                        SQLCommand1.Parameters.AddWithValue("@CodeName", If(UserControlCodeEditor1.cmbCodeName.Text, ""))
                        SQLCommand1.Parameters.AddWithValue("@CodeDescription", If(UserControlCodeEditor1.CodeDescription, ""))
                        SQLCommand1.Parameters.AddWithValue("@ReferencedAssemblies", If(UserControlCodeEditor1.AssemblyList, ""))
                        SQLCommand1.Parameters.AddWithValue("@Code", If(UserControlCodeEditor1.Code, ""))
                        SQLCommand1.Parameters.AddWithValue("@Type", If(UserControlCodeEditor1.CodeType, ""))
                        SQLCommand1.Parameters.AddWithValue("@CompiledCodeAsString", If(compiledcodeasstring, ""))
                        SQLConnection1.Open()
                        SQLCommand1.ExecuteNonQuery()
                    End Using
                End Using
            End If

            If UpdateData = True Then
                strsql = "update TBL_CompiledAssemblies set Code = @Code" & _
                " , CodeName = @CodeName" & _
                " , CodeDescription = @CodeDescription" & _
                " , ReferencedAssemblies = @ReferencedAssemblies" & _
                " , CompiledCodeAsString = @CompiledCodeAsString" & _
            " where ID = @ID"
                Using SQLConnection1 As New SqlConnection(connectionstring)
                    Using SQLCommand1 As SqlCommand = New SqlCommand(strsql, SQLConnection1)
                        SQLCommand1.Parameters.AddWithValue("@Code", If(UserControlCodeEditor1.Code, ""))
                        SQLCommand1.Parameters.AddWithValue("@CodeName", If(UserControlCodeEditor1.cmbCodeName.Text, ""))
                        SQLCommand1.Parameters.AddWithValue("@CodeDescription", If(UserControlCodeEditor1.CodeDescription, ""))
                        SQLCommand1.Parameters.AddWithValue("@ReferencedAssemblies", If(UserControlCodeEditor1.AssemblyList, ""))
                        SQLCommand1.Parameters.AddWithValue("@CompiledCodeAsString", If(compiledcodeasstring, ""))
                        ' The ID comes from CodeNumber, so the update rewrites the same row that
                        ' Load displayed.
                        SQLCommand1.Parameters.AddWithValue("@ID", CodeNumber)
                        SQLConnection1.Open()
                        SQLCommand1.ExecuteNonQuery()
                    End Using
                End Using
            End If

            ' OK is returned only after the save has finished. Any exception before this point is
            ' logged and shown to the user, and the dialog stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' This handler catches database errors from both the duplicate check and the save,
            ' logs them at level 2, and then shows them to the user.
            writelog(2, "Unable to save code " & Err.Description)
            MsgBox("Unable to save code " & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try



    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult. A form shown with ShowDialog then returns Cancel, and
    ''' nothing is saved.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub
End Class
