''' <summary>
''' Tests of the Generar panel and of the program's dealings with the recaudación server, split over
''' four classes. Most tests build a Programa through IniciarCon, passing the server address and a
''' loader that fills the database. They open a period with AbrirPeriodo, act on FormPrincipal
''' inside p.Hacer, then check labels, p.UltimoMensaje and rows read back with p.Dato. Where a
''' setting must outlive the program, the first Programa sets Borrar to False and a second Programa
''' is started on the same Carpeta. MensajesTests does not inherit ConRecaudacion: it starts its own
''' server with Recaudacion and stops it with Detener.
''' </summary>
Public Class GenerarTests
    Inherits ConRecaudacion

    <Fact>
    Public Sub PeriodoTraeVencimientosYEmpleadosActivos()
        ' The address is the host and Puerto joined by a bar. CargarEmpresaConEmpleados is handed
        ' over as the loader that fills the database before the form is used.
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            ' Periods are written as year then month, so "202611" is November 2026.
            AbrirPeriodo(p, "202611")
            ' Every read or change of a form control in these tests goes through p.Hacer.
            p.Hacer(Sub()
                        Dim f = p.Principal
                        ' The CUIT ends in 1: the first of the five due dates.
                        Assert.Equal("10/12/2026", f.LabelFechaVencimiento.Text)
                        ' The electronic payment date is one day before the first due date: 09/12
                        ' against 10/12.
                        Assert.Equal("09/12/2026", f.LabelFechaPagoElectronico.Text)
                        ' The grid shows one row per employee loaded by CargarEmpresaConEmpleados,
                        ' and the label repeats that count. The deposit stays at 0,00 until
                        ' amounts are entered.
                        Assert.Equal(3, f.DataGridViewDeclaras.RowCount)
                        Assert.Equal("ALVAREZ ANA", Celda(f.DataGridViewDeclaras, 0, "Nombre"))
                        Assert.Equal("3", f.LabelEmpleadosDeclara.Text)
                        Assert.Equal("0,00", f.LabeTotalDeposito.Text)
                        Assert.True(f.TabControlGenerar.Enabled)
                    End Sub)
            ' An amount under the control values (1000,00 x 2 % and 1 %) is refused unless Excepción is checked.
            CargarAportes(p, 0, "1000", "19", "10", "0")
            ' 19 is under 20,00, which is 2 % of a remuneración of 1000. The row is refused and
            ' nothing reaches Declaras, as the zero sum on the next line shows.
            Assert.Equal("El aporte no puede ser menor a 20,00", p.UltimoMensaje)
            Assert.Equal(0.0, CDbl(p.Dato("SELECT Sum(Aporte) AS Valor FROM Declaras")))
            ' With Excepción checked, the identical call is accepted and the 19 is stored as
            ' given.
            p.Hacer(Sub() p.Principal.CheckBoxExcepcion.Checked = True)
            CargarAportes(p, 0, "1000", "19", "10", "0")
            Assert.Equal(19.0, CDbl(p.Dato("SELECT Sum(Aporte) AS Valor FROM Declaras")))

            ' A period the server has no calendar for.
            p.Hacer(Sub()
                        ' The open period is cancelled first, so that AbrirPeriodo can open a
                        ' different one.
                        p.Principal.ButtonCancelarGenera.PerformClick()
                    End Sub)
            ' 203001 is a period the server has no dates for. The program answers with a message
            ' instead of opening it.
            AbrirPeriodo(p, "203001")
            Assert.Equal("No existen fechas para el periodo indicado", p.UltimoMensaje)
        End Using
    End Sub

End Class

''' <summary>
''' Covers the interest on the second due date, a successful sending with its printed coupon and
''' sending order, the error codes the server returns, and a declaration long enough to travel in
''' pieces.
''' </summary>
Public Class InteresesYEnviosTests
    Inherits ConRecaudacion

    ''' <summary>
    ''' Returns the interest and deposit labels joined by one space, for example "2,50 127,50", so
    ''' that both can be compared in one assertion.
    ''' </summary>
    Private Function Deposito(ByVal p As Programa) As String
        Return p.Hacer(Function() p.Principal.LabelTotalIntereses.Text & " " & p.Principal.LabeTotalDeposito.Text)
    End Function

    <Fact>
    Public Sub SegundoVencimientoCalculaInteresesYElPrimeroLosSaca()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            AbrirPeriodo(p, "202611")
            CargarAportesDelPeriodo(p)
            ' After CargarAportesDelPeriodo the deposit is 125,00 and no interest is charged on
            ' the first due date.
            Assert.Equal("0,00 125,00", Deposito(p))
            ' 20 days after the first due date, at 3 % a month: 2 % of aporte + cuota + otros.
            p.Hacer(Sub()
                        Programa.Clic(p.Principal.RadioButtonSegundoVencimiento)
                        ' 30/12/2026 is 20 days after 10/12/2026. At 3 % a month that is 3 × 20 /
                        ' 30 = 2 %.
                        p.Principal.DateTimePickerSegundoVencimiento.Value = New Date(2026, 12, 30)
                    End Sub)
            ' 0.7 is 2 % of 35 and 1.2 is 2 % of 60, the aporte + cuota + otros of those two rows.
            ' Precision 6 absorbs floating-point noise.
            Assert.Equal(0.7, CDbl(p.Dato("SELECT Intereses AS Valor FROM Declaras WHERE Empleado = 1")), 6)
            Assert.Equal(1.2, CDbl(p.Dato("SELECT Intereses AS Valor FROM Declaras WHERE Empleado = 2")), 6)
            ' The total interest of 2,50 is 2 % of the 125,00 deposit, and it is added to make
            ' 127,50.
            Assert.Equal("2,50 127,50", Deposito(p))
            ' Choosing the first due date again clears the interest from every row and restores
            ' the deposit.
            p.Hacer(Sub() Programa.Clic(p.Principal.RadioButtonPrimerVencimiento))
            Assert.Equal(0.0, CDbl(p.Dato("SELECT Sum(Intereses) AS Valor FROM Declaras")))
            Assert.Equal("0,00 125,00", Deposito(p))
        End Using
    End Sub

    <Fact>
    Public Sub GenerarEnviaImprimeElCuponYNumeraLosEnvios()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, Sub(a)
                                                             CargarEmpresaConEmpleados(a)
                                                             ' The address holds '#' and '&', characters with a
                                                             ' meaning in a query string. The assertion on
                                                             ' declaraciones.txt shows they arrive unchanged.
                                                             a.Ejecutar("UPDATE Empleados SET Domicilio = 'MITRE 50 #3 & FONDO' WHERE IdEmpleado = 1")
                                                         End Sub)
            AbrirPeriodo(p, "202611")
            CargarAportesDelPeriodo(p)
            ' The coupon is named after the CUIT digits, the period and the type O, and is written
            ' to PathDescargar. It is deleted first so that the text read below comes from this
            ' run.
            Dim Cupon As String = Path.Combine(SyraRel.Utilidades.PathDescargar, "Cupon 30712345671 202611 O.pdf")
            File.Delete(Cupon)
            p.Hacer(Sub() Programa.Clic(p.Principal.ButtonGeneraDeclara))
            Assert.Equal("La transmisión se realizo. Se procede a imprimir el cupón de pago", p.UltimoMensaje)
            ' The first sending of a company, period and type gets Orden 1.
            Assert.Equal(1L, CLng(p.Dato("SELECT Orden AS Valor FROM Envios WHERE Empresa = 1 AND Periodo = 202611 AND Tipo = 'O'")))
            ' With the first due date chosen, the sending row holds 1 January 2001 as
            ' SegundoVencimiento.
            Assert.Equal(New Date(2001, 1, 1), p.Dato("SELECT SegundoVencimiento AS Valor FROM Envios"))
            Assert.Contains("|ALVAREZ ANA|M|MITRE 50 #3 & FONDO|LOCALIDAD|", File.ReadAllText(Path.Combine(CarpetaRecaudacion, "declaraciones.txt")))

            Dim Texto As String = TextoPdf(Cupon)
            Assert.Contains("30-71234567-1", Texto)
            Assert.Contains("EMPRESA 1", Texto)
            Assert.Contains("2026/11", Texto)
            Assert.Contains("10/12/2026", Texto)
            Assert.Contains("Depósito: 125,00", Texto)
            Assert.Contains("Empleados: 3", Texto)
            ' Afiliados is 2 of the 3 employees, so one employee is not affiliated.
            Assert.Contains("Afiliados: 2", Texto)
            ' CUIT, period, deposit in cents and due date, then the check digit of all of them.
            Dim Codigo As String = "30712345671" & "202611" & "0000012500" & "20261210"
            Assert.Contains(Codigo & SyraRel.Utilidades.DigitoVerificador(Codigo), Texto)

            ' The same period sent again is the second sending.
            p.Hacer(Sub() Programa.Clic(p.Principal.ButtonGeneraDeclara))
            ' Sending the same period again raises Orden to 2 on the existing row instead of
            ' adding a second row.
            Assert.Equal(2L, CLng(p.Dato("SELECT Orden AS Valor FROM Envios")))
            Assert.Equal(1L, CLng(p.Dato("SELECT Count(*) AS Valor FROM Envios")))
            ' The coupon is removed again so that later runs start without it.
            File.Delete(Cupon)
        End Using
    End Sub

    <Fact>
    Public Sub DeclaracionesInconsistentesDanElCodigoDelServidor()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, Sub(a)
                                                             CargarEmpresaConEmpleados(a)
                                                             ' A TASINT rate of -3 is what makes the interest
                                                             ' negative in the last step of this test.
                                                             a.Ejecutar("UPDATE Dominios SET DatoNumerico = -3 WHERE IdDominio = 'TASINT'")
                                                         End Sub)
            AbrirPeriodo(p, "202611")
            CargarAportesDelPeriodo(p)
            p.Hacer(Sub()
                        ' The label no longer matches the three rows, and the server rejects the
                        ' declaration with c005.
                        p.Principal.LabelEmpleadosDeclara.Text = "4"
                        Programa.Clic(p.Principal.ButtonGeneraDeclara)
                    End Sub)
            Assert.EndsWith("Codigo error c005", p.UltimoMensaje)
            p.Hacer(Sub()
                        p.Principal.LabelEmpleadosDeclara.Text = "3"
                        ' The count is put right, but the aporte total is altered so it no longer
                        ' matches the rows; this gives d002.
                        p.Principal.LabelTotalAporte.Text = "89,00"
                        Programa.Clic(p.Principal.ButtonGeneraDeclara)
                    End Sub)
            Assert.EndsWith("Codigo error d002", p.UltimoMensaje)
            ' A negative rate gives negative interest on the second due date.
            p.Hacer(Sub()
                        Programa.Clic(p.Principal.RadioButtonSegundoVencimiento)
                        p.Principal.DateTimePickerSegundoVencimiento.Value = New Date(2026, 12, 30)
                        Programa.Clic(p.Principal.ButtonGeneraDeclara)
                    End Sub)
            Assert.EndsWith("Codigo error c017", p.UltimoMensaje)
            ' None of the three rejected sendings left an Envios row with an order number.
            Assert.Equal(0L, CLng(p.Dato("SELECT Count(*) AS Valor FROM Envios WHERE Orden > 0")))
        End Using
    End Sub

    <Fact>
    Public Sub DeclaracionLargaVaEnPartes()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, Sub(a)
                                                             CargarEstudio(a)
                                                             CargarEmpresa(a, 1, CuitEmpresa)
                                                             ' Four employees with long names and addresses: more than one piece, cut where
                                                             ' the text escaped for the query string would have a space.
                                                             For i As Integer = 1 To 4
                                                                 ' Each CUIL differs only in the digit i, and each
                                                                 ' name carries the same long ending. That ending is
                                                                 ' how the assertion below finds the records.
                                                                 CargarEmpleado(a, i, "20-1000000" & i & "-1", "EMPLEADO NUMERO " & i & " CON UN NOMBRE BASTANTE LARGO")
                                                                 ' The address is "AVENIDA LARGA " ten times (140
                                                                 ' characters) and the locality is "LOCALIDAD LEJANA
                                                                 ' " twelve times (204 characters). Both end with a
                                                                 ' space.
                                                                 a.Ejecutar("UPDATE Empleados SET Domicilio = '" & String.Concat(Enumerable.Repeat("AVENIDA LARGA ", 10)) & "', Localidad = '" & String.Concat(Enumerable.Repeat("LOCALIDAD LEJANA ", 12)) & "' WHERE IdEmpleado = " & i)
                                                             Next
                                                         End Sub)
            AbrirPeriodo(p, "202611")
            For i As Integer = 0 To 3
                ' Rows 0 to 3 each get remuneración 1000, aporte 20, cuota 10 and otros 0; 20 is
                ' not under the 2 % control value.
                CargarAportes(p, i, "1000", "20", "10", "0")
            Next
            p.Hacer(Sub() Programa.Clic(p.Principal.ButtonGeneraDeclara))
            Assert.Equal("La transmisión se realizo. Se procede a imprimir el cupón de pago", p.UltimoMensaje)
            Dim Recibido As String = File.ReadAllText(Path.Combine(CarpetaRecaudacion, "declaraciones.txt"))
            ' The received text begins with the large-declaration path, followed by CUIT, period,
            ' type O and order 1, separated by bars.
            Assert.StartsWith("/declaralarge20|30-71234567-1|202611|O|1|", Recibido)
            ' Trim removes the trailing space of each repeated text. Four '{'-separated pieces
            ' each hold one whole record, so no record was split across pieces.
            Assert.Equal(4, Recibido.Split("{"c).Count(Function(r) r.Contains("CON UN NOMBRE BASTANTE LARGO|M|" & String.Concat(Enumerable.Repeat("AVENIDA LARGA ", 10)).Trim() & "|" & String.Concat(Enumerable.Repeat("LOCALIDAD LEJANA ", 12)).Trim() & "|")))
            
        End Using
    End Sub
End Class

''' <summary>
''' Covers the data entry of one period: the automatic percentages that fill aporte and cuota and
''' are kept across restarts, and copying the amounts of another period.
''' </summary>
Public Class CargaTests
    Inherits ConRecaudacion

    <Fact>
    Public Sub CalculaPorcentajeLlenaAporteYCuotaYSeConserva()
        Dim Carpeta As String
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            ' The folder is kept so that the second Programa below can start on the same database.
            p.Borrar = False
            Carpeta = p.Carpeta
            AbrirPeriodo(p, "202611")
            Dim f = p.Principal
            p.Hacer(Sub()
                        ' CheckBoxCalculaPorcentaje is turned on. Grabar on TabPage2 stores it
                        ' before a row is edited.
                        Programa.Clic(f.CheckBoxCalculaPorcentaje)
                        f.TabControlGenerar.SelectedTab = f.TabPage2
                        Programa.Clic(f.ButtonGrabar)
                        Programa.ClicFila(f.DataGridViewDeclaras, 0)
                        f.TextBoxRemuneracion.Text = "1500"
                        ' Leaving the field triggers the calculation: 1500 gives aporte 30,00 (2
                        ' %) and cuota 15,00 (1 %).
                        Programa.Evento(f.TextBoxRemuneracion, "LostFocus", EventArgs.Empty)
                        Assert.Equal("30,00|15,00", f.TextBoxAporte.Text & "|" & f.TextBoxCuota.Text)
                        ' Not affiliated: no union fee.
                        Programa.ClicFila(f.DataGridViewDeclaras, 2)
                        f.TextBoxRemuneracion.Text = "1000"
                        Programa.Evento(f.TextBoxRemuneracion, "LostFocus", EventArgs.Empty)
                        ' Row 2 is not affiliated, so 1000 fills only the aporte of 20,00 and
                        ' leaves cuota empty.
                        Assert.Equal("20,00|", f.TextBoxAporte.Text & "|" & f.TextBoxCuota.Text)
                        ' An aporte under the control value is warned of when the field is left.
                        f.TextBoxAporte.Text = "5"
                        Programa.Evento(f.TextBoxAporte, "LostFocus", EventArgs.Empty)
                    End Sub)
            Assert.Equal("El aporte no puede ser menor a 20,00", p.UltimoMensaje)
            ' The setting is stored as "S" under PORAUT, which is what lets the restarted program
            ' below find it.
            Assert.Equal("S", p.Dato("SELECT DatoTexto AS Valor FROM Dominios WHERE IdDominio = 'PORAUT'"))
        End Using
        ' This Programa reopens the kept Carpeta, and Borrar is set back to True.
        Using p As New Programa("http://127.0.0.1|" & Puerto, Carpeta)
            p.Borrar = True
            p.Hacer(Sub()
                        p.Principal.ButtonGenerar.PerformClick()
                        Assert.True(p.Principal.CheckBoxCalculaPorcentaje.Checked)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CopiaLosImportesDeOtroPeriodo()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            AbrirPeriodo(p, "202611")
            CargarAportesDelPeriodo(p)
            p.Hacer(Sub() p.Principal.ButtonCancelarGenera.PerformClick())
            AbrirPeriodo(p, "202612")
            Dim f = p.Principal
            p.Hacer(Sub()
                        f.TabControlGenerar.SelectedTab = f.TabPage2
                        Programa.Clic(f.ButtonCopiar)
                        ' "2026" is not a full year-and-month period, so the copy is refused with
                        ' a message.
                        f.MaskedTextBoxPeriodoCopia.Text = "2026"
                        Programa.Clic(f.ButtonConfirmaCopia)
                    End Sub)
            Assert.Equal("Ingrese el período a copiar", p.UltimoMensaje)
            p.Hacer(Sub()
                        f.MaskedTextBoxPeriodoCopia.Text = "202611"
                        Programa.Clic(f.ButtonConfirmaCopia)
                        Assert.False(f.PanelCopiaPeriodo.Visible)
                        ' The totals match those loaded for 202611 earlier in the test: aporte
                        ' 90,00 and deposit 125,00.
                        Assert.Equal("90,00", f.LabelTotalAporte.Text)
                        Assert.Equal("125,00", f.LabeTotalDeposito.Text)
                    End Sub)
            ' Copied rows are stored under the new period; employee 2 keeps a remuneración of
            ' 2000.
            Assert.Equal(2000.0, CDbl(p.Dato("SELECT Remuneracion AS Valor FROM Declaras WHERE Periodo = 202612 AND Empleado = 2")))
        End Using
    End Sub
End Class

Public Class MensajesTests

    <Fact>
    Public Sub MensajeNuevoSeMuestraYNoMostrarloMasSeGuarda()
        ' This class has no ConRecaudacion, so each test creates its own server with Recaudacion
        ' and stops it at the end.
        Dim Puerto As Integer
        Dim Servidor = Recaudacion(Puerto)
        Dim Leido As String = Nothing
        Dim Carpeta As String
        ' "No mostrar nuevamente" checked on a new message is kept.
        Using p As New Programa("http://127.0.0.1|" & Puerto, dialogo:=Sub(f)
                                                                          Dim m = CType(f, SyraRel.FormMensajes)
                                                                          Leido = m.TextBoxFechaMensaje.Text & "|" & m.TextBoxMensaje.Text
                                                                          m.CheckBoxNoMostrar.Checked = True
                                                                          m.ButtonGeneraCierra.PerformClick()
                                                                      End Sub)
            p.Borrar = False
            Carpeta = p.Carpeta
            ' The message is handled after start-up, so the test polls until ULTREM holds message
            ' number 1.
            Programa.Esperar(Function() p.Dato("SELECT DatoNumerico AS Valor FROM Dominios WHERE IdDominio = 'ULTREM'") = 1)
            ' "N" is the value stored when "No mostrar nuevamente" is checked.
            Assert.Equal("N", p.Dato("SELECT DatoTexto AS Valor FROM Dominios WHERE IdDominio = 'ULTREM'"))
            ' The expected text holds a CR LF pair followed by a lone LF between its two lines.
            Assert.Equal("01/12/2026|Bienvenido. Período a declarar: noviembre 2026" & vbCrLf & vbLf & "Recuerde verificar los datos del estudio.", Leido)
            Assert.Equal("Servidor de recaudación en línea / Ult Ver : 01/12/2026", p.Hacer(Function() p.Principal.ToolStripStatusLabel1.Text))
            ' Setting ULTREM back to "S" by hand makes the second start show the message again.
            p.Ejecutar("UPDATE Dominios SET DatoTexto = 'S' WHERE IdDominio = 'ULTREM'")
        End Using
        ' A message read that still shows: the box checked and unchecked again leaves it showing.
        Dim Cerrado As Boolean
        Using p As New Programa("http://127.0.0.1|" & Puerto, Carpeta, Sub(f)
                                                                           Dim m = CType(f, SyraRel.FormMensajes)
                                                                           m.CheckBoxNoMostrar.Checked = True
                                                                           m.CheckBoxNoMostrar.Checked = False
                                                                           m.ButtonGeneraCierra.PerformClick()
                                                                           ' Cerrado is set only once the callback has closed
                                                                           ' the dialog, and Esperar below waits on it before
                                                                           ' ULTREM is read.
                                                                           Cerrado = True
                                                                       End Sub)
            p.Borrar = True
            Programa.Esperar(Function() Cerrado)
            Assert.Equal("S", p.Dato("SELECT DatoTexto AS Valor FROM Dominios WHERE IdDominio = 'ULTREM'"))
        End Using
        Servidor.Detener()
    End Sub

    <Fact>
    Public Sub VersionMinimaMayorBloqueaLosPaneles()
        Dim Puerto As Integer
        ' This version is 1.0.0.0: a minimum of 0.9.10.0 is older and blocks nothing, 1.0.0.10 is newer.
        For Each Minima As String In {"0.9.10.0", "1.0.0.10"}
            Dim Servidor = Recaudacion(Puerto, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ServidorRecaudacion.xml")).Replace("version=""1.0.0.0""", "version=""" & Minima & """"))
            ' Every dialog is closed as soon as it opens.
            Using p As New Programa("http://127.0.0.1|" & Puerto, dialogo:=Sub(f) f.Close())
                If Minima = "0.9.10.0" Then
                    Assert.Equal("Servidor de recaudación en línea / Ult Ver : 01/12/2026", p.Hacer(Function() p.Principal.ToolStripStatusLabel1.Text))
                    ' With an older minimum the status shows the server online and no message is
                    ' raised.
                    Assert.Empty(p.Mensajes)
                Else
                    Programa.Esperar(Function() p.UltimoMensaje IsNot Nothing)
                    Assert.StartsWith("Debe actualizar la versión, no tiene la mínima requerida 1.0.0.10", p.UltimoMensaje)
                    p.Hacer(Sub()
                                ' With a newer minimum both panel containers are disabled as well
                                ' as the message being shown.
                                Assert.False(p.Principal.UltraExplorerBarContainerControl1.Enabled)
                                Assert.False(p.Principal.UltraExplorerBarContainerControl2.Enabled)
                            End Sub)
                End If
            End Using
            ' The server is stopped in each pass, so the next minimum gets a fresh one.
            Servidor.Detener()
        Next
    End Sub

End Class
