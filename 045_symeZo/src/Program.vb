Imports Microsoft.Win32

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("symeZo.Tests")>

''' <summary>
''' The MQ module's start: its installation folder (under the program's folder where the registry names
''' none), then Form1, whose timers start the module host and the queue readers and writers.
''' </summary>
Module Program
    Sub Main()
        Dim product As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\brilaVik")
        If product.GetValue("InstallationPath") Is Nothing Then product.SetValue("InstallationPath", AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c))
        IO.Directory.CreateDirectory(product.GetValue("InstallationPath") & "\brilaVik MQ Server")
        Windows.Forms.Application.Run(New Form1)
    End Sub
End Module

''' <summary>
''' The settings of the console's MQ module row: the queue manager, the in queue, the server, the
''' channel, the queue type (0 IBM MQ, 1 MSMQ) and the out queue.
''' </summary>
Partial Public Class AsynchronousSocketListener
    Private Shared Sub ModuleInit()
        QueueManager = ModuleInfoDictionary("ModulePOP3")
        InQueueName = ModuleInfoDictionary("ModulePOP3User")
        MQServer = ModuleInfoDictionary("ModuleSMTP")
        ChannelName = ModuleInfoDictionary("ModuleSMTPOut")
        QueueType = Val(ModuleInfoDictionary("Voicetype"))
        OutQueueName = ModuleInfoDictionary("Voicetypes")
    End Sub
End Class
