' Web reference to AFIP's authentication service (WSAA, LoginCms): the SOAP client proxy with the
' member the program uses.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LoginAFIP

    <WebServiceBinding(Name:="LoginCmsSoapBinding", [Namespace]:="http://wsaa.view.sua.dvadac.desein.afip.gov")> _
    Partial Public Class LoginCMSService
        Inherits SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' Every call goes to this production endpoint unless the caller assigns Url after
            ' construction.
            Me.Url = "https://wsaa.afip.gov.ar/ws/services/LoginCms"
        End Sub

        <SoapDocumentMethod("", RequestNamespace:="http://wsaa.view.sua.dvadac.desein.afip.gov", ResponseNamespace:="http://wsaa.view.sua.dvadac.desein.afip.gov", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function loginCms(ByVal in0 As String) As <XmlElement("loginCmsReturn")> String
            ' Invoke sends in0 inside a wrapped loginCms element and throws SoapException when the
            ' service answers with a fault; the single result is the loginCmsReturn text.
            Dim results() As Object = Me.Invoke("loginCms", New Object() {in0})
            Return CType(results(0), String)
        End Function
    End Class

End Namespace
