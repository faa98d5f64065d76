<Assembly: Runtime.CompilerServices.InternalsVisibleTo("briraTra.Tests")>

''' <summary>
''' The SCOM module's part of the module host: the engine's actions wait on OutgoingMessageQueue, and
''' the settings of the console's module row are read into the module's fields.
''' </summary>
Partial Public Class AsynchronousSocketListener
    Public Shared OutgoingMessageQueue As New Queue(Of Dictionary(Of String, String))

    ''' <summary>
    ''' The interval is in minutes in polling mode (0) and in seconds in the custom field mode.
    ''' </summary>
    Private Shared Sub ModuleInit()
        Domain = ModuleInfoDictionary("ModulePOP3")
        UserName = ModuleInfoDictionary("ModulePOP3User")
        Password = ModuleInfoDictionary("ModulePOP3Pass")
        Server = ModuleInfoDictionary("ModuleSMTP")
        PollingMode = Val(ModuleInfoDictionary("Voicetype"))
        CustomFieldName = ModuleInfoDictionary("Voicetypes")
        PollingInterval = Val(ModuleInfoDictionary("ModuleSMTPOut")) * If(PollingMode = 0, 60000, 1000)
    End Sub
End Class
