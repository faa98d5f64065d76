Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher
Imports System.Threading.Tasks
Imports System.Xml
Imports ModuleComm.Commons.DataContracts
Imports ModuleComm.Commons.ServiceContracts

''' <summary>
''' The module host, shared by every module: each module's project compiles this file, so it stands in
''' that module's root namespace and reaches the module's own ModuleInfoDictionary and
''' OutgoingMessageQueue. It hosts the module's ModuleService on the endpoint of the module's config
''' (its port), for the engine: Init puts the settings into ModuleInfoDictionary, CheckStatus reports the
''' state, DoAction puts the message on OutgoingMessageQueue. The engine's callback is kept as
''' BrilaVikServer, also named EyeShareServer. What is module-specific a module adds in its own part of
''' this class (ModuleInit, ModuleStatus).
''' </summary>
<ServiceBehavior(UseSynchronizationContext:=False)>
Partial Public Class AsynchronousSocketListener
    Implements ModuleService

    Public Shared BrilaVikServer As IActionCallbackContract
    Private Shared Host As ServiceHost

    Public Shared ReadOnly Property EyeShareServer As IActionCallbackContract
        Get
            Return BrilaVikServer
        End Get
    End Property

    Public Shared Sub StartListening()
        Host = New ServiceHost(GetType(AsynchronousSocketListener))
        For Each endpoint As ServiceEndpoint In Host.Description.Endpoints
            endpoint.Behaviors.Add(New EngineReplies)
        Next
        Host.Open()
    End Sub

    ''' <summary>
    ''' Keeps the callback of the engine that called, on its session channel (the channel under Mono's
    ''' proxy of the context channel).
    ''' </summary>
    Private Shared Sub KeepEngine()
        Dim context As OperationContext = OperationContext.Current
        Dim channel As Object = Runtime.Remoting.RemotingServices.GetRealProxy(context.Channel)
        While channel IsNot Nothing AndAlso Not TypeOf channel Is IDuplexChannel
            Dim field As Reflection.FieldInfo = Nothing
            Dim type As Type = channel.GetType()
            While field Is Nothing AndAlso type IsNot Nothing
                field = type.GetField("channel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                type = type.BaseType
            End While
            channel = If(field Is Nothing, Nothing, field.GetValue(channel))
        End While
        Dim kept As EngineCallback = TryCast(BrilaVikServer, EngineCallback)
        If channel Is Nothing Then
            BrilaVikServer = context.GetCallbackChannel(Of IActionCallbackContract)()
        ElseIf kept Is Nothing OrElse kept.Channel IsNot channel Then
            BrilaVikServer = New EngineCallback(channel, context.EndpointDispatcher.DispatchRuntime.CallbackClientRuntime.Operations("DoActionCallback"), context.IncomingMessageVersion)
        End If
    End Sub

    Public Function Init(ByVal initData As InitData) As SerializableDictionary Implements IInitContract.Init
        KeepEngine()
        For Each setting As KeyValuePair(Of String, String) In initData.GetDictionary()
            ModuleInfoDictionary(setting.Key) = setting.Value
        Next
        ModuleInit()
        Dim reply As New SerializableDictionary
        reply("ModuleNumber") = initData.GetDictionary()("ModuleNumber")
        Return reply
    End Function

    ''' <summary>
    ''' "Status:&lt;state&gt;:&lt;counters&gt;", 0 for a working state; by default the count of messages waiting
    ''' to go out.
    ''' </summary>
    Public Function CheckStatus() As String Implements IKeepAliveContract.CheckStatus
        KeepEngine()
        Dim status As String = "Status:0:" & OutgoingMessageQueue.Count
        ModuleStatus(status)
        Return status
    End Function

    Public Function DoAction(ByVal parameters As SerializableDictionary) As String Implements IActionContract.DoAction
        KeepEngine()
        OutgoingMessageQueue.Enqueue(New Dictionary(Of String, String)(parameters))
        Return "ok"
    End Function

    Partial Private Shared Sub ModuleInit()
    End Sub

    Partial Private Shared Sub ModuleStatus(ByRef status As String)
    End Sub

    ''' <summary>
    ''' The engine's callback, sent on the engine's session channel. Mono's own callback proxy reads its
    ''' reply from the channel that the service's dispatcher reads too, which mostly takes the reply
    ''' first; so the request goes out here, and the dispatcher hands each reply over (EngineReplies).
    ''' </summary>
    Private Class EngineCallback
        Implements IActionCallbackContract

        Public Shared ReadOnly Waiting As New Dictionary(Of UniqueId, TaskCompletionSource(Of Message))
        Public ReadOnly Channel As IDuplexChannel
        Private ReadOnly Operation As ClientOperation
        Private ReadOnly Version As MessageVersion

        Public Sub New(ByVal channel As IDuplexChannel, ByVal operation As ClientOperation, ByVal version As MessageVersion)
            Me.Channel = channel
            Me.Operation = operation
            Me.Version = version
        End Sub

        Public Function DoActionCallback(ByVal parameters As SerializableDictionary) As String Implements IActionCallbackContract.DoActionCallback
            Dim request As Message = Operation.Formatter.SerializeRequest(Version, New Object() {parameters})
            Dim id As New UniqueId
            request.Headers.MessageId = id
            request.Headers.ReplyTo = New EndpointAddress(EndpointAddress.AnonymousUri)
            Dim reply As New TaskCompletionSource(Of Message)
            SyncLock Waiting
                Waiting(id) = reply
            End SyncLock
            Try
                Channel.Send(request, TimeSpan.FromMinutes(1))
                If Not reply.Task.Wait(TimeSpan.FromMinutes(1)) Then Throw New TimeoutException("The engine did not answer")
            Finally
                SyncLock Waiting
                    Waiting.Remove(id)
                End SyncLock
            End Try
            If reply.Task.Result.IsFault Then Throw New FaultException(MessageFault.CreateFault(reply.Task.Result, Integer.MaxValue), reply.Task.Result.Headers.Action)
            Return Operation.Formatter.DeserializeReply(reply.Task.Result, New Object() {})
        End Function
    End Class

    ''' <summary>
    ''' Takes, on the module's endpoint, the messages that are no request of the module's contract: the
    ''' engine's replies to the callback (an answer or a fault), each handed to the callback waiting for it.
    ''' </summary>
    Private Class EngineReplies
        Implements IEndpointBehavior, IOperationInvoker

        Public Sub ApplyDispatchBehavior(ByVal endpoint As ServiceEndpoint, ByVal dispatcher As EndpointDispatcher) Implements IEndpointBehavior.ApplyDispatchBehavior
            dispatcher.DispatchRuntime.UnhandledDispatchOperation = New DispatchOperation(dispatcher.DispatchRuntime, "*", "*") With {.DeserializeRequest = False, .SerializeReply = False, .Invoker = Me}
        End Sub

        Public Function Invoke(ByVal instance As Object, ByVal inputs() As Object, ByRef outputs() As Object) As Object Implements IOperationInvoker.Invoke
            outputs = New Object() {}
            Dim reply As Message = DirectCast(inputs(0), Message)
            Dim waiting As TaskCompletionSource(Of Message) = Nothing
            SyncLock EngineCallback.Waiting
                If reply.Headers.RelatesTo IsNot Nothing AndAlso EngineCallback.Waiting.TryGetValue(reply.Headers.RelatesTo, waiting) Then
                    waiting.TrySetResult(reply.CreateBufferedCopy(Integer.MaxValue).CreateMessage())
                End If
            End SyncLock
            Return Nothing
        End Function

        Public Function AllocateInputs() As Object() Implements IOperationInvoker.AllocateInputs
            Return New Object(0) {}
        End Function

        Public ReadOnly Property IsSynchronous As Boolean Implements IOperationInvoker.IsSynchronous
            Get
                Return True
            End Get
        End Property

        Public Function InvokeBegin(ByVal instance As Object, ByVal inputs() As Object, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IOperationInvoker.InvokeBegin
            Throw New NotSupportedException()
        End Function

        Public Function InvokeEnd(ByVal instance As Object, ByRef outputs() As Object, ByVal result As IAsyncResult) As Object Implements IOperationInvoker.InvokeEnd
            Throw New NotSupportedException()
        End Function

        Public Sub AddBindingParameters(ByVal endpoint As ServiceEndpoint, ByVal parameters As BindingParameterCollection) Implements IEndpointBehavior.AddBindingParameters
        End Sub

        Public Sub ApplyClientBehavior(ByVal endpoint As ServiceEndpoint, ByVal runtime As ClientRuntime) Implements IEndpointBehavior.ApplyClientBehavior
        End Sub

        Public Sub Validate(ByVal endpoint As ServiceEndpoint) Implements IEndpointBehavior.Validate
        End Sub
    End Class
End Class
