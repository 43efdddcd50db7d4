Public Class AfipTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own port and its own
    ''' server.
    ''' </summary>
    Private ReadOnly Puerto As Integer = PuertoLibre()
    Private ReadOnly Servidor As ServidorAFIP.Servidor
    Private ReadOnly Ticket As String = Path.Combine(Windows.Forms.Application.StartupPath, "ticket.xml")

    Public Sub New()
        Servidor = New ServidorAFIP.Servidor(Puerto, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "padron.xml"))
        Servidor.Iniciar()
        File.Delete(Ticket)
    End Sub

    Private Function Iniciar() As Programa
        Iniciar = New Programa(afip:="http://127.0.0.1:" & Puerto)
        File.Copy(Certificado, Path.Combine(Iniciar.Carpeta, "p12-cyravia.p12"))
        CargarEstudio(Iniciar)
    End Function

    ''' <summary>Empresas, Nueva, a CUIT typed and Enter; returns what the form then shows.</summary>
    Private Function NuevaEmpresa(ByVal p As Programa, ByVal cuit As String) As String
        Return p.Hacer(Function()
                           Dim f = p.Principal
                           ' Empresas is clicked only while its group is hidden, so NuevaEmpresa
                           ' can be called again within one test with the group already open.
                           If Not f.GroupBoxEmpresa.Visible Then f.ButtonEmpresas.PerformClick()
                           f.ButtonNuevaEmpresa.PerformClick()
                           f.MaskedTextBoxCuitAlta.Text = cuit
                           Programa.Enter(f.MaskedTextBoxCuitAlta)
                           ' The fields are joined with "|" so one equality checks name, address
                           ' and locality together.
                           Return f.TextBoxDescripcion.Text & "|" & f.TextBoxDomicilio.Text & "|" & f.TextBoxLocalidad.Text
                       End Function)
    End Function

    <Fact>
    Public Sub CuitValidoTraeLosDatosDelPadronYQuedaVerificado()
        Using p = Iniciar()
            Assert.Equal("COMERCIAL DEL SUR SA|AV CORRIENTES 1234|CAPITAL FEDERAL", NuevaEmpresa(p, "30-71234567-1"))
            p.Hacer(Sub() p.Principal.ButtonGrabarEmpresa.PerformClick())
            Assert.Equal("S", p.Dato("SELECT Verificada AS Valor FROM Empresas WHERE CUIT = '30-71234567-1'"))
            Assert.Empty(p.Mensajes)
            ' The ticket is kept and used again while it lasts.
            Dim Primero As String = File.ReadAllText(Ticket)
            Assert.Equal("GOMEZ JUAN CARLOS|SAN MARTIN 456|ROSARIO", NuevaEmpresa(p, "20-12345678-6"))
            ' The text is unchanged after a second lookup, so the unexpired ticket was reused, not
            ' requested again.
            Assert.Equal(Primero, File.ReadAllText(Ticket))
            ' Moving the expiry to a time already past makes the program ask for a new ticket,
            ' which the last assertion checks.
            File.WriteAllText(Ticket, Text.RegularExpressions.Regex.Replace(Primero, "<expirationTime>[^<]*", "<expirationTime>2001-01-01T00:00:00.000-03:00"))
            p.Hacer(Sub() p.Principal.ButtonCancelarEmpresa.PerformClick())
            Assert.Equal("GOMEZ JUAN CARLOS|SAN MARTIN 456|ROSARIO", NuevaEmpresa(p, "20-12345678-6"))
            Assert.NotEqual(Primero, File.ReadAllText(Ticket))
        End Using
    End Sub

    <Fact>
    Public Sub CuitIncorrectoDesconocidoOIrregular()
        Using p = Iniciar()
            ' A wrong check digit is refused before AFIP is asked: no ticket.
            NuevaEmpresa(p, "30-71234567-2")
            Assert.Equal("Verifique el CUIT, no es correcto", p.UltimoMensaje)
            Assert.False(File.Exists(Ticket))
            p.Hacer(Sub()
                        p.Principal.TextBoxDescripcion.Text = "MAL"
                        p.Principal.TextBoxDomicilio.Text = "CALLE"
                        p.Principal.TextBoxLocalidad.Text = "LOCALIDAD"
                        p.Principal.ButtonGrabarEmpresa.PerformClick()
                    End Sub)
            ' The refused company can still be saved, and it is stored as not verified.
            Assert.Equal("N", p.Dato("SELECT Verificada AS Valor FROM Empresas WHERE CUIT = '30-71234567-2'"))
            ' A right check digit the padron does not know.
            NuevaEmpresa(p, "30-69999888-1")
            Assert.Equal("Verifique el CUIT, no es correcto", p.UltimoMensaje)
            ' There are two messages because the unknown CUIT added its own, with the same text as
            ' the first.
            Assert.Equal(2, p.Mensajes.Count)
            p.Hacer(Sub() p.Principal.ButtonCancelarEmpresa.PerformClick())
            ' Known, but with neither Monotributo nor Régimen General.
            Assert.Equal("PEREZ ANA|BELGRANO 789|CORDOBA", NuevaEmpresa(p, "27-30111222-5"))
            ' The padron's data still fills the form, and only the message marks the irregularity.
            Assert.Equal("El CUIT presenta irregularidades en Regimen General o Monotributo", p.UltimoMensaje)
        End Using
    End Sub

    <Fact>
    Public Sub EmpresaNoVerificadaSeVerificaAlAbrirla()
        Using p = Iniciar()
            CargarEmpresa(p, 1, "30-71234567-1", verificada:="N")
            p.Hacer(Sub()
                        p.Principal.ButtonEmpresas.PerformClick()
                        p.Principal.ComboBoxEmpresasEmpresas.SelectedIndex = 0
                    End Sub)
            ' Selecting an unverified company checks it with AFIP and stores S at once.
            Assert.Equal("S", p.Dato("SELECT Verificada AS Valor FROM Empresas"))
            p.Hacer(Sub() p.Principal.ButtonModificarEmpresa.PerformClick())
            ' Modificar keeps that flag, and no message was shown on the way.
            Assert.Equal("S", p.Dato("SELECT Verificada AS Valor FROM Empresas"))
            Assert.Empty(p.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub ModificarGuardaLaVerificacionDeLaEmpresaAbiertaNoLaDeUnCuitAnterior()
        Using p = Iniciar()
            CargarEmpresa(p, 1, "20-11111111-2", verificada:="N")
            CargarEmpresa(p, 2, "30-71234567-1")
            ' A check that passes, then a company the padron does not know, then a verified one.
            NuevaEmpresa(p, "27-30111222-5")
            p.Hacer(Sub()
                        Dim f = p.Principal
                        f.ButtonCancelarEmpresa.PerformClick()
                        f.ComboBoxEmpresasEmpresas.SelectedIndex = 0
                        f.ButtonModificarEmpresa.PerformClick()
                        f.ComboBoxEmpresasEmpresas.SelectedIndex = 1
                        f.ButtonModificarEmpresa.PerformClick()
                    End Sub)
            Assert.Equal("Verifique el CUIT, no es correcto", p.UltimoMensaje)
            ' Company 1, unknown to the padron, keeps N although an earlier check for another CUIT
            ' passed, and company 2 stays S.
            Assert.Equal("N|S", p.Dato("SELECT Group_Concat(Verificada, '|') AS Valor FROM Empresas"))
        End Using
    End Sub

    ''' <summary>
    ''' This stops this test's server and removes the ticket it left, so the next test starts
    ''' without one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Servidor.Detener()
        File.Delete(Ticket)
    End Sub
End Class
