Imports System.Net
Imports Xunit

' Web Services (workflow tools): the web services grid and its WebServices dialog, which discovers a served WSDL
' through 002's discovery control, builds its proxy and stores it; delete keeps a web service a workflow calls
' (055's check for external services).
Public Class WebServicesTests

    Const Wsdl As String = "<?xml version=""1.0""?><wsdl:definitions xmlns:wsdl=""http://schemas.xmlsoap.org/wsdl/"" xmlns:soap=""http://schemas.xmlsoap.org/wsdl/soap/"" xmlns:s=""http://www.w3.org/2001/XMLSchema"" xmlns:tns=""urn:echo"" targetNamespace=""urn:echo"">" &
        "<wsdl:types><s:schema elementFormDefault=""qualified"" targetNamespace=""urn:echo""><s:element name=""Echo""><s:complexType><s:sequence><s:element name=""text"" type=""s:string""/></s:sequence></s:complexType></s:element>" &
        "<s:element name=""EchoResponse""><s:complexType><s:sequence><s:element name=""EchoResult"" type=""s:string""/></s:sequence></s:complexType></s:element></s:schema></wsdl:types>" &
        "<wsdl:message name=""EchoIn""><wsdl:part name=""parameters"" element=""tns:Echo""/></wsdl:message><wsdl:message name=""EchoOut""><wsdl:part name=""parameters"" element=""tns:EchoResponse""/></wsdl:message>" &
        "<wsdl:portType name=""EchoSoap""><wsdl:operation name=""Echo""><wsdl:input message=""tns:EchoIn""/><wsdl:output message=""tns:EchoOut""/></wsdl:operation></wsdl:portType>" &
        "<wsdl:binding name=""EchoSoap"" type=""tns:EchoSoap""><soap:binding transport=""http://schemas.xmlsoap.org/soap/http""/><wsdl:operation name=""Echo""><soap:operation soapAction=""urn:echo/Echo"" style=""document""/>" &
        "<wsdl:input><soap:body use=""literal""/></wsdl:input><wsdl:output><soap:body use=""literal""/></wsdl:output></wsdl:operation></wsdl:binding>" &
        "<wsdl:service name=""EchoService""><wsdl:port name=""EchoSoap"" binding=""tns:EchoSoap""><soap:address location=""http://127.0.0.1:18762/echo/""/></wsdl:port></wsdl:service></wsdl:definitions>"

    Private Shared Function Find(Of T As Control)(ByVal d As Control, ByVal name As String) As T
        Return CType(d.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub AWebServiceIsDiscoveredStoredAndDeletedUnlessAWorkflowCallsIt()
        LoggedIn.AsUser()
        Dim name = Unique("ws"), used = Unique("ws")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:18762/echo/")
        listener.Start()
        Dim serving As New Threading.Thread(Sub()
                                                 While listener.IsListening
                                                     Try
                                                         Dim context = listener.GetContext()
                                                         Dim body = Text.Encoding.UTF8.GetBytes(If(context.Request.Url.Query.ToUpperInvariant() = "?WSDL", Wsdl, ""))
                                                         context.Response.StatusCode = If(body.Length = 0, 404, 200)
                                                         context.Response.OutputStream.Write(body, 0, body.Length)
                                                         context.Response.Close()
                                                     Catch
                                                         Return
                                                     End Try
                                                 End While
                                             End Sub) With {.IsBackground = True}
        serving.Start()
        ' Under Mono the first web service proxy of a process starts System.Web's HttpRuntime, which hands the process's
        ' configuration to ASP.NET's: that reads the test host's own file, not this assembly's, and the engine link of
        ' the tests that follow would find no "clientConf". The configuration system is put back at the end.
        Dim configSystem = Type.GetType("System.Configuration.ConfigurationManager, System.Configuration").GetField("configSystem", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)
        Dim programsConfiguration = configSystem.GetValue(Nothing)
        Try
            Dim screen = Open(Of WebServicesControl)("WorkflowDesignerTree", "Web Services")
            For Each added In {name, used}
                Assert.Empty(WithDialog(Of WebServices)(Sub(d)
                                                            d.UserControlWebServiceDiscovery1.WebServiceName = added
                                                            d.UserControlWebServiceDiscovery1.ServiceUrl = "http://127.0.0.1:18762/echo/"
                                                            Find(Of Button)(d, "btnGet").PerformClick()
                                                            Dim services = Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(d, "cmbServiceName")
                                                            Dim until = Now.AddSeconds(60)
                                                            While services.Items.Count = 0 AndAlso Now < until
                                                                Application.DoEvents()
                                                                Threading.Thread.Sleep(20)
                                                            End While
                                                            services.SelectedIndex = 0
                                                            Find(Of Infragistics.Win.UltraWinEditors.UltraComboEditor)(d, "cmbWebMethod").SelectedIndex = 0
                                                            d.UserControlWebServiceDiscovery1.SaveWebService()
                                                            d.OKBtn.PerformClick()
                                                        End Sub, Sub() Click(screen, "Newbtn")))
            Next
            Dim number = CInt(ReadBack("SELECT ID FROM TBL_WebServices WHERE Name = @p0", name))
            Dim usedNumber = CInt(ReadBack("SELECT ID FROM TBL_WebServices WHERE Name = @p0", used))
            Assert.Equal("EchoService", ReadBack("SELECT ServiceClassName FROM TBL_WebServices WHERE ID = @p0", number))
            Assert.Equal("Echo", ReadBack("SELECT ServiceMethodName FROM TBL_WebServices WHERE ID = @p0", number))
            Assert.NotEmpty(Reflection.Assembly.Load(Convert.FromBase64String(CStr(ReadBack("SELECT CompiledAssemblyAsString FROM TBL_WebServices WHERE ID = @p0", number)))).GetTypes())

            Dim workflow = CInt(ReadBack("INSERT INTO Plans (Name, Xoml, XomlStatus, WorkflowType, WorkflowFolderID) VALUES (@p0, @p1, 0, 0, 0); SELECT SCOPE_IDENTITY()", Unique("wf"),
                "<SequentialWorkflowActivity xmlns:ns0=""clr-namespace:ActivityLibrary;Assembly=ActivityLibrary"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/workflow""><ns0:External ExternalNumber=""" & usedNumber & """ /></SequentialWorkflowActivity>"))
            ReloadAndSelect(screen, number, usedNumber)
            WithDialog(Of DeleteList)(Sub(d) d.OKBtn.PerformClick(), Sub() Click(screen, "DeleteBtn"))
            Assert.Equal(0, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WebServices WHERE ID = @p0", number)))
            Assert.Equal(1, CInt(ReadBack("SELECT COUNT(*) FROM TBL_WebServices WHERE ID = @p0", usedNumber)))
            ReadBack("DELETE FROM Plans WHERE Pnumber = @p0", workflow)
        Finally
            listener.Close()
            configSystem.SetValue(Nothing, programsConfiguration)
        End Try
    End Sub

End Class
