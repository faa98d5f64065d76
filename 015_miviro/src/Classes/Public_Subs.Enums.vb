Imports System.Data.SqlClient

Namespace eyeShare.Classes

    ' Incidents.State1: 1 to 3 open, 4 to 6 their disabled forms.
    Public Enum IncidentSubState
        Down = 1
        Warning = 2
        Up = 3
        DownOff = 4
        WarningOff = 5
        UpOff = 6
    End Enum

    ' The first argument of writelog, under the names the files give it: 1 information, 2 error, 3 warning.
    Public Enum ELogType
        Information = 1
    End Enum
    Public Enum LogType
        errorType = 2
        Warning = 3
    End Enum
    Public Enum LogLevelEnum
        LogLevelError = 2
    End Enum
    Public Enum LOG_LEVEL
        MESSAGE_ERROR = 2
    End Enum
    Public Enum StatusEnum
        ErrorStatus = 2
    End Enum
    Public Enum writeLogEnum
        [Error] = 2
    End Enum
    Public Enum ErrLvl
        Err = 2
    End Enum

    ' The object type codes of Conditions_Array and objects (Conditions.GetObjectTypeName): message
    ' objects are 1 to 6, rule objects begin at 7.
    Public Enum Objecttype
        Messageobject = 1
        Subject = 2
        Body = 3
        targetaddress = 6
    End Enum
    Public Enum OBJECTSEQ
        messagesource = 1
        messagesubject = 2
        messagebody = 3
        targetaddress = 6
        ruletype = 7
    End Enum

    ' Public_Subs.NotificationResult as Notification sets it.
    Public Enum NotificationButtonResult
        NoResultYet = 0
        OK = 2
    End Enum

    ' modules.Mtype of an SMS server and its Voicerepeat when it sends through a command (Modules.save).
    Public Enum Mte
        LinkToInformationRecording = 2
    End Enum
    Public Enum ModuleVoiceContainer
        MainInformation = 1
    End Enum

    Public Enum EXomlValidationStatus
        XomlIsOK
        XomlNotCompiled
        XomlNotValidated
    End Enum

    ''' <summary>Shows a message, or for a command run (type 20) waits for its result in ExecutionLog.</summary>
    Public Class msg
        Public Shared Sub msgg(ByVal text As String, ByVal type As Integer, ByVal title As String, ByVal stamp As String)
            Dim n As New Notification
            n.Text = title
            If type = 20 Then
                n.CommandNumber = CInt(text)
                n.Theeventnumber = stamp
                n.LoadNotification(Notification.IsOKCancelEnum.CancelOnly, Notification.MessageTypeEnum.Message, "Executing...", Notification.DialogModeEnum.DataRetriver, Nothing)
            Else
                n.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.Message, text, Notification.DialogModeEnum.ShowDialog, Nothing)
            End If
        End Sub
    End Class

    Partial Module Public_Subs
        ''' <summary>The number of other conditions (type 11) that condition n is built from; 0 for a plain one.</summary>
        Public Function Complex_Condition(ByVal n As Object, ByVal x As Integer) As Integer
            Using conn As New SqlConnection(connectionstring), cmd As New SqlCommand("SELECT COUNT(*) FROM Conditions_Array WHERE CCNumber = @n AND type = 11", conn)
                cmd.Parameters.AddWithValue("@n", n)
                conn.Open()
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Function

        ''' <summary>Compiles a tag's code (C# or VB.NET) and returns an instance of its class that holds EvaluateIt.</summary>
        Public Function EvaluateCode(ByVal code As String, ByVal language As String, ByVal parameters As Object) As Object
            Dim provider As CodeDom.Compiler.CodeDomProvider = CodeDom.Compiler.CodeDomProvider.CreateProvider(If(InStr(LCase(language), "vb") > 0, "VisualBasic", "CSharp"))
            Dim options As New CodeDom.Compiler.CompilerParameters({"System.dll", "System.Data.dll", "System.Xml.dll"}) With {.GenerateInMemory = True}
            Dim result = provider.CompileAssemblyFromSource(options, code)
            If result.Errors.HasErrors Then Throw New Exception(result.Errors(0).ToString())
            Dim type As Type = result.CompiledAssembly.GetTypes().First(Function(t) t.GetMethod("EvaluateIt") IsNot Nothing)
            Return Activator.CreateInstance(type)
        End Function

        ''' <summary>Ends the start when another console runs on this machine.</summary>
        Public Sub ProcessExist(ByVal form As Form)
            Dim current As Process = Process.GetCurrentProcess()
            If Process.GetProcessesByName(current.ProcessName).Any(Function(p) p.Id <> current.Id) Then form.Close()
        End Sub
    End Module

End Namespace
