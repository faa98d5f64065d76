using System;
using System.Text.RegularExpressions;
using ActivityLibrary.Classes;
using Xunit;

public class WebServiceProxyTests
{
    const string Wsdl = @"<?xml version=""1.0"" encoding=""utf-8""?>
<wsdl:definitions xmlns:wsdl=""http://schemas.xmlsoap.org/wsdl/"" xmlns:soap12=""http://schemas.xmlsoap.org/wsdl/soap12/"" xmlns:s=""http://www.w3.org/2001/XMLSchema"" xmlns:tns=""urn:echo"" targetNamespace=""urn:echo"">
  <wsdl:types><s:schema elementFormDefault=""qualified"" targetNamespace=""urn:echo"">
    <s:element name=""Echo""><s:complexType><s:sequence><s:element name=""text"" type=""s:string"" minOccurs=""0""/></s:sequence></s:complexType></s:element>
    <s:element name=""EchoResponse""><s:complexType><s:sequence><s:element name=""EchoResult"" type=""s:string"" minOccurs=""0""/></s:sequence></s:complexType></s:element>
  </s:schema></wsdl:types>
  <wsdl:message name=""EchoIn""><wsdl:part name=""parameters"" element=""tns:Echo""/></wsdl:message>
  <wsdl:message name=""EchoOut""><wsdl:part name=""parameters"" element=""tns:EchoResponse""/></wsdl:message>
  <wsdl:portType name=""EchoSoap""><wsdl:operation name=""Echo""><wsdl:input message=""tns:EchoIn""/><wsdl:output message=""tns:EchoOut""/></wsdl:operation></wsdl:portType>
  <wsdl:binding name=""EchoSoap12"" type=""tns:EchoSoap""><soap12:binding transport=""http://schemas.xmlsoap.org/soap/http""/>
    <wsdl:operation name=""Echo""><soap12:operation soapAction=""urn:echo/Echo"" style=""document""/><wsdl:input><soap12:body use=""literal""/></wsdl:input><wsdl:output><soap12:body use=""literal""/></wsdl:output></wsdl:operation>
  </wsdl:binding>
  <wsdl:service name=""EchoService""><wsdl:port name=""EchoSoap12"" binding=""tns:EchoSoap12""><soap12:address location=""URL""/></wsdl:port></wsdl:service>
</wsdl:definitions>";

    [Fact]
    public void InvokesMethodOfProxyBuiltFromServedWsdl()
    {
        string url = "http://127.0.0.1:18762/echo/";
        using (WsdlServer.Serve(url, Wsdl, "application/soap+xml; charset=utf-8", request =>
            "<soap:Envelope xmlns:soap=\"http://www.w3.org/2003/05/soap-envelope\"><soap:Body><EchoResponse xmlns=\"urn:echo\"><EchoResult>"
            + Regex.Match(request, "<text>(.*)</text>").Groups[1].Value + "!</EchoResult></EchoResponse></soap:Body></soap:Envelope>"))
        {
            var proxy = new WebServiceProxy(url, null, null);
            Assert.Equal("hi!", proxy.InvokeMethod("Echo", "hi"));
        }
    }
}
