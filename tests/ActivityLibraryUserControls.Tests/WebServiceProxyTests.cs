using System;
using System.Text.RegularExpressions;
using ActivityLibraryUserControls;
using Xunit;

public class WebServiceProxyTests
{
    const string Wsdl = @"<?xml version=""1.0"" encoding=""utf-8""?>
<wsdl:definitions xmlns:wsdl=""http://schemas.xmlsoap.org/wsdl/"" xmlns:soap=""http://schemas.xmlsoap.org/wsdl/soap/"" xmlns:s=""http://www.w3.org/2001/XMLSchema"" xmlns:tns=""urn:calc"" targetNamespace=""urn:calc"">
  <wsdl:types><s:schema elementFormDefault=""qualified"" targetNamespace=""urn:calc"">
    <s:element name=""Add""><s:complexType><s:sequence><s:element name=""a"" type=""s:int""/><s:element name=""b"" type=""s:int""/></s:sequence></s:complexType></s:element>
    <s:element name=""AddResponse""><s:complexType><s:sequence><s:element name=""AddResult"" type=""s:int""/></s:sequence></s:complexType></s:element>
  </s:schema></wsdl:types>
  <wsdl:message name=""AddIn""><wsdl:part name=""parameters"" element=""tns:Add""/></wsdl:message>
  <wsdl:message name=""AddOut""><wsdl:part name=""parameters"" element=""tns:AddResponse""/></wsdl:message>
  <wsdl:portType name=""CalcSoap""><wsdl:operation name=""Add""><wsdl:input message=""tns:AddIn""/><wsdl:output message=""tns:AddOut""/></wsdl:operation></wsdl:portType>
  <wsdl:binding name=""CalcSoap"" type=""tns:CalcSoap""><soap:binding transport=""http://schemas.xmlsoap.org/soap/http""/>
    <wsdl:operation name=""Add""><soap:operation soapAction=""urn:calc/Add"" style=""document""/><wsdl:input><soap:body use=""literal""/></wsdl:input><wsdl:output><soap:body use=""literal""/></wsdl:output></wsdl:operation>
  </wsdl:binding>
  <wsdl:service name=""Calc""><wsdl:port name=""CalcSoap"" binding=""tns:CalcSoap""><soap:address location=""URL""/></wsdl:port></wsdl:service>
</wsdl:definitions>";

    [Fact]
    public void BuildsProxyFromServedWsdlAndCallsIt()
    {
        string url = "http://127.0.0.1:18761/calc/";
        using (WsdlServer.Serve(url, Wsdl, "text/xml; charset=utf-8", request =>
        {
            int sum = int.Parse(Regex.Match(request, "<a>(\\d+)</a>").Groups[1].Value) + int.Parse(Regex.Match(request, "<b>(\\d+)</b>").Groups[1].Value);
            return "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body><AddResponse xmlns=\"urn:calc\"><AddResult>" + sum + "</AddResult></AddResponse></soap:Body></soap:Envelope>";
        }))
        {
            // The plain address fails, so the proxy retries with ?WSDL.
            var proxy = new WebServiceProxy(url, null, null);
            Assert.Contains("Calc", proxy.DiscoveredServices);
            Assert.Equal(new[] { "Add" }, proxy.GetMethodList("Calc"));
            var parameters = proxy.GetMethodParameters("Calc", "Add");
            Assert.Equal("b", parameters[1].Name);
            Assert.Equal("System.Int32", parameters[1].TypeName);
            Assert.Equal("System.Int32", proxy.GetMethodReturnType("Calc", "Add"));

            object client = Activator.CreateInstance(proxy.WebServiceClass.GetType("Calc"));
            Assert.Equal(5, client.GetType().GetMethod("Add").Invoke(client, new object[] { 2, 3 }));
        }
    }
}
