' Stand-in for AFIP's two web services the program calls, which cannot be had here: WSAA's
' loginCms, which checks the signed login ticket request (a CMS) and issues a token and sign, and
' padron A5's getPersona, which answers from its own data file (padron.xml) for a token it issued.
' It listens on 127.0.0.1 and speaks SOAP 1.1.
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Threading

Public Class Servidor
    Private Const Sobre As String = "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>{0}</soap:Body></soap:Envelope>"
    Private ReadOnly Escucha As New HttpListener()
    Private ReadOnly Padron As New XmlDocument()
    ''' <summary>The tickets issued: token and sign, with their expiration.</summary>
    Private ReadOnly Tickets As New Dictionary(Of String, Date)

    Public Sub New(ByVal puerto As Integer, ByVal archivoPadron As String)
        Padron.Load(archivoPadron)
        Escucha.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
    End Sub

    Public Sub Iniciar()
        Escucha.Start()
        Dim Hilo As New Thread(AddressOf Atender) With {.IsBackground = True}
        Hilo.Start()
    End Sub

    Public Sub Detener()
        Escucha.Close()
    End Sub

    Private Sub Atender()
        Do
            Dim Contexto As HttpListenerContext
            Try
                Contexto = Escucha.GetContext()
            Catch ex As Exception
                Exit Sub
            End Try
            Dim Respuesta As String
            Try
                Dim Pedido As New XmlDocument()
                Pedido.Load(Contexto.Request.InputStream)
                SyncLock Tickets
                    Respuesta = String.Format(Sobre, Responder(Pedido))
                End SyncLock
                Contexto.Response.StatusCode = 200
            Catch ex As Exception
                Respuesta = String.Format(Sobre, "<soap:Fault><faultcode>soap:Server</faultcode><faultstring>" & Security.SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>")
                Contexto.Response.StatusCode = 500
            End Try
            Dim Bytes As Byte() = Text.Encoding.UTF8.GetBytes(Respuesta)
            Contexto.Response.ContentType = "text/xml; charset=utf-8"
            Contexto.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Contexto.Response.Close()
        Loop
    End Sub

    Private Shared Function Valor(ByVal doc As XmlNode, ByVal nombre As String) As String
        Dim Nodo As XmlNode = doc.SelectSingleNode("//*[local-name()='" & nombre & "']")
        If Nodo Is Nothing Then Throw New ArgumentException("falta " & nombre)
        Return Nodo.InnerText
    End Function

    Private Function Responder(ByVal pedido As XmlDocument) As String
        Dim Operacion As XmlNode = pedido.SelectSingleNode("//*[local-name()='Body']/*")
        Select Case Operacion.LocalName
            Case "loginCms"
                Return "<loginCmsResponse xmlns=""http://wsaa.view.sua.dvadac.desein.afip.gov""><loginCmsReturn>" & Security.SecurityElement.Escape(Ingresar(Valor(pedido, "in0"))) & "</loginCmsReturn></loginCmsResponse>"
            Case "getPersona"
                Dim Token As String = Valor(pedido, "token")
                If Not Tickets.ContainsKey(Token & "|" & Valor(pedido, "sign")) OrElse Tickets(Token & "|" & Valor(pedido, "sign")) < Now Then
                    Throw New UnauthorizedAccessException("token o firma inválidos o vencidos")
                End If
                Dim Persona As XmlNode = Padron.SelectSingleNode("/padron/persona[@id='" & Val(Valor(pedido, "idPersona")) & "']/personaReturn")
                If Persona Is Nothing Then Throw New KeyNotFoundException("No existe persona con ese Id")
                Return "<ns2:getPersonaResponse xmlns:ns2=""http://a5.soap.ws.server.puc.sr/"">" & Persona.OuterXml & "</ns2:getPersonaResponse>"
        End Select
        Throw New NotSupportedException("operación desconocida " & Operacion.LocalName)
    End Function

    ''' <summary>
    ''' Checks the CMS: a valid signature over a loginTicketRequest whose times include now; answers
    ''' the loginTicketResponse with a new token and sign, valid for twelve hours.
    ''' </summary>
    Private Function Ingresar(ByVal cms As String) As String
        Dim Firmado As New SignedCms()
        Firmado.Decode(Convert.FromBase64String(cms))
        ' CheckSignature(True) verifies only the signature, so any signing certificate is accepted
        ' here, even a self-signed one, while the real WSAA accepts only certificates issued by
        ' AFIP's own authority.
        Firmado.CheckSignature(True)
        Dim Solicitud As New XmlDocument()
        Solicitud.LoadXml(Text.Encoding.UTF8.GetString(Firmado.ContentInfo.Content))
        ' Any non-empty service name passes and is not kept with the ticket, so getPersona honours
        ' a ticket asked for any service, unlike AFIP, which ties the ticket to the service
        ' requested.
        If Solicitud.DocumentElement.Name <> "loginTicketRequest" Or Valor(Solicitud, "service") = "" Then Throw New ArgumentException("loginTicketRequest inválido")
        If Date.Parse(Valor(Solicitud, "generationTime")) > Now.AddMinutes(5) Or Date.Parse(Valor(Solicitud, "expirationTime")) < Now Then
            Throw New ArgumentException("loginTicketRequest fuera de término")
        End If
        ' A new ticket is issued on every valid call here, while the real WSAA refuses a new one
        ' for the same service while the previous ticket is still valid.
        Dim Token As String = Convert.ToBase64String(Guid.NewGuid().ToByteArray())
        Dim Sign As String = Convert.ToBase64String(SHA256.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(Token & cms)))
        Dim Vence As Date = Now.AddHours(12)
        Tickets(Token & "|" & Sign) = Vence
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><loginTicketResponse version=""1.0""><header>" &
            "<source>CN=wsaa, O=AFIP, C=AR</source><destination>" & Security.SecurityElement.Escape(Firmado.SignerInfos(0).Certificate.Subject) & "</destination>" &
            "<uniqueId>" & Valor(Solicitud, "uniqueId") & "</uniqueId><generationTime>" & Now.ToString("yyyy-MM-ddTHH:mm:ss.fffzzz") & "</generationTime>" &
            "<expirationTime>" & Vence.ToString("yyyy-MM-ddTHH:mm:ss.fffzzz") & "</expirationTime></header>" &
            "<credentials><token>" & Token & "</token><sign>" & Sign & "</sign></credentials></loginTicketResponse>"
    End Function
End Class

Public Module Programa
    ''' <summary>ServidorAFIP [port [padron file]]: serves until the process ends.</summary>
    Public Sub Main(ByVal args As String())
        Dim Puerto As Integer = If(args.Length > 0, CInt(args(0)), 8087)
        Dim Archivo As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "padron.xml"))
        Dim S As New Servidor(Puerto, Archivo)
        S.Iniciar()
        Console.WriteLine("AFIP (WSAA y padrón A5) en http://127.0.0.1:" & Puerto & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
