Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Text.RegularExpressions


Module Utilidades

    Public conn As SqlCeConnection
    Public Xml_proxy As String
    Public Xml_Credentials_usr As String
    Public Xml_Credentials_pass As String
    ' The download server's account, from the settings file.
    Public Xml_Ftp_usr As String
    Public Xml_Ftp_pass As String

    Public Conectado As Boolean

    Public PathDescargar As String

    Public msg As String
    Public title As String
    Public style As MsgBoxStyle

    Sub ConectarBaseDatos()
        If My.Computer.Name = "WIN10-VS19" Then
            conn = New SqlCeConnection("Data Source = declarassec datos.sdf; SSCE:Max Buffer Size=8192;Password=DB_PASSWORD")
        Else
            conn = New SqlCeConnection("Data Source = declarassec.sdf; SSCE:Max Buffer Size=8192;Password=DB_PASSWORD")
        End If


        Try
            ' A new installation has no database yet: an empty one is created here and
            ' VerificarEstructuraBase gives it its tables.
            If Not File.Exists(conn.DataSource) Then
                Dim Motor As New SqlCeEngine(conn.ConnectionString)
                Motor.CreateDatabase()
            End If
            conn.Open()
            Conectado = True
        Catch ex As Exception
            Conectado = False
            MsgBox("No se puede abrir la base de datos", MsgBoxStyle.OkOnly, "Mensaje Sistema")
        End Try
    End Sub

    Public Function WRequest(ByVal URL As String, ByVal method As String, ByVal POSTdata As String) As String
        Dim responseData As String = ""
        Try
            Dim hwrequest As System.Net.HttpWebRequest
            Dim hwresponse As System.Net.HttpWebResponse

            Dim proxyObjeto As New System.Net.WebProxy(Xml_proxy)
            If Xml_proxy <> "noproxy" Then
                proxyObjeto.Credentials = New Net.NetworkCredential(Xml_Credentials_usr, Xml_Credentials_pass)
            End If

            hwrequest = System.Net.WebRequest.Create(URL)
            If Xml_proxy <> "noproxy" Then
                hwrequest.Proxy = proxyObjeto
            End If

            hwrequest.Accept = "*/*"
            hwrequest.AllowAutoRedirect = True
            hwrequest.UserAgent = "http_requester/0.1"
            hwrequest.Timeout = 10000
            hwrequest.Method = method


            If hwrequest.Method = "POST" Then
                hwrequest.ContentType = "application/x-www-form-urlencoded"
                Dim encoding As New System.Text.ASCIIEncoding() 'Use UTF8Encoding for XML data
                Dim postByteArray() As Byte = encoding.GetBytes(POSTdata)
                hwrequest.ContentLength = postByteArray.Length
                Dim postStream As System.IO.Stream = hwrequest.GetRequestStream()
                postStream.Write(postByteArray, 0, postByteArray.Length)
                postStream.Close()
            End If

            hwresponse = hwrequest.GetResponse()

            If hwresponse.StatusCode = System.Net.HttpStatusCode.OK Then
                Dim responseStream As System.IO.StreamReader = New System.IO.StreamReader(hwresponse.GetResponseStream())
                responseData = responseStream.ReadToEnd()
            End If
            hwresponse.Close()
        Catch e As Exception
            responseData = "An error occurred: " & e.Message
        End Try

        Return responseData
    End Function


    Public Function SoloNumeros(ByVal Keyascii As Short) As Short

        If InStr("1234567890", Chr(Keyascii)) = 0 Then
            SoloNumeros = 0
        Else
            SoloNumeros = Keyascii
        End If
        Select Case Keyascii
            Case Keys.Back
                SoloNumeros = Keyascii
            Case Keys.Enter
                SoloNumeros = Keyascii
        End Select
    End Function

    Public Function SoloNumerosCUI(ByVal Keyascii As Short) As Short
        If InStr("1234567890-", Chr(Keyascii)) = 0 Then
            SoloNumerosCUI = 0
        Else
            SoloNumerosCUI = Keyascii
        End If
        Select Case Keyascii
            Case Keys.Back
                SoloNumerosCUI = Keyascii
            Case Keys.Enter
                SoloNumerosCUI = Keyascii
        End Select
    End Function
    Public Function SoloNumerosMoneda(ByVal Keyascii As Short) As Short
        If InStr("1234567890.,", Chr(Keyascii)) = 0 Then
            SoloNumerosMoneda = 0
        Else
            SoloNumerosMoneda = Keyascii
        End If
        Select Case Keyascii
            Case Keys.Back
                SoloNumerosMoneda = Keyascii
            Case Keys.Enter
                SoloNumerosMoneda = Keyascii
        End Select
    End Function


    Public Function SoloNumerosDate(ByVal Keyascii As Short) As Short
        If InStr("1234567890/", Chr(Keyascii)) = 0 Then
            SoloNumerosDate = 0
        Else
            SoloNumerosDate = Keyascii
        End If
        Select Case Keyascii
            Case Keys.Back
                SoloNumerosDate = Keyascii
            Case Keys.Enter
                SoloNumerosDate = Keyascii
        End Select
    End Function

    Public Function DigitoVerificador(ByVal CodigoDigito) As Integer
        Dim aDigitos(0 To 45) As Integer
        Dim i As Integer
        Dim multiplicador As Integer
        Dim producto As Long
        Dim acumulador As Long
        Dim division As Long
        Dim resto As Integer
        Dim digito As Integer

        For i = 1 To Len(CodigoDigito)
            aDigitos(i) = Val(Mid(CodigoDigito, i, 1))
        Next i

        acumulador = 0
        multiplicador = 2

        For i = Len(CodigoDigito) To 1 Step -1
            producto = aDigitos(i) * multiplicador
            acumulador = acumulador + producto
            multiplicador = multiplicador + 1
            If multiplicador = 8 Then
                multiplicador = 2
            End If
        Next i

        division = Int(acumulador / 11)

        resto = acumulador - (division * 11)

        digito = 11 - resto

        If digito < 10 Then
            DigitoVerificador = digito
        Else
            If digito = 11 Then
                DigitoVerificador = 0
            Else
                DigitoVerificador = 1
            End If
        End If

    End Function

    Function ArreglaCommaWin(ByVal NumeroDecimal As String) As String
        Dim a As String
        If NumeroDecimal = "" Then
            NumeroDecimal = 0
        End If
        If Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator = "," Then
            a = Replace(NumeroDecimal, ".", "")
            a = Replace(a, ",", ".")
        Else
            a = Replace(NumeroDecimal, ",", "")
        End If
        ArreglaCommaWin = a
    End Function

    Public Function Code25I(ByVal chaine As String, ByVal key As Boolean) As String
        Dim somme As Long
        Dim posicion As Integer, Int_car As Integer
        Dim code As String = ""

        If Len(chaine) > 0 Then

            For posicion = 1 To Len(chaine)
                If Asc(Mid$(chaine, posicion, 1)) < 48 Or Asc(Mid$(chaine, posicion, 1)) > 57 Then
                    Return code
                End If
            Next
            ' =============================================
            ' determine checksum if KEY is True
            ' =============================================
            If key Then
                For posicion = Len(chaine) To 1 Step -2
                    somme = somme + Val(Mid$(chaine, posicion, 1))
                Next
                somme = somme * 3
                For posicion = Len(chaine) - 1 To 1 Step -2
                    somme = somme + Val(Mid$(chaine, posicion, 1))
                Next
                chaine = chaine & ((10 - (somme Mod 10)) Mod 10)
            End If
            If Len(chaine) \ 2 = Len(chaine) / 2 Then
                For posicion = 1 To Len(chaine) Step 2
                    Int_car = Val(Mid$(chaine, posicion, 2))
                    Int_car = IIf(Int_car < 94, Int_car + 33, Int_car + 101)
                    code = code & Chr(Int_car)
                Next
                code = Chr(201) & code & Chr(202)
            End If
        End If

        Return code
    End Function

    Function Contiene(ByVal Cadena As String, ByVal QueContenga As String) As Boolean
        If QueContenga = "1" Then
            If InStr(Cadena, "0") = 0 Then
                If InStr(Cadena, "1") = 0 Then
                    If InStr(Cadena, "2") = 0 Then
                        If InStr(Cadena, "3") = 0 Then
                            If InStr(Cadena, "4") = 0 Then
                                If InStr(Cadena, "5") = 0 Then
                                    If InStr(Cadena, "6") = 0 Then
                                        If InStr(Cadena, "7") = 0 Then
                                            If InStr(Cadena, "8") = 0 Then
                                                If InStr(Cadena, "9") = 0 Then
                                                    Contiene = False
                                                    Exit Function
                                                Else
                                                    Contiene = True
                                                    Exit Function
                                                End If
                                            Else
                                                Contiene = True
                                                Exit Function
                                            End If
                                        Else
                                            Contiene = True
                                            Exit Function
                                        End If
                                    Else
                                        Contiene = True
                                        Exit Function
                                    End If
                                Else
                                    Contiene = True
                                    Exit Function
                                End If
                            Else
                                Contiene = True
                                Exit Function
                            End If
                        Else
                            Contiene = True
                            Exit Function
                        End If
                    Else
                        Contiene = True
                        Exit Function
                    End If
                Else
                    Contiene = True
                    Exit Function
                End If
            Else
                Contiene = True
                Exit Function
            End If
        Else
            If InStr(Cadena, QueContenga) = 0 Then
                Contiene = False
                Exit Function
            Else
                Contiene = True
                Exit Function
            End If
        End If
    End Function

    'Esta función obtiene un archivo de un servidor FTP; False, tras mostrar el error, si no pudo
    Function BajarZuwerfen(ByRef PathBajada As String) As Boolean
        'creamos un objeto con nuestras credenciales
        Dim netCred As New Net.NetworkCredential(Xml_Ftp_usr, Xml_Ftp_pass)

        Dim RutaOrigen As String = PathBajada + "\Zuwerfen.exe"
        Dim NombreArchivo As String = "ZuwerfenBratemex.exe"

        'Creamos la solicitud
        Dim strFTP As String = "ftp://descargas.example/" + NombreArchivo

        'creamos un objeto de solicitud de transferencia FTP y la adelantamos
        'al servidor especificado
        Dim ftprequest As System.Net.FtpWebRequest = _
            System.Net.FtpWebRequest.Create(strFTP)

        'Le pasamos nuestras credenciales a la solicitud
        ftprequest.Credentials = netCred

        'Debido a que estamos obteniendo un archivo del servidor,
        'necesitamos definir el método de solicitud WebRequestMethods.Ftp.DownloadFile
        'No dejamos la conexión establecida para no saturar el
        'servidor con conexiones vivas y que los recursos no sean desperdiciados
        ftprequest.KeepAlive = False
        ftprequest.UseBinary = True
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile

        Try

            'Y obtenemos la respuesta
            Using ftpresponse As System.Net.FtpWebResponse = _
                    ftprequest.GetResponse()

                'Extraemos el stream de la respuesta del servidor
                'y un buffer
                Using mystream As Stream = ftpresponse.GetResponseStream()
                    'Establecemos el tamaño del buffer a 100
                    ' KB

                    'Y creamos el manejador final para almacenar
                    'el archivo obtenido del servidor.
                    Using fs = New FileStream(RutaOrigen, FileMode.Create)

                        Dim buffer(100000) As Byte
                        Dim readCount As Integer = 0
                        Do

                            'Leemos el stream obtenido del servidor
                            readCount = mystream.Read(buffer, 0, buffer.Length)

                            'Y almacenamos el buffer del stream en el 
                            'manejador del archivo
                            fs.Write(buffer, 0, readCount)

                            'Hasta que el cursor no sea cero (0), seguimos 
                            'escribiendo en el manejador del archivo
                        Loop While readCount <> 0

                        'Cerramos el stream obtenido del servidor
                        mystream.Close()

                        'Terminamos de escribir en el manejador del archivo 
                        'y cerramos el mismo
                        fs.Flush()
                        fs.Close()
                    End Using

                    'Cerramos el stream obtenido del servidor
                    mystream.Close()
                End Using

                'Cerramos el objeto de respuesta al servidor
                ftpresponse.Close()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Function BajarArchivo(ByVal NameArchivo As String) As Boolean
        'creamos un objeto con nuestras credenciales
        Dim netCred As New Net.NetworkCredential(Xml_Ftp_usr, Xml_Ftp_pass)

        Dim RutaOrigen As String = PathDescargar + "\" + NameArchivo

        'Creamos la solicitud
        Dim strFTP As String = "ftp://descargas.example/" + NameArchivo

        'creamos un objeto de solicitud de transferencia FTP y la adelantamos
        'al servidor especificado
        Dim ftprequest As System.Net.FtpWebRequest = _
            System.Net.FtpWebRequest.Create(strFTP)

        'Le pasamos nuestras credenciales a la solicitud
        ftprequest.Credentials = netCred

        'Debido a que estamos obteniendo un archivo del servidor,
        'necesitamos definir el método de solicitud WebRequestMethods.Ftp.DownloadFile
        'No dejamos la conexión establecida para no saturar el
        'servidor con conexiones vivas y que los recursos no sean desperdiciados
        ftprequest.KeepAlive = False
        ftprequest.UseBinary = True
        ftprequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile

        Try

            'Y obtenemos la respuesta
            Using ftpresponse As System.Net.FtpWebResponse = _
                    ftprequest.GetResponse()

                'Extraemos el stream de la respuesta del servidor
                'y un buffer
                Using mystream As Stream = ftpresponse.GetResponseStream()
                    'Establecemos el tamaño del buffer a 100
                    ' KB

                    'Y creamos el manejador final para almacenar
                    'el archivo obtenido del servidor.
                    Using fs = New FileStream(RutaOrigen, FileMode.Create)

                        Dim buffer(100000) As Byte
                        Dim readCount As Integer = 0
                        Do

                            'Leemos el stream obtenido del servidor
                            readCount = mystream.Read(buffer, 0, buffer.Length)

                            'Y almacenamos el buffer del stream en el 
                            'manejador del archivo
                            fs.Write(buffer, 0, readCount)

                            'Hasta que el cursor no sea cero (0), seguimos 
                            'escribiendo en el manejador del archivo
                        Loop While readCount <> 0

                        'Cerramos el stream obtenido del servidor
                        mystream.Close()

                        'Terminamos de escribir en el manejador del archivo 
                        'y cerramos el mismo
                        fs.Flush()
                        fs.Close()
                    End Using

                    'Cerramos el stream obtenido del servidor
                    mystream.Close()
                End Using

                'Cerramos el objeto de respuesta al servidor
                ftpresponse.Close()
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Public Function validar_Mail(ByVal sMail As String) As Boolean
        Return Regex.IsMatch(sMail, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")
    End Function

    ''' <summary>
    ''' Opens a document with the viewer associated with its type. Mono's Process.Start opens no
    ''' document that is not a program: there xdg-open opens it.
    ''' </summary>
    Public Sub AbrirDocumento(ByVal Archivo As String)
        If Type.GetType("Mono.Runtime") Is Nothing Then
            Process.Start(Archivo)
        Else
            Process.Start("xdg-open", """" & Replace(Archivo, "\", "/") & """")
        End If
    End Sub

End Module
