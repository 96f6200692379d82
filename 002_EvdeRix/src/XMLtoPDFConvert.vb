Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace XMLtoPDFConvert

    ''' <summary>
    ''' Client of the PDF converter web service (SOAP 1.1, document/literal): turns an order's
    ''' HTML into PDF bytes. The service address is the appSettings key XMLtoPDFConvertURL.
    ''' </summary>
    <WebServiceBinding(Name:="ConverterServiceSoap", [Namespace]:="http://tempuri.org/")>
    Public Class ConverterService
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Me.Url = System.Configuration.ConfigurationManager.AppSettings("XMLtoPDFConvertURL")
        End Sub

        <SoapDocumentMethod("http://tempuri.org/GeneratePDF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Overloads Function GeneratePDF(ByVal html As String) As <XmlElement(DataType:="base64Binary")> Byte()
            Return CType(Me.Invoke("GeneratePDF", New Object() {html})(0), Byte())
        End Function

        ''' <summary>Page size and margins as given; a staticHeight of -1 lets the page grow with the content.</summary>
        <WebMethod(MessageName:="GeneratePDF1")>
        <SoapDocumentMethod("http://tempuri.org/GeneratePDFWithSize", RequestElementName:="GeneratePDFWithSize", RequestNamespace:="http://tempuri.org/", ResponseElementName:="GeneratePDFWithSizeResponse", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Overloads Function GeneratePDF(ByVal html As String, ByVal width As Integer, ByVal height As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, ByVal left As Integer, ByVal staticHeight As Integer) As <XmlElement("GeneratePDFWithSizeResult", DataType:="base64Binary")> Byte()
            Return CType(Me.Invoke("GeneratePDF1", New Object() {html, width, height, top, right, bottom, left, staticHeight})(0), Byte())
        End Function
    End Class

End Namespace
