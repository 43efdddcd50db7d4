' Stand-in for the union's collection server that the program calls (Dir_Array, WRequest), which
' cannot be had here. It listens on 127.0.0.1 and does the work of each path the program calls,
' answering in the formats the program parses: the start-up message and the calendar come from
' its settings file; companies and declarations are kept in files of its working folder.
Imports System.Threading

Public Class Servidor
    Private ReadOnly Escucha As New HttpListener()
    Private ReadOnly Ajustes As New XmlDocument()
    Private ReadOnly CarpetaDatos As String
    ''' <summary>The pieces of each declaration sent in parts, by CUIT, period and sending.</summary>
    Private ReadOnly Partes As New Dictionary(Of String, String)

    Public Sub New(ByVal puerto As Integer, ByVal archivoAjustes As String, ByVal carpetaDatos As String)
        Ajustes.Load(archivoAjustes)
        Me.CarpetaDatos = carpetaDatos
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
            SyncLock Partes
                Respuesta = Responder(Contexto.Request.Url.AbsolutePath, Contexto.Request.QueryString)
            End SyncLock
            Dim Bytes As Byte() = Text.Encoding.UTF8.GetBytes(Respuesta)
            Contexto.Response.ContentType = "text/plain; charset=utf-8"
            Contexto.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Contexto.Response.Close()
        Loop
    End Sub

    Public Function Responder(ByVal ruta As String, ByVal q As Specialized.NameValueCollection) As String
        Select Case ruta
            Case "/mensajesApp"
                Dim m As XmlElement = Ajustes.SelectSingleNode("/Servidor/mensaje")
                Return String.Join("|", "webmsj", m.GetAttribute("estado"), m.GetAttribute("version"), m.GetAttribute("fecha"), m.GetAttribute("id"), m.GetAttribute("texto"), m.GetAttribute("dato"))
            Case "/vencimiento"
                Dim p As XmlElement = Ajustes.SelectSingleNode("/Servidor/periodo[@numero='" & Val(q("periodo")) & "']")
                If p Is Nothing Then Return "no existe"
                Return "ven|" & p.GetAttribute("vencimientos") & "|" & p.GetAttribute("pagoelectronico") & "|" & p.GetAttribute("monto")
            Case "/okempresa"
                Dim Archivo As String = Path.Combine(CarpetaDatos, "empresas.txt")
                Dim Cuit As String = Trim(q("empresa_id"))
                If File.Exists(Archivo) AndAlso File.ReadAllLines(Archivo).Any(Function(l) l.StartsWith(Cuit & "|")) Then Return "existe"
                File.AppendAllText(Archivo, Cuit & "|" & q("nombre_id") & "|" & q("domicilio_id") & "|" & q("localidad_id") & "|" & Trim(q("estudiocontable")) & vbLf)
                Return "ok"
            Case "/declara20"
                Return Declarar(ruta, q, q("datos"))
            Case "/iniciarpartsdd"
                Partes(q("cuit") & "|" & q("periodo") & "|" & q("envio")) = ""
                Return "ok"
            Case "/ingresapartsdd"
                Dim Clave As String = q("cuit") & "|" & q("periodo") & "|" & q("envio")
                If Not Partes.ContainsKey(Clave) Then Return "no iniciado"
                Partes(Clave) &= q("parteenvio")
                Return "ok"
            Case "/declaralarge20"
                Dim Clave As String = q("cuit") & "|" & q("periodo") & "|" & q("orden")
                If Not Partes.ContainsKey(Clave) Then Return "no iniciado"
                Dim Datos As String = Partes(Clave)
                Partes.Remove(Clave)
                Return Declarar(ruta, q, Datos)
        End Select
        Return "no existe"
    End Function

    ''' <summary>
    ''' Checks a declaration against the totals sent with it and stores it, with the path it came
    ''' by: one record per
    ''' employee, "{" between records, 12 fields split by "|", amounts in cents (field 9 the aporte,
    ''' field 12 the interest).
    ''' </summary>
    Private Function Declarar(ByVal ruta As String, ByVal q As Specialized.NameValueCollection, ByVal datos As String) As String
        Dim Registros As String() = Split(datos, "{").Where(Function(r) Trim(r) <> "").ToArray()
        If Registros.Length <> Val(q("canemp")) Then Return "can emp dif"
        Dim Campos As String()() = Registros.Select(Function(r) Split(r, "|")).ToArray()
        If Campos.Any(Function(c) c.Length < 12) Then Return "datos incompletos"
        If Campos.Sum(Function(c) Val(c(8))) <> Math.Round(Val(Replace(q("aporteemp"), ",", "."))) Then Return "dif el monto de aportes"
        If Campos.Any(Function(c) Val(c(11)) < 0) Then Return "int negativos"
        File.AppendAllText(Path.Combine(CarpetaDatos, "declaraciones.txt"), String.Join("|", ruta, q("cuit"), q("periodo"), q("tipo"), q("orden"), q("fechavencimiento")) & "|" & Registros.Length & "{" & String.Join("{", Registros) & vbLf)
        Return "ok"
    End Function
End Class

Public Module Programa
    ''' <summary>ServidorRecaudacion [port [settings file]]: serves until the process ends.</summary>
    Public Sub Main(ByVal args As String())
        Dim Puerto As Integer = If(args.Length > 0, CInt(args(0)), 8086)
        Dim Archivo As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServidorRecaudacion.xml"))
        Dim S As New Servidor(Puerto, Archivo, Directory.GetCurrentDirectory())
        S.Iniciar()
        Console.WriteLine("Servidor de recaudación en http://127.0.0.1:" & Puerto & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
