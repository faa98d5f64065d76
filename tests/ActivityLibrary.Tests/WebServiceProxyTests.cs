using System;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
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
        using (var listener = new HttpListener())
        {
            listener.Prefixes.Add(url);
            listener.Start();
            new Thread(() =>
            {
                while (listener.IsListening)
                {
                    HttpListenerContext context;
                    try { context = listener.GetContext(); } catch (Exception) { return; }
                    string body = Wsdl.Replace("URL", url);
                    if (context.Request.HttpMethod == "POST")
                    {
                        string text = Regex.Match(new StreamReader(context.Request.InputStream).ReadToEnd(), "<text>(.*)</text>").Groups[1].Value;
                        body = "<soap:Envelope xmlns:soap=\"http://www.w3.org/2003/05/soap-envelope\"><soap:Body><EchoResponse xmlns=\"urn:echo\"><EchoResult>" + text + "!</EchoResult></EchoResponse></soap:Body></soap:Envelope>";
                        context.Response.ContentType = "application/soap+xml; charset=utf-8";
                    }
                    byte[] bytes = Encoding.UTF8.GetBytes(body);
                    context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                    context.Response.Close();
                }
            }) { IsBackground = true }.Start();

            var proxy = new WebServiceProxy(url, null, null);
            Assert.Equal("hi!", proxy.InvokeMethod("Echo", "hi"));
        }
    }
}
