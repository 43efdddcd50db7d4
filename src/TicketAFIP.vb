Imports System.Security

''' <summary>
''' Keeps the WSAA login state in module-wide fields. ObtenerTicket fills Token and Sign either from
''' the saved ticket file or through ObtenerLoginTicketResponse, and ObtenerDatosAFIP passes them to
''' the padron service, so every caller in the process shares one ticket.
''' </summary>
Module TicketAFIP
    ''' <summary>
    ''' Set only in step 4 of ObtenerLoginTicketResponse, together with GenerationTime and
    ''' ExpirationTime. When ObtenerTicket reuses the saved file, these keep their previous values.
    ''' </summary>
    Public UniqueId As UInt32

    Public GenerationTime As DateTime
    Public ExpirationTime As DateTime
    Public Service As String
    ''' <summary>
    ''' Sign and Token are written both when ObtenerTicket reads the ticket file and when step 4
    ''' parses a fresh response. ObtenerDatosAFIP sends them to getPersona.
    ''' </summary>
    Public Sign As String
    Public Token As String

    ''' <summary>
    ''' Set at the start of ObtenerLoginTicketResponse. ObtenerTicket passes a bare file name, so
    ''' ReadAllBytes resolves it against the current directory.
    ''' </summary>
    Public RutaDelCertificadoFirmante As String
    Public ServicioHomo As String

    Public PuestoVenta As Integer
    Public ComprobanteAFIP As Integer


    Public CUIT As String
    ''' <summary>
    ''' Set by ObtenerDatosAFIP before it calls ObtenerTicket. Both ObtenerTicket and step 4 read
    ''' and write the ticket at this path, so it must be set before either runs.
    ''' </summary>
    Public PathTicket As String

    ' AFIP's two addresses; LeerConexion takes them from the settings file when it names them.
    Public UrlWsaa As String = "https://wsaa.afip.gov.ar/ws/services/LoginCms?wsdl"
    Public UrlPadron As String = "https://aws.afip.gov.ar/sr-padron/webservices/personaServiceA5"
    ' The password of the signing certificate p12-cyravia.p12, from the settings file.
    Public ClaveCertificado As String

    ''' <summary>
    ''' Step 1 loads a fresh copy of this skeleton on every call and fills it by XPath, so these
    ''' element names must match those queries.
    ''' </summary>
    Public XmlStrLoginTicketRequestTemplate As String = "<loginTicketRequest><header><uniqueId></uniqueId><generationTime></generationTime><expirationTime></expirationTime></header><service></service></loginTicketRequest>"

    ' --------------------------------------------------------
    ' GENERAR EL LoginTicketRequest.xml para enviar al WSAA
    ' --------------------------------------------------------

    Public XmlLoginTicketRequest As Xml.XmlDocument = Nothing

    ''' <summary>
    ''' Increased before each request, so requests in one run carry different uniqueIds; it restarts
    ''' at 0 each run, so the first request sends 1. Passing the UInt32 maximum raises an overflow,
    ''' which step 1 catches and returns as text.
    ''' </summary>
    Private _globalUniqueID As UInt32 = 0

    ''' <summary>
    ''' A single proxy reused across calls; ObtenerDatosAFIP sets its Url before each query.
    ''' </summary>
    Public objetoPersonaA5 As ServiciosPadron5.PersonaServiceA5 = New ServiciosPadron5.PersonaServiceA5
    Public objFEAuthRequest As ServiciosPadron5.datosGenerales = New ServiciosPadron5.datosGenerales
    ''' <summary>
    ''' Holds the last response parsed in step 4, the same document that is saved to PathTicket.
    ''' </summary>
    Public XmlLoginTicketResponse As Xml.XmlDocument = Nothing

    ''' <summary>
    ''' Returns Nothing both when no ticket is obtained and when getPersona throws, so callers
    ''' cannot tell these apart. CUITBusqueda is the number looked up, while CUIT is sent as the
    ''' requester's.
    ''' </summary>
    Function ObtenerDatosAFIP(ByVal CUITBusqueda As Long) As ServiciosPadron5.personaReturn
        CUIT = "20000000001"
        PathTicket = Application.StartupPath + "\ticket.xml"
        Dim pr As ServiciosPadron5.personaReturn = Nothing
        Dim RESP As String
        ' Only the exact string "ok" counts as success; any other value is an error text.
        RESP = ObtenerTicket()
        If RESP = "ok" Then
            objetoPersonaA5.Url = UrlPadron
            Try
                pr = objetoPersonaA5.getPersona(Token, Sign, CUIT, CUITBusqueda)
            Catch ex As Exception
                pr = Nothing
            End Try
        End If
        Return pr
    End Function

    ''' <summary>
    ''' Returns "ok" with Token and Sign set, or an error text. A saved ticket is reused while its
    ''' expiration lies in the future; a missing file or an expired ticket causes one new WSAA
    ''' login, after which the file is read again.
    ''' </summary>
    Function ObtenerTicket() As String
        Dim ArchivoCertificado As String
        Dim passwordSeguro As New SecureString
        ArchivoCertificado = "p12-cyravia.p12"
        Dim resp As String

        resp = ""
        ' The password is copied into a SecureString that is then made read-only, because
        ' ObtieneCertificadoDesdeArchivo uses the password only when IsReadOnly is true.
        For Each c As Char In ClaveCertificado.ToCharArray
            passwordSeguro.AppendChar(c)
        Next
        passwordSeguro.MakeReadOnly()

        resp = "ok"
        ' When no ticket file exists, a login runs first. If it succeeds, the file now exists and
        ' the code below reads it, checking the expiration again.
        If Not FileIO.FileSystem.FileExists(PathTicket) Then
            resp = ObtenerLoginTicketResponse("Produccion", UrlWsaa, ArchivoCertificado, passwordSeguro, "", "", "")
        End If

        If resp = "ok" Then
            'obtener el Token
            Dim document As New Xml.XmlDocument
            ' With no resolver, loading the file fetches no external resources.
            document.XmlResolver = Nothing
            Dim nodeList As Xml.XmlNodeList
            Dim node As Xml.XmlNode

            Dim expirationTimeTicket As DateTime

            document.Load(PathTicket)

            nodeList = document.SelectNodes("/loginTicketResponse/header")
            ' Takes the fifth child node of each header, by position, as the expiration. If no
            ' header exists, the date stays at DateTime.MinValue, which is never later than Now,
            ' so a new login is forced.
            For Each node In nodeList
                expirationTimeTicket = CDate(node.ChildNodes.Item(4).InnerText)
            Next

            ' Example: a ticket expiring at 12:00 is reused at 11:59 and replaced at 12:01.
            If expirationTimeTicket > Now Then
                nodeList = document.SelectNodes("/loginTicketResponse/credentials")
                For Each node In nodeList
                    ' Token is the first child of credentials and Sign the second, taken by
                    ' position rather than by name.
                    Token = node.ChildNodes.Item(0).InnerText
                    Sign = node.ChildNodes.Item(1).InnerText
                Next
                Return "ok"
            Else
                ' For an expired ticket, a fresh login overwrites the file, which is reloaded to
                ' pick up the new credentials.
                resp = ObtenerLoginTicketResponse("Produccion", UrlWsaa, ArchivoCertificado, passwordSeguro, "", "", "")
                If resp = "ok" Then
                    document.Load(PathTicket)
                    nodeList = document.SelectNodes("/loginTicketResponse/header")
                    For Each node In nodeList
                        expirationTimeTicket = CDate(node.ChildNodes.Item(4).InnerText)
                    Next

                    nodeList = document.SelectNodes("/loginTicketResponse/credentials")
                    For Each node In nodeList
                        Token = node.ChildNodes.Item(0).InnerText
                        Sign = node.ChildNodes.Item(1).InnerText
                    Next

                    Return "ok"
                Else
                    Return resp
                End If
            End If
        Else

            Return resp
        End If
    End Function

    ''' <summary>
    ''' Runs four steps, each in its own Try, and returns the message of the first failure, or "ok".
    ''' Because each failure returns at once, later steps and the saved file are untouched.
    ''' </summary>
    Function ObtenerLoginTicketResponse(ByVal argServicioHomo As String, ByVal argUrlWsaa As String, ByVal argRutaCertX509Firmante As String, ByVal argPassword As SecureString, ByVal argProxy As String, ByVal argProxyUser As String, ByVal argProxyPassword As String) As String
        RutaDelCertificadoFirmante = argRutaCertX509Firmante
        ' Written into the request's service element and copied to Service.
        Dim identificador As String = "ws_sr_padron_a5"

        Try

            ' PASO 1: Genero el Login Ticket Request

            _globalUniqueID += 1

            XmlLoginTicketRequest = New Xml.XmlDocument()
            XmlLoginTicketRequest.LoadXml(XmlStrLoginTicketRequestTemplate)

            Dim uniqueIdNode As Xml.XmlNode = XmlLoginTicketRequest.SelectSingleNode("//uniqueId")
            Dim generationTimeNode As Xml.XmlNode = XmlLoginTicketRequest.SelectSingleNode("//generationTime")
            Dim expirationTimeNode As Xml.XmlNode = XmlLoginTicketRequest.SelectSingleNode("//expirationTime")
            Dim serviceNode As Xml.XmlNode = XmlLoginTicketRequest.SelectSingleNode("//service")

            ' The window runs from ten minutes before now to ten minutes after, in the sortable
            ' "s" format with no offset. For example, at 10:00:00 it spans 09:50:00 to 10:10:00.
            generationTimeNode.InnerText = DateTime.Now.AddMinutes(-10).ToString("s")
            expirationTimeNode.InnerText = DateTime.Now.AddMinutes(+10).ToString("s")
            ' The UInt32 counter is converted to text implicitly.
            uniqueIdNode.InnerText = _globalUniqueID
            serviceNode.InnerText = identificador
            Service = identificador

        Catch excepcionAlGenerarLoginTicketRequest As Exception
            Return excepcionAlGenerarLoginTicketRequest.Message & excepcionAlGenerarLoginTicketRequest.StackTrace
        End Try

        '-------------------------------------------------------------------------------------------------------
        ' PASO 2: Firmo el Login Ticket Request
        Dim loginTicketRequest_xml_cms As String
        Dim loginTicketResponse As String

        Try

            Dim certFirmante As System.Security.Cryptography.X509Certificates.X509Certificate2 = TicketAFIP.CertificadosX509Lib.ObtieneCertificadoDesdeArchivo(RutaDelCertificadoFirmante, argPassword)


            ' An expired certificate stops the process before signing and returns the text
            ' "Certificado Vencido".
            If certFirmante.NotAfter < Now Then
                Return "Certificado Vencido"
            End If

            'Obtengo el mensaje en bytes
            Dim msgLoginTicketRequestXmlFirmadoBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(XmlLoginTicketRequest.OuterXml)

            Dim cmsFirmadoPkcs7Bytes As Byte() = TicketAFIP.CertificadosX509Lib.FirmaBytesMensaje(msgLoginTicketRequestXmlFirmadoBytes, certFirmante)

            ' loginCms receives the DER-encoded CMS as Base64 text.
            loginTicketRequest_xml_cms = System.Convert.ToBase64String(cmsFirmadoPkcs7Bytes)

        Catch excepcionAlFirmarLoginTicketRequest As Exception
            Return excepcionAlFirmarLoginTicketRequest.Message
        End Try

        ' PASO 3: Invoco al WSAA para obtener el Login Ticket Response recibido del WSAA
        'Ahora invocamos al web service del WSAAA ..."
        'EL CMS viene de paso 2
        Try
            Dim servicioWsaa As New LoginAFIP.LoginCMSService()
            servicioWsaa.Url = argUrlWsaa

            ' A network or SOAP error returns its message and leaves the saved ticket as it was.
            loginTicketResponse = servicioWsaa.loginCms(loginTicketRequest_xml_cms)

        Catch excepcionAlInvocarWsaa As Exception
            Return excepcionAlInvocarWsaa.Message
        End Try

        ' --------------------------
        ' PASO 4: Analizo el Login Ticket Response recibido del WSAA
        Try
            XmlLoginTicketResponse = New Xml.XmlDocument()
            XmlLoginTicketResponse.XmlResolver = Nothing
            ' A missing element yields Nothing, and reading its text throws before Save. Fields
            ' already assigned keep their new values, but the incomplete response is not written
            ' to disk.
            XmlLoginTicketResponse.LoadXml(loginTicketResponse)

            UniqueId = UInt32.Parse(XmlLoginTicketResponse.SelectSingleNode("//uniqueId").InnerText)
            GenerationTime = DateTime.Parse(XmlLoginTicketResponse.SelectSingleNode("//generationTime").InnerText)
            ExpirationTime = DateTime.Parse(XmlLoginTicketResponse.SelectSingleNode("//expirationTime").InnerText)
            Sign = XmlLoginTicketResponse.SelectSingleNode("//sign").InnerText

            'Aca se guarda el xml en el disco
            Token = XmlLoginTicketResponse.SelectSingleNode("//token").InnerText
            ' Saving comes last, so the file only ever holds a response whose five fields all
            ' parsed.
            XmlLoginTicketResponse.Save(PathTicket)

        Catch excepcionAlAnalizarLoginTicketResponse As Exception
            Return excepcionAlAnalizarLoginTicketResponse.Message
        End Try

        Return "ok"
    End Function

    ''' <summary>
    ''' Helpers for step 2. Both wrap any exception in a new System.Exception carrying the original
    ''' text, so the original exception type is lost.
    ''' </summary>
    Public Class CertificadosX509Lib
        ''' <summary>
        ''' When True, signing writes progress lines to the console.
        ''' </summary>
        Public Shared VerboseMode As Boolean = False

        ' --------------------------------------------------------------------------------
        ' FirmaBytesMensaje : Firma mensaje
        '
        ' Devuelve bytes del mensaje firmado (CMS) en formato DER
        ' --------------------------------------------------------------------------------
        Public Shared Function FirmaBytesMensaje(ByVal argBytesMsg As Byte(), ByVal argCertFirmante As System.Security.Cryptography.X509Certificates.X509Certificate2) As Byte()

            Try
                ' Built this way, the SignedCms is attached rather than detached, so Encode
                ' returns the content together with its signature.
                Dim infoContenido As New System.Security.Cryptography.Pkcs.ContentInfo(argBytesMsg)
                Dim cmsFirmadoPkcs7 As New System.Security.Cryptography.Pkcs.SignedCms(infoContenido)

                Dim cmsFirmante As New System.Security.Cryptography.Pkcs.CmsSigner(argCertFirmante)
                ' EndCertOnly places only the signer's certificate in the CMS, without the chain.
                cmsFirmante.IncludeOption = System.Security.Cryptography.X509Certificates.X509IncludeOption.EndCertOnly

                If VerboseMode Then
                    Console.WriteLine("***Firmando bytes del mensaje...")
                End If

                cmsFirmadoPkcs7.ComputeSignature(cmsFirmante)

                If VerboseMode Then
                    Console.WriteLine("***OK mensaje firmado")
                End If

                Return cmsFirmadoPkcs7.Encode()
            Catch excepcionAlFirmarMensaje As Exception
                Throw New System.Exception("***Error al firmar: " & excepcionAlFirmarMensaje.Message)
            End Try
        End Function

        ' ----------------------------------------------------------------
        ' ObtieneCertificadoDesdeArchivo
        ' Lee certificado del disco para usar como certificado de firma
        ' ----------------------------------------------------------------
        Public Shared Function ObtieneCertificadoDesdeArchivo(ByVal argArchivo As String, ByVal argPassword As System.Security.SecureString) As System.Security.Cryptography.X509Certificates.X509Certificate2
            'Asigna certificado
            Dim objCertTemp As System.Security.Cryptography.X509Certificates.X509Certificate2
            Try
                ' A read-only password opens the PKCS#12 file, and PersistKeySet keeps the private
                ' key in the key store. A writable password makes the file load without any
                ' password.
                If argPassword.IsReadOnly Then
                    objCertTemp = New System.Security.Cryptography.X509Certificates.X509Certificate2(My.Computer.FileSystem.ReadAllBytes(argArchivo), argPassword, System.Security.Cryptography.X509Certificates.X509KeyStorageFlags.PersistKeySet)
                Else
                    objCertTemp = New System.Security.Cryptography.X509Certificates.X509Certificate2(My.Computer.FileSystem.ReadAllBytes(argArchivo))
                End If
                Return objCertTemp
            Catch excepcionImportandoCertificado As Exception
                ' The stack trace is appended to the message, so the caller's exception text
                ' carries both.
                Throw New System.Exception(excepcionImportandoCertificado.Message & " " & excepcionImportandoCertificado.StackTrace)
            End Try
        End Function
    End Class
End Module
