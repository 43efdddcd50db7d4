' Test helper: the data a job starts from, and the stand-ins of stubs/ started in this process.
Imports System.Net
Imports System.Net.Sockets

''' <summary>A test class whose tests talk to the collection server stand-in, started for each test.</summary>
Public MustInherit Class ConRecaudacion
    Implements IDisposable

    Protected ReadOnly Puerto As Integer
    Protected ReadOnly Servidor As ServidorRecaudacion.Servidor

    Protected Sub New()
        Servidor = Recaudacion(Puerto)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Servidor.Detener()
    End Sub
End Class

Public Module Escenario

    Public Const CuitEmpresa As String = "30-71234567-1"
    ''' <summary>Where the last collection server started keeps what it receives.</summary>
    Public CarpetaRecaudacion As String

    Public Function PuertoLibre() As Integer
        Dim Escucha As New TcpListener(IPAddress.Loopback, 0)
        Escucha.Start()
        PuertoLibre = CType(Escucha.LocalEndpoint, IPEndPoint).Port
        Escucha.Stop()
    End Function

    ''' <summary>The collection server stand-in, with its shipped settings or the ones given.</summary>
    Public Function Recaudacion(ByRef puerto As Integer, Optional ByVal ajustes As String = Nothing) As ServidorRecaudacion.Servidor
        puerto = PuertoLibre()
        Dim Carpeta As String = Path.Combine(Path.GetTempPath(), "recaudacion-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Carpeta)
        CarpetaRecaudacion = Carpeta
        Dim Archivo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServidorRecaudacion.xml")
        If ajustes IsNot Nothing Then
            Archivo = Path.Combine(Carpeta, "ajustes.xml")
            File.WriteAllText(Archivo, ajustes)
        End If
        Recaudacion = New ServidorRecaudacion.Servidor(puerto, Archivo, Carpeta)
        Recaudacion.Iniciar()
    End Function

    ''' <summary>
    ''' The program started on data that an earlier run of it in the same folder loaded, with the
    ''' collection server given; the server's start-up message counts as already read.
    ''' </summary>
    Public Function IniciarCon(ByVal servidor As String, ByVal cargar As Action(Of Programa), Optional ByVal dialogo As Action(Of Form) = Nothing) As Programa
        Dim Carpeta As String
        Using Anterior As New Programa()
            cargar(Anterior)
            Anterior.Ejecutar("UPDATE Dominios SET DatoNumerico = 1, DatoTexto = 'N' WHERE IdDominio = 'ULTREM'")
            Carpeta = Anterior.Carpeta
            Anterior.Borrar = False
        End Using
        IniciarCon = New Programa(servidor, Carpeta, dialogo)
        IniciarCon.Borrar = True
    End Function

''' <summary>A test certificate for the WSAA login, made once, as the README tells: legacy PKCS#12.</summary>
    Public ReadOnly Property Certificado As String
        Get
            Static Archivo As String
            If Archivo Is Nothing Then
                Dim Carpeta As String = Path.Combine(Path.GetTempPath(), "certificado-" & Guid.NewGuid().ToString("N"))
                Directory.CreateDirectory(Carpeta)
                Dim Proceso As Process = Process.Start(New ProcessStartInfo("/bin/sh", "-c ""openssl req -x509 -newkey rsa:2048 -keyout k.pem -out c.pem -days 30 -nodes -subj '/CN=syrarel/serialNumber=CUIT 20000000001' && openssl pkcs12 -export -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -in c.pem -inkey k.pem -out p12-cyravia.p12 -passout pass:CERT_PASSWORD""") With {.UseShellExecute = False, .WorkingDirectory = Carpeta, .RedirectStandardError = True})
                Proceso.StandardError.ReadToEnd()
                Proceso.WaitForExit()
                Archivo = Path.Combine(Carpeta, "p12-cyravia.p12")
            End If
            Return Archivo
        End Get
    End Property

    Public Sub CargarEstudio(ByVal p As Programa)
        p.Ejecutar("UPDATE Dominios SET DatoTexto = 'ESTUDIO CONTABLE SUR' WHERE IdDominio = 'CONAPE'")
        p.Ejecutar("UPDATE Dominios SET DatoTexto = 'AV CORRIENTES 1234' WHERE IdDominio = 'CONDOM'")
        p.Ejecutar("UPDATE Dominios SET DatoTexto = 'CAPITAL' WHERE IdDominio = 'CONLOC'")
        p.Ejecutar("UPDATE Dominios SET DatoTexto = '011 4555-1234' WHERE IdDominio = 'CONTEL'")
        p.Ejecutar("UPDATE Dominios SET DatoTexto = 'estudio@contable.example' WHERE IdDominio = 'CONMAIL'")
    End Sub

    Public Sub CargarEmpresa(ByVal p As Programa, ByVal id As Integer, ByVal cuit As String, Optional ByVal verificada As String = "S")
        p.Ejecutar("INSERT INTO Empresas VALUES (" & id & ", '" & cuit & "', 'EMPRESA " & id & "', 'CALLE " & id & "', 'LOCALIDAD', 'S', '" & verificada & "')")
    End Sub

    Public Sub CargarEmpleado(ByVal p As Programa, ByVal id As Integer, ByVal cuil As String, ByVal nombre As String, Optional ByVal afiliado As String = "S", Optional ByVal activo As String = "S")
        p.Ejecutar("INSERT INTO Empleados (IdEmpleado, Empresa, CUIL, NombreApellido, FechaIngreso, Afiliado, Activo, Sexo, Domicilio, Localidad, Categoria) VALUES (" &
                   id & ", 1, '" & cuil & "', '" & nombre & "', '20200305', '" & afiliado & "', '" & activo & "', 'M', 'CALLE " & id & "', 'LOCALIDAD', 1)")
    End Sub

    ''' <summary>A company (id 1) with three active employees, two of them affiliated, and one inactive not affiliated.</summary>
    Public Sub CargarEmpresaConEmpleados(ByVal p As Programa)
        CargarEstudio(p)
        CargarEmpresa(p, 1, CuitEmpresa)
        CargarEmpleado(p, 1, "20-11111111-2", "ALVAREZ ANA")
        CargarEmpleado(p, 2, "20-22222222-3", "BENITEZ BRUNO")
        CargarEmpleado(p, 3, "20-33333333-4", "CASTRO CARLOS", afiliado:="N")
        CargarEmpleado(p, 4, "20-44444444-5", "DIAZ DANIEL", afiliado:="N", activo:="N")
    End Sub

    ''' <summary>Generar, the first company picked and the period typed and entered, as the user does.</summary>
    Public Sub AbrirPeriodo(ByVal p As Programa, ByVal periodo As String)
        p.Hacer(Sub()
                    p.Principal.ButtonGenerar.PerformClick()
                    p.Principal.ComboBoxEmpresasGenera.SelectedIndex = 0
                    p.Principal.MaskedTextBoxPeriodo.Text = periodo
                    Programa.Enter(p.Principal.MaskedTextBoxPeriodo)
                End Sub)
    End Sub

    ''' <summary>A row of the grid clicked and its amounts entered through Carga Manual and Grabar.</summary>
    Public Sub CargarAportes(ByVal p As Programa, ByVal fila As Integer, ByVal remuneracion As String, ByVal aporte As String, ByVal cuota As String, ByVal otros As String)
        p.Hacer(Sub()
                    Dim f = p.Principal
                    f.TabControlGenerar.SelectedTab = f.TabPage2
                    Programa.Clic(f.ButtonGrabar)
                    Programa.ClicFila(f.DataGridViewDeclaras, fila)
                    f.TextBoxRemuneracion.Text = remuneracion
                    f.TextBoxAporte.Text = aporte
                    If f.TextBoxCuota.Enabled Then f.TextBoxCuota.Text = cuota
                    f.TextBoxOtrosConceptos.Text = otros
                    Programa.Clic(f.ButtonGrabaAportes)
                End Sub)
    End Sub

    ''' <summary>The amounts of the three active employees: 35, 60 and 30 of aporte, cuota and otros.</summary>
    Public Sub CargarAportesDelPeriodo(ByVal p As Programa)
        CargarAportes(p, 0, "1000", "20", "10", "5")
        CargarAportes(p, 1, "2000", "40", "20", "0")
        CargarAportes(p, 2, "1500", "30", "", "0")
    End Sub

    ''' <summary>The text of a PDF, as pdftotext reads it.</summary>
    Public Function TextoPdf(ByVal archivo As String) As String
        Dim Proceso As Process = Process.Start(New ProcessStartInfo("pdftotext", "-enc UTF-8 -layout """ & archivo & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
        TextoPdf = Proceso.StandardOutput.ReadToEnd()
        Proceso.WaitForExit()
    End Function

    ''' <summary>The cell of a grid's row by column name.</summary>
    Public Function Celda(ByVal grilla As DataGridView, ByVal fila As Integer, ByVal columna As String) As Object
        Return grilla.Rows(fila).Cells(columna).Value
    End Function

End Module
