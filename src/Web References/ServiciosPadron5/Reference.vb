' Web reference to AFIP's padron A5 service (personaServiceA5): the SOAP client proxy with the
' members the program uses.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Schema
Imports System.Xml.Serialization

Namespace ServiciosPadron5

    <WebServiceBinding(Name:="PersonaServiceA5PortBinding", [Namespace]:="http://a5.soap.ws.server.puc.sr/")> _
    Partial Public Class PersonaServiceA5
        Inherits SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' This is the production endpoint; a caller that needs another server must assign Url
            ' after construction.
            Me.Url = "https://aws.afip.gov.ar/sr-padron/webservices/personaServiceA5"
        End Sub

        ''' <summary>
        ''' token and sign are a WSAA ticket's credentials, cuitRepresentada is the CUIT the request
        ''' is made for and idPersona is the key looked up; all four are sent as unqualified child
        ''' elements in this order.
        ''' </summary>
        <SoapDocumentMethod("", RequestNamespace:="http://a5.soap.ws.server.puc.sr/", ResponseNamespace:="http://a5.soap.ws.server.puc.sr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function getPersona(<XmlElement(Form:=XmlSchemaForm.Unqualified)> ByVal token As String, <XmlElement(Form:=XmlSchemaForm.Unqualified)> ByVal sign As String, <XmlElement(Form:=XmlSchemaForm.Unqualified)> ByVal cuitRepresentada As Long, <XmlElement(Form:=XmlSchemaForm.Unqualified)> ByVal idPersona As Long) As <XmlElement("personaReturn", Form:=XmlSchemaForm.Unqualified)> personaReturn
            ' When the service answers with a fault, Invoke throws SoapException; otherwise
            ' results(0) is the deserialized personaReturn.
            Dim results() As Object = Me.Invoke("getPersona", New Object() {token, sign, cuitRepresentada, idPersona})
            Return CType(results(0), personaReturn)
        End Function
    End Class

    <XmlType([Namespace]:="http://a5.soap.ws.server.puc.sr/")> _
    Partial Public Class personaReturn
        ''' <summary>
        ''' XmlSerializer skips response elements that these classes do not declare, and a declared
        ''' element that is absent leaves its field Nothing, so any section or string here can be
        ''' Nothing.
        ''' </summary>
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public datosGenerales As datosGenerales
        ''' <summary>
        ''' These two classes declare no members, so they only show, by being non-Nothing, whether
        ''' that section came in the response.
        ''' </summary>
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public datosMonotributo As datosMonotributo
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public datosRegimenGeneral As datosRegimenGeneral
    End Class

    <XmlType([Namespace]:="http://a5.soap.ws.server.puc.sr/")> _
    Partial Public Class datosGenerales
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public apellido As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public nombre As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public razonSocial As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public domicilioFiscal As domicilio
    End Class

    <XmlType([Namespace]:="http://a5.soap.ws.server.puc.sr/")> _
    Partial Public Class domicilio
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public direccion As String
        <XmlElement(Form:=XmlSchemaForm.Unqualified)> Public localidad As String
    End Class

    <XmlType([Namespace]:="http://a5.soap.ws.server.puc.sr/")> _
    Partial Public Class datosMonotributo
    End Class

    <XmlType([Namespace]:="http://a5.soap.ws.server.puc.sr/")> _
    Partial Public Class datosRegimenGeneral
    End Class

End Namespace
