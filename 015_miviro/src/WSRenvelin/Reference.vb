' Acts as a SOAP client for a licensing web service, with one proxy class that exposes four remote
' operations in two forms. The blocking form passes its arguments to Invoke and casts the first
' returned element to String. The asynchronous form starts InvokeAsync and later raises a matching
' Completed event through a per-operation callback that is created once and then reused. That
' callback wraps the raw completion data in an operation-specific event-args class, whose Result
' property rethrows any stored error or cancellation before it reads the value. The proxy also
' tracks who set UseDefaultCredentials, so that changing the endpoint undoes only a credential
' choice the constructor made automatically.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WSRenvelin
    
    ''' <summary>
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync, CancelAsync and the SOAP serialization;
    ''' the binding attribute gives the namespace that each SoapDocumentMethod below also uses.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="eyeShareWSRenvelinProxySoap", [Namespace]:="http://RenvelinLicense.org/")>  _
    Public Class eyeShareWSRenvelinProxy
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these callbacks stays Nothing until the first asynchronous call of its operation
        ''' on this instance, then is kept and reused for later calls.
        ''' </summary>
        Private GenerateLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GenerateLicenseNewOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ISRegisterUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor's automatic credential choice for a local endpoint is
        ''' still in force; the Url setter reads it to decide whether it may undo that choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings, and assigning through Me.Url runs the
            ' shadowing setter below while this flag still holds its default of False.
            Me.Url = Global.miviro.My.MySettings.Default.miviro_WSRenvelin_Service
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the credential setting counts as caller-managed from the
                ' start, so the Url setter never changes it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving the endpoint can also revert the automatic
        ''' credential choice made in the constructor.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old URL is local, credentials were not set
                ' explicitly, and the new URL is not local. For example, moving from localhost
                ' port 8080 to a remote host turns default credentials off, while moving to
                ' localhost port 5000 leaves them on. A malformed or relative value makes the Uri
                ' constructor throw here before anything is stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, marks the setting as explicit and permanently
        ''' disables the Url setter's automatic reset.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GenerateLicenseCompleted As GenerateLicenseCompletedEventHandler
        
        '''<remarks/>
        Public Event GenerateLicenseNewCompleted As GenerateLicenseNewCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateProductCompleted As UpdateProductCompletedEventHandler
        
        '''<remarks/>
        Public Event ISRegisterUserCompleted As ISRegisterUserCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://RenvelinLicense.org/GenerateLicense", RequestNamespace:="http://RenvelinLicense.org/", ResponseNamespace:="http://RenvelinLicense.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateLicense(ByVal UserEmailAddress As String, ByVal ProductKey As String, ByVal Version As String) As String
            ' Invoke blocks until the response arrives and sends the arguments in the web method's
            ' parameter order; element 0 of the results is the method's return value, and a server
            ' fault is raised as an exception from Invoke.
            Dim results() As Object = Me.Invoke("GenerateLicense", New Object() {UserEmailAddress, ProductKey, Version})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenerateLicenseAsync(ByVal UserEmailAddress As String, ByVal ProductKey As String, ByVal Version As String)
            ' Starts the call with Nothing as user state, so the completion handler sees UserState
            ' as Nothing.
            Me.GenerateLicenseAsync(UserEmailAddress, ProductKey, Version, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenerateLicenseAsync(ByVal UserEmailAddress As String, ByVal ProductKey As String, ByVal Version As String, ByVal userState As Object)
            ' The delegate is built once and reused, so repeated asynchronous calls do not
            ' allocate a new callback.
            If (Me.GenerateLicenseOperationCompleted Is Nothing) Then
                Me.GenerateLicenseOperationCompleted = AddressOf Me.OnGenerateLicenseOperationCompleted
            End If
            ' InvokeAsync returns at once; when the call finishes, the base class posts the
            ' callback through the caller's synchronization context with an
            ' InvokeCompletedEventArgs.
            Me.InvokeAsync("GenerateLicense", New Object() {UserEmailAddress, ProductKey, Version}, Me.GenerateLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnGenerateLicenseOperationCompleted(ByVal arg As Object)
            ' With no subscriber nothing is raised, and the result, including any error, is
            ' dropped.
            If (Not (Me.GenerateLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error and cancellation are stored rather than thrown, so a handler sees a
                ' failure only by checking Error or by reading Result.
                RaiseEvent GenerateLicenseCompleted(Me, New GenerateLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://RenvelinLicense.org/GenerateLicenseNew", RequestNamespace:="http://RenvelinLicense.org/", ResponseNamespace:="http://RenvelinLicense.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GenerateLicenseNew(ByVal ServerMac As String, ByVal ProductKey As String, ByVal Version As String) As String
            ' Takes the same path as GenerateLicense, but the first argument is ServerMac instead
            ' of an email address; the result is again element 0, cast to String.
            Dim results() As Object = Me.Invoke("GenerateLicenseNew", New Object() {ServerMac, ProductKey, Version})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenerateLicenseNewAsync(ByVal ServerMac As String, ByVal ProductKey As String, ByVal Version As String)
            ' Passes Nothing as user state to the full overload.
            Me.GenerateLicenseNewAsync(ServerMac, ProductKey, Version, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenerateLicenseNewAsync(ByVal ServerMac As String, ByVal ProductKey As String, ByVal Version As String, ByVal userState As Object)
            If (Me.GenerateLicenseNewOperationCompleted Is Nothing) Then
                Me.GenerateLicenseNewOperationCompleted = AddressOf Me.OnGenerateLicenseNewOperationCompleted
            End If
            ' Shares the dispatch pattern of GenerateLicenseAsync, using its own callback field
            ' and event.
            Me.InvokeAsync("GenerateLicenseNew", New Object() {ServerMac, ProductKey, Version}, Me.GenerateLicenseNewOperationCompleted, userState)
        End Sub
        
        Private Sub OnGenerateLicenseNewOperationCompleted(ByVal arg As Object)
            If (Not (Me.GenerateLicenseNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in GenerateLicenseNewCompletedEventArgs, which defers
                ' any error until Result is read.
                RaiseEvent GenerateLicenseNewCompleted(Me, New GenerateLicenseNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://RenvelinLicense.org/UpdateProduct", RequestNamespace:="http://RenvelinLicense.org/", ResponseNamespace:="http://RenvelinLicense.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateProduct(ByVal ProductKey As String, ByVal CurrentVersion As String) As String
            ' Sends two arguments, ProductKey and CurrentVersion, in that order; the reply is a
            ' single string taken from element 0.
            Dim results() As Object = Me.Invoke("UpdateProduct", New Object() {ProductKey, CurrentVersion})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateProductAsync(ByVal ProductKey As String, ByVal CurrentVersion As String)
            ' Passes Nothing as user state to the full overload.
            Me.UpdateProductAsync(ProductKey, CurrentVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateProductAsync(ByVal ProductKey As String, ByVal CurrentVersion As String, ByVal userState As Object)
            If (Me.UpdateProductOperationCompleted Is Nothing) Then
                Me.UpdateProductOperationCompleted = AddressOf Me.OnUpdateProductOperationCompleted
            End If
            ' Runs the update check in the background and reports through UpdateProductCompleted.
            Me.InvokeAsync("UpdateProduct", New Object() {ProductKey, CurrentVersion}, Me.UpdateProductOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateProductOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProductCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProductCompleted(Me, New UpdateProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://RenvelinLicense.org/ISRegisterUser", RequestNamespace:="http://RenvelinLicense.org/", ResponseNamespace:="http://RenvelinLicense.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ISRegisterUser(ByVal Name As String, ByVal Company As String, ByVal EmailAddress As String, ByVal SerialNumber As String) As String
            ' Sends four arguments, Name, Company, EmailAddress and SerialNumber, in that order;
            ' their position must match the web method's parameters.
            Dim results() As Object = Me.Invoke("ISRegisterUser", New Object() {Name, Company, EmailAddress, SerialNumber})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ISRegisterUserAsync(ByVal Name As String, ByVal Company As String, ByVal EmailAddress As String, ByVal SerialNumber As String)
            ' Passes Nothing as user state to the full overload.
            Me.ISRegisterUserAsync(Name, Company, EmailAddress, SerialNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ISRegisterUserAsync(ByVal Name As String, ByVal Company As String, ByVal EmailAddress As String, ByVal SerialNumber As String, ByVal userState As Object)
            If (Me.ISRegisterUserOperationCompleted Is Nothing) Then
                Me.ISRegisterUserOperationCompleted = AddressOf Me.OnISRegisterUserOperationCompleted
            End If
            ' Runs the registration in the background and reports through ISRegisterUserCompleted.
            Me.InvokeAsync("ISRegisterUser", New Object() {Name, Company, EmailAddress, SerialNumber}, Me.ISRegisterUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnISRegisterUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.ISRegisterUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ISRegisterUserCompleted(Me, New ISRegisterUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call whose user state matches the given object; its
            ' Completed event then reports Cancelled as True.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A null URL counts as not local, so a proxy without an endpoint never gets automatic
            ' credentials.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenerateLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response objects passed from InvokeCompletedEventArgs; element 0 is the
        ''' operation's return value.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled, so the cast below runs only for a
                ' completed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GenerateLicenseNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw GenerateLicenseNew response; element 0 is the string result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Checks for an error or cancellation the same way, before it reads element 0.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw UpdateProduct response; element 0 is the string result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a stored failure or cancellation before it returns the update reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ISRegisterUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw ISRegisterUser response; element 0 is the string result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a stored failure or cancellation before it returns the registration
                ' reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GenerateLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateLicenseCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GenerateLicenseNewCompletedEventHandler(ByVal sender As Object, ByVal e As GenerateLicenseNewCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UpdateProductCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ISRegisterUserCompletedEventHandler(ByVal sender As Object, ByVal e As ISRegisterUserCompletedEventArgs)
    
End Namespace
