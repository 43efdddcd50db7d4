' Handles the screen that builds a company's declaration of employee contributions for a period.
' The flow runs in order: picking a company sets IdEmpresa and enables the period box; a full
' period fetches the due dates and control values from the web server through BuscarVencimientos,
' which then loads the Declaras grid. Every later step writes into the Declaras rows chosen by
' IdEmpresa, the period digits and the Original or Rectificativa type. These steps are grid edits,
' copies from another period, and imports from text files or an Excel sheet. The handlers share
' form fields: the connection, cmd, myTrans, the msg, style and title message triple, and guard
' flags such as IniciaGroupGenerar and CargandoVencimientos that stop event handlers from running
' while controls are being reset or loaded.
Option Strict Off
Imports System.Data.SqlServerCe
Imports Infragistics.Win.UltraWinExplorerBar
Imports System
Imports System.Security.Permissions
Imports System.Web.Services.Protocols.SoapHttpClientProtocol
Imports System.Net.Sockets

Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper-cases the key before testing it, so names are stored in capitals. Letters pass,
    ''' accented ones included, since Char.IsLetter accepts them, and so do control keys, spaces and
    ''' '%'. Digits and other punctuation are swallowed.
    ''' </summary>
    Private Sub TextBoxNombreApellido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxNombreApellido.KeyPress
        e.KeyChar = UCase(e.KeyChar)
        If Char.IsLetter(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            ' Enter is turned into a Tab so focus moves to the next field, and the key itself is
            ' still let through.
            If e.KeyChar = ChrW(Keys.Enter) Then
                SendKeys.Send("{TAB}")
            End If
            e.Handled = False
        ElseIf Char.IsSeparator(e.KeyChar) Then
            e.Handled = False
        ElseIf e.KeyChar = "%"c Then
            e.Handled = False
        ElseIf e.KeyChar = "á"c Then
            e.Handled = False
        ElseIf e.KeyChar = "é"c Then
            e.Handled = False
        ElseIf e.KeyChar = "í"c Then
            e.Handled = False
        ElseIf e.KeyChar = "ó"c Then
            e.Handled = False
        ElseIf e.KeyChar = "ú"c Then
            e.Handled = False
        Else
            ' Anything not matched above, such as a digit or a comma, is dropped.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' One handler colours three fields; sender is used late-bound, which Option Strict Off allows.
    ''' </summary>
    Private Sub TextBoxNombreApellido_TextChanged(sender As Object, e As System.EventArgs) Handles TextBoxNombreApellido.TextChanged, TextBoxDomicilioEmpleado.TextChanged, TextBoxLocalidadEmpleado.TextChanged
        ' A blank field is refused by ValidarDatosEmpleado, so it shows red.
        If Trim(sender.Text) = "" Then
            sender.BackColor = Color.PaleVioletRed
        Else
            sender.BackColor = Color.PaleGreen
        End If
    End Sub

    ''' <summary>
    ''' Enter on the affiliated box moves on to the active box instead of toggling anything else.
    ''' </summary>
    Private Sub CheckBoxAfiliado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxAfiliado.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            CheckBoxActivo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to whichever save button is visible; if both were visible, the modify button
    ''' would end with focus because its Focus call runs last.
    ''' </summary>
    Private Sub CheckBoxActivo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxActivo.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If ButtonGrabarEmpleado.Visible Then
                ButtonGrabarEmpleado.Focus()
            End If
            If ButtonModificarEmpleado.Visible Then
                ButtonModificarEmpleado.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' IniciaGroupGenerar is held True while PreparaGroupBoxGenerar resets the controls, so the
    ''' company combo and Original radio handlers fired by that reset exit at once; it is cleared
    ''' afterwards.
    ''' </summary>
    Private Sub ButtonGeneraCierra_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGeneraCierra.Click
        IniciaGroupGenerar = True
        PreparaGroupBoxGenerar()
        IniciaGroupGenerar = False
        ActivaBarra()
    End Sub

    ''' <summary>
    ''' Runs on a real pick only, not during a reset. It loads the company, checks its CUIT if it
    ''' was never verified, shows its data and enables the period. It then puts the company's
    ''' employee CUILs into dashed form.
    ''' </summary>
    Private Sub ComboBoxEmpresasGenera_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxEmpresasGenera.SelectedValueChanged
        If IniciaGroupGenerar = False Then
            ' SelectedValue & "" turns a missing value into an empty string, so the parameter is
            ' never null; only companies with Activa = 'S' match.
            cmd = New SqlCeCommand("SELECT * FROM Empresas WHERE Activa = 'S' AND IdEmpresa = @IdEmpresa", conn)
            cmd.Parameters.AddWithValue("@IdEmpresa", ComboBoxEmpresasGenera.SelectedValue & "")
            Dim drGeneraEmpresa As SqlCeDataReader = cmd.ExecuteReader()
            If drGeneraEmpresa.Read() Then
                ' The combo is hidden once a company is chosen; PreparaGroupBoxGenerar brings the
                ' group back to its start state.
                ComboBoxEmpresasGenera.Visible = False
                IdEmpresa = drGeneraEmpresa.Item("IdEmpresa")
                LabelCUITGenera.Text = drGeneraEmpresa.Item("CUIT")
                ' A company not yet verified is checked with mode "V", which on success sets
                ' Verificada to 'S', so this check is skipped on later picks. On failure the group
                ' is reset under the same guard flag and nothing more runs.
                If drGeneraEmpresa.Item("Verificada") = "N" Then
                    If VerificarCUIT(LabelCUITGenera.Text, "V") = False Then
                        MsgBox("Verifique el CUIT, no es correcto")
                        drGeneraEmpresa.Close()
                        IniciaGroupGenerar = True
                        PreparaGroupBoxGenerar()
                        IniciaGroupGenerar = False
                        Exit Sub
                    End If
                End If
                LabelCUITGenera.Visible = True
                LabelDescripcionGenera.Text = drGeneraEmpresa.Item("Descripcion")
                ' Domicilio and Localidad are kept in form fields rather than shown here.
                TextDomicilio = drGeneraEmpresa.Item("Domicilio")
                TextLocalidad = drGeneraEmpresa.Item("Localidad")
                LabelDescripcionGenera.Visible = True
                MaskedTextBoxPeriodo.Enabled = True
                MaskedTextBoxPeriodo.Focus()
            End If
            drGeneraEmpresa.Close()
            ' This part runs even when no active company matched, in which case IdEmpresa keeps
            ' the value it held before.
            cmd = New SqlCeCommand("SELECT CUIL, IdEmpleado FROM Empleados WHERE Empresa = @Empresa ORDER BY NombreApellido", conn)
            cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
            Dim drEmpleado As SqlCeDataReader
            ' The transaction is begun before the reader opens; every update joins it and all are
            ' committed together after the reader is closed.
            myTrans = conn.BeginTransaction()
            drEmpleado = cmd.ExecuteReader()
            While drEmpleado.Read
                ' InStr gives 0 when there is no dash. Such a CUIL is cut 2-8-1, so "20123456789"
                ' becomes "20-12345678-9", the form the other queries compare against.
                If InStr(drEmpleado.Item("CUIL"), "-") = 0 Then
                    cmd = New SqlCeCommand("UPDATE Empleados SET CUIL = @CUIL WHERE IdEmpleado = @IdEmpleado", conn)
                    cmd.Parameters.AddWithValue("@CUIL", Mid(drEmpleado.Item("CUIL"), 1, 2) & "-" & Mid(drEmpleado.Item("CUIL"), 3, 8) & "-" & Mid(drEmpleado.Item("CUIL"), 11, 1))
                    cmd.Parameters.AddWithValue("@IdEmpleado", drEmpleado.Item("IdEmpleado"))
                    cmd.Transaction = myTrans
                    cmd.ExecuteNonQuery()
                End If
            End While
            drEmpleado.Close()
            ' CommitMode.Immediate makes the commit write through to the database file before
            ' returning.
            myTrans.Commit(CommitMode.Immediate)
        End If
    End Sub

    ''' <summary>
    ''' Same guarded reset as the close button, but without ActivaBarra.
    ''' </summary>
    Private Sub ButtonCancelarGenera_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancelarGenera.Click
        IniciaGroupGenerar = True
        PreparaGroupBoxGenerar()
        IniciaGroupGenerar = False
    End Sub

    ''' <summary>
    ''' A 0 from SoloNumerosCUI marks a key to reject. Enter with the mask full fetches the due
    ''' dates and moves to the Original radio; with the mask incomplete, focus stays in the period
    ''' box.
    ''' </summary>
    Private Sub MaskedTextBoxPeriodo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedTextBoxPeriodo.KeyPress
        Dim asccui As Int16 = Asc(e.KeyChar)
        asccui = SoloNumerosCUI(asccui)
        If asccui = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            If MaskedTextBoxPeriodo.MaskFull = True Then
                BuscarVencimientos()
                RadioButtonOriginal.Focus()
            Else
                MaskedTextBoxPeriodo.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mono's MaskedTextBox raises no KeyPress while it has a mask, so there Enter is handed from
    ''' KeyDown to the KeyPress handlers (.NET raises both, and needs nothing from here).
    ''' </summary>
    Private Sub MaskedTextBoxPeriodo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MaskedTextBoxPeriodo.KeyDown, MaskedTextBoxCuitAlta.KeyDown, MaskedTextBoxCUILAlta.KeyDown
        If e.KeyCode <> Keys.Enter Or Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' A fresh KeyPress argument carrying Enter is built, and sender identity picks which of
        ' the three KeyPress handlers receives it.
        Dim Enter As New System.Windows.Forms.KeyPressEventArgs(ChrW(Keys.Enter))
        If sender Is MaskedTextBoxPeriodo Then MaskedTextBoxPeriodo_KeyPress(sender, Enter)
        If sender Is MaskedTextBoxCuitAlta Then MaskedTextBoxCuitAlta_KeyPress(sender, Enter)
        If sender Is MaskedTextBoxCUILAlta Then MaskedTextBoxCUILAlta_KeyPress(sender, Enter)
    End Sub

    ''' <summary>
    ''' Leaving the box fetches due dates unless a fetch is already running, the period is
    ''' incomplete, or a fetch has already succeeded. LabVencimiento is set True only at the end of
    ''' a successful BuscarVencimientos, so leaving the box after Enter has fetched does not fetch a
    ''' second time.
    ''' </summary>
    Private Sub MaskedTextBoxPeriodo_LostFocus(sender As Object, e As System.EventArgs) Handles MaskedTextBoxPeriodo.LostFocus
        If CargandoVencimientos = True Then Exit Sub
        If MaskedTextBoxPeriodo.MaskFull = False Then Exit Sub
        If LabVencimiento = True Then Exit Sub
        BuscarVencimientos()
    End Sub
    ''' <summary>
    ''' Asks the server for the period's due dates, given the period and company CUIT. It expects a
    ''' reply of the form "ven|...|...", with fields 1 to 5 holding the due date for pairs of final
    ''' CUIT digits, field 6 the electronic payment date and field 7 the base amount for the control
    ''' values.
    ''' </summary>
    Private Sub BuscarVencimientos()
        ' CargandoVencimientos keeps the LostFocus handler from starting another fetch while
        ' DoEvents pumps messages, and the disabled tab keeps the grid out of reach until the
        ' answer is in.
        CargandoVencimientos = True
        LabVencimiento = False
        LabelFechaVencimiento.Text = ""
        LabelFechaPagoElectronico.Text = ""
        TabControlGenerar.Enabled = False
        ' Lets the cleared labels repaint before the request blocks the interface.
        Application.DoEvents()
        Dim Respuesta As String
        ' With ExcludePromptAndLiterals, Text returns only the digits of the period. The setting
        ' stays on the control, so every later read of MaskedTextBoxPeriodo.Text in this form also
        ' gets digits only.
        MaskedTextBoxPeriodo.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        Respuesta = WRequest(Xml_webserver & ":" & Xml_port & "/vencimiento?periodo=" & MaskedTextBoxPeriodo.Text & "&empresa=" & LabelCUITGenera.Text & "", "GET", "")
        ' Any reply that does not start with "ven" and is not "no existe" is reported as a failure
        ' to reach the server.
        If Mid(Respuesta, 1, 3) = "ven" Then
            Dim parts As Object = Split(Respuesta, "|")
            ' The last character of the CUIT picks the date; the string is compared with the
            ' numeric Cases under Option Strict Off. For example, a CUIT ending in 7 takes
            ' parts(4), and one ending in 0 or 1 takes parts(1).
            Dim ultimoDigitoCuit As String = Strings.Right(LabelCUITGenera.Text, 1)
            Select Case ultimoDigitoCuit
                Case 0
                    LabelFechaVencimiento.Text = parts(1)
                Case 1
                    LabelFechaVencimiento.Text = parts(1)
                Case 2
                    LabelFechaVencimiento.Text = parts(2)
                Case 3
                    LabelFechaVencimiento.Text = parts(2)
                Case 4
                    LabelFechaVencimiento.Text = parts(3)
                Case 5
                    LabelFechaVencimiento.Text = parts(3)
                Case 6
                    LabelFechaVencimiento.Text = parts(4)
                Case 7
                    LabelFechaVencimiento.Text = parts(4)
                Case 8
                    LabelFechaVencimiento.Text = parts(5)
                Case 9
                    LabelFechaVencimiento.Text = parts(5)
            End Select
            ' The first due date is kept as a Date before the label is reformatted below.
            VencimientoOriginal = DateValue(LabelFechaVencimiento.Text)
            LabelFechaPagoElectronico.Text = parts(6)
            LabelFechaPagoElectronico.Text = Format(DateValue(LabelFechaPagoElectronico.Text), "dd/MM/yyyy")
            ' The control values are 2 % and 1 % of field 7 divided by 100. A field of 5000000
            ' gives 50000, so the minimum aporte is 1000.00 and the minimum union fee is 500.00.
            AporteCtrl = FormatNumber(CDbl(parts(7)) / 100 * 0.02, 2)
            CuotaCtrl = FormatNumber(CDbl(parts(7)) / 100 * 0.01, 2)
            LabelFechaVencimiento.Text = Format(DateValue(LabelFechaVencimiento.Text), "dd/MM/yyyy")
            ' MinDate keeps any second due date on or after the first.
            DateTimePickerSegundoVencimiento.MinDate = DateValue(LabelFechaVencimiento.Text)
            TabControlGenerar.Enabled = True
            ' The grid is loaded with the tab re-enabled. The radio is then set to the first due
            ' date, but setting Checked in code raises no Click, so its Click handler does not run
            ' here.
            CargarGrillaDeclara()
            CargandoVencimientos = False
            RadioButtonPrimerVencimiento.Checked = True
            DateTimePickerSegundoVencimiento.Enabled = False
        ElseIf Respuesta = "no existe" Then
            msg = "No existen fechas para el periodo indicado"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de validación"
            MsgBox(msg, style, title)
            CargandoVencimientos = False
            Exit Sub
        Else
            msg = "No se pudo conectar con el servidor"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de validación"
            MsgBox(msg, style, title)
            CargandoVencimientos = False
            Exit Sub
        End If
        ' Reached only after a successful reply. The second-date picker starts on the first due
        ' date, and that date is kept in AnteriorFechaSegundoVenc.
        LabVencimiento = True
        DateTimePickerSegundoVencimiento.Value = DateValue(LabelFechaVencimiento.Text)
        AnteriorFechaSegundoVenc = DateTimePickerSegundoVencimiento.Value.Date
    End Sub

    ''' <summary>
    ''' Replaces the selected company's whole employee list with the lines of a text file, inside
    ''' one transaction.
    ''' </summary>
    Private Sub ButtonImportarEmpleados_Click(sender As System.Object, e As System.EventArgs) Handles ButtonImportarEmpleados.Click
        Dim pathfiles As String = ""
        OpenFileDialogEmpleados.Filter = "*.txt;*.csv|*.txt;*.csv"
        OpenFileDialogEmpleados.FileName = "*.*"
        If OpenFileDialogEmpleados.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If OpenFileDialogEmpleados.FileName = "" Then
            Exit Sub
        End If
        Try
            ' The file takes file number 1, as in ImportarAportes; Finally closes it whichever way
            ' the Try ends.
            FileOpen(1, OpenFileDialogEmpleados.FileName, OpenMode.Input)
            ' New ids continue from the highest IdEmpleado across every company, since the query
            ' has no WHERE. An empty table gives NULL, and the count starts at 1.
            cmd = New SqlCeCommand("SELECT Max(IdEmpleado) +1 as MaxId FROM Empleados", conn)
            Dim drmax As SqlCeDataReader = cmd.ExecuteReader()
            drmax.Read()
            Dim idempleado As Integer = IIf(IsDBNull(drmax.Item("MaxId")) = True, 1, drmax.Item("MaxId"))
            drmax.Close()

            myTrans = conn.BeginTransaction()
            ' The delete runs in the same transaction as the inserts, so the old list is removed
            ' only if the whole file goes in.
            cmd = New SqlCeCommand("DELETE FROM Empleados WHERE Empresa = @Empresa", conn)
            cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()

            Do While Not (EOF(1))
                pathfiles = LineInput(1)
                ' Each line is expected as CUIL;Name;Entry
                ' date;Affiliated;Address;Town;Category;Sex. A line with fewer than eight fields
                ' fails at its first missing index, and the company keeps its list.
                Dim parts As Object = Split(pathfiles, ";")

                ' A blank line splits into a single empty field and is passed over without
                ' touching the missing indexes.
                If parts(0) <> "" Then
                    cmd = New SqlCeCommand("INSERT INTO Empleados ( IdEmpleado, Empresa, CUIL, NombreApellido, FechaIngreso, Afiliado, Activo, Domicilio, Localidad, Categoria, Sexo ) VALUES ( @IdEmpleado, @Empresa, @CUIL, @NombreApellido, @FechaIngreso, @Afiliado, 'S', @Domicilio, @Localidad, @Categoria, @Sexo )", conn)
                    cmd.Parameters.AddWithValue("@IdEmpleado", idempleado)
                    cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
                    ' The first field is cut 2-8-1 into dashed form, as in the company handler, so
                    ' "20123456789" is stored as "20-12345678-9".
                    cmd.Parameters.AddWithValue("@CUIL", Mid(parts(0), 1, 2) & "-" & Mid(parts(0), 3, 8) & "-" & Mid(parts(0), 11, 1))
                    cmd.Parameters.AddWithValue("@NombreApellido", parts(1))
                    ' DateValue reads the entry date by the current culture, and it is stored as
                    ' yyyyMMdd text; the 5th of March ends in 0305.
                    cmd.Parameters.AddWithValue("@FechaIngreso", Format(DateValue(parts(2)), "yyyyMMdd"))
                    cmd.Parameters.AddWithValue("@Afiliado", parts(3))
                    cmd.Parameters.AddWithValue("@Domicilio", parts(4))
                    cmd.Parameters.AddWithValue("@Localidad", parts(5))
                    cmd.Parameters.AddWithValue("@Categoria", parts(6))
                    cmd.Parameters.AddWithValue("@Sexo", parts(7))
                    cmd.Transaction = myTrans
                    cmd.ExecuteNonQuery()
                    ' The id advances only when a row was inserted, so skipped lines use no
                    ' number.
                    idempleado = idempleado + 1
                End If
            Loop
            ' The grid is reloaded only after the commit has succeeded.
            myTrans.Commit(CommitMode.Immediate)
            CargarGrillaEmpleados()
        Catch ex As System.Exception
            ' A line that fails undoes the delete and the lines inserted before it.
            If Not myTrans Is Nothing Then myTrans.Dispose()
            MsgBox("Hay un error " & ex.Message)
        Finally
            FileClose(1)
        End Try
    End Sub

    Private Sub ButtonImportarAportes_Click(sender As System.Object, e As System.EventArgs) Handles ButtonImportarAportes.Click
        ' One employee a line: CUIL;Remuneracion;Aporte;Cuota;Otros
        ImportarAportes(";", 1)
    End Sub

    Private Sub ButtonHollistor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonHollistor.Click
        ' Holistor's export, one employee a line: CUIL, name, Remuneracion, Aporte, Cuota, Otros, split by tabs
        ImportarAportes(vbTab, 2)
    End Sub

    ''' <summary>
    ''' Reads a text file of contributions into the Declaras rows of the period on screen: the CUIL
    ''' is the first field and the four amounts start at field PrimerImporte. Lines whose CUIL is not
    ''' an employee of the company, or that lack fields, are skipped and listed at the end.
    ''' </summary>
    Private Sub ImportarAportes(ByVal Separador As String, ByVal PrimerImporte As Integer)
        Dim Linea As String
        Dim Omitidos As String = ""
        OpenFileDialogEmpleados.Filter = "*.txt;*.csv|*.txt;*.csv"
        OpenFileDialogEmpleados.FileName = "*.*"
        If OpenFileDialogEmpleados.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Try
            ' Each line's update runs on its own with no transaction. If an error stops the loop,
            ' the lines written before it stay written; the grid is still reloaded and the skipped
            ' lines still listed.
            FileOpen(1, OpenFileDialogEmpleados.FileName, OpenMode.Input)
            Do While Not (EOF(1))
                Linea = LineInput(1)
                Dim parts As Object = Split(Linea, Separador)
                ' Blank lines are ignored rather than listed as skipped.
                If Trim(Linea) <> "" Then
                    ' OrElse keeps a short line from being indexed past its end. With ';' and
                    ' PrimerImporte 1, a line needs at least five fields (UBound 4); with tabs and
                    ' PrimerImporte 2, it needs six. Otros comes from the file here, so it
                    ' overwrites the row's value.
                    If UBound(parts) < PrimerImporte + 3 OrElse Not GrabarAporteImportado(parts(0), parts(PrimerImporte), parts(PrimerImporte + 1), parts(PrimerImporte + 2), parts(PrimerImporte + 3)) Then
                        Omitidos = Omitidos & vbCrLf & Linea
                    End If
                End If
            Loop
        Catch ex As System.Exception
            MsgBox("Hay un error " & ex.Message)
        Finally
            FileClose(1)
        End Try
        ' Runs after Finally, whether or not the file was read to its end.
        CargarGrillaDeclara()
        If Omitidos <> "" Then
            MsgBox("No se importaron estas líneas, su CUIL no es de un empleado de la empresa o les faltan datos:" & Omitidos)
        End If
    End Sub

    ''' <summary>
    ''' Writes one employee's imported amounts into the Declaras row of the period on screen; the
    ''' CUIL may come with or without dashes, and Otros as Nothing keeps the row's. False when it is
    ''' not an employee of the company.
    ''' </summary>
    Private Function GrabarAporteImportado(ByVal CUIL As String, ByVal Remuneracion As String, ByVal Aporte As String, ByVal Cuota As String, ByVal Otros As String) As Boolean
        ' Dashes are stripped and then rebuilt below, so "20-12345678-9" and "20123456789" both
        ' end up as "20-12345678-9".
        CUIL = Replace(Trim(CUIL), "-", "")
        ' COALESCE leaves Otros as it was when the parameter is null. The subquery limits the
        ' match to this company's employee with that CUIL, and the result is also False when that
        ' employee has no row for this period and type.
        cmd = New SqlCeCommand("UPDATE Declaras SET Remuneracion = @Remuneracion, Aporte = @Aporte, Cuota = @Cuota, Otros = COALESCE(@Otros, Otros)" &
                               " WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = @Tipo" &
                               " AND Empleado IN ( SELECT IdEmpleado FROM Empleados WHERE Empresa = @Empresa AND CUIL = @CUIL )", conn)
        cmd.Parameters.AddWithValue("@Remuneracion", ArreglaCommaWin(Trim(Remuneracion)))
        cmd.Parameters.AddWithValue("@Aporte", ArreglaCommaWin(Trim(Aporte)))
        cmd.Parameters.AddWithValue("@Cuota", ArreglaCommaWin(Trim(Cuota)))
        ' IIf evaluates both branches, so the conversion runs on Nothing as well; only the chosen
        ' value is sent.
        cmd.Parameters.AddWithValue("@Otros", IIf(IsNothing(Otros), DBNull.Value, ArreglaCommaWin(Trim(Otros))))
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        ' The period goes in as digits only, matching the form BuscarVencimientos set on this box.
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        ' Tipo is "O" while Original is checked and "R" otherwise, the same rule the copy uses.
        cmd.Parameters.AddWithValue("@Tipo", IIf(RadioButtonOriginal.Checked, "O", "R"))
        cmd.Parameters.AddWithValue("@CUIL", Mid(CUIL, 1, 2) & "-" & Mid(CUIL, 3, 8) & "-" & Mid(CUIL, 11, 1))
        Return cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>
    ''' Opens a Bejerman workbook in Excel and lists its sheets; picking one lists its headings.
    ''' </summary>
    Private Sub ButtonBejerman_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBejerman.Click
        OpenFileDialogEmpleados.Filter = "Excel|*.xls;*.xlsx"
        OpenFileDialogEmpleados.FileName = "*.*"
        If OpenFileDialogEmpleados.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' Excel is driven late-bound through COM, which Option Strict Off permits. The
        ' application, workbook, sheet and range stay in form fields until CerrarBejerman releases
        ' them.
        objXLApp = CreateObject("Excel.Application")
        objXLWb = objXLApp.Workbooks.Open(OpenFileDialogEmpleados.FileName)
        ComboBoxSheet.Items.Clear()
        ' The sheet field doubles as the loop variable, so after the loop it holds the last sheet
        ' until one is picked in the combo.
        For Each objXLWs In objXLWb.Worksheets
            ComboBoxSheet.Items.Add(objXLWs.Name)
        Next
        PanelEsctruturaBejerman.Visible = True
    End Sub

    Private Sub ComboBoxSheet_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxSheet.SelectedIndexChanged
        ' Clearing the list of a workbook opened before leaves no sheet picked.
        If ComboBoxSheet.SelectedIndex < 0 Then Exit Sub
        ' The sheet is looked up by the name shown in the combo.
        SheetBejerman = ComboBoxSheet.Text
        objXLWs = objXLWb.Worksheets(SheetBejerman)
        objRange = objXLWs.UsedRange
        ' The used range gives the row and column counts, and row 1 is read as headings. A range
        ' of A1:D20 gives 20 rows and 4 columns, so each combo lists four headings.
        FilasBejerman = objRange.Rows.Count
        ColumnasBejerman = objRange.Columns.Count
        ' All four combos receive the same list in column order, so combo index i stands for sheet
        ' column i + 1, which ButtonProcesaBejerman_Click relies on.
        For Each Combo As ComboBox In {ComboBoxCUIL, ComboBoxRemuneracion, ComboBoxAporte, ComboBoxCuota}
            Combo.Items.Clear()
            For Columna As Integer = 1 To ColumnasBejerman
                ' & "" turns an empty heading cell into an empty string so it still takes its
                ' place in the list.
                Combo.Items.Add(objXLWs.Cells(1, Columna).Value & "")
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes each data row of the sheet, from the columns chosen for CUIL, Remuneración, Aporte
    ''' and Cuota, into the Declaras row of the employee with that CUIL; then closes the workbook.
    ''' </summary>
    Private Sub ButtonProcesaBejerman_Click(sender As System.Object, e As System.EventArgs) Handles ButtonProcesaBejerman.Click
        ' All four columns must be chosen before any row is read.
        If ComboBoxCUIL.SelectedIndex < 0 Or ComboBoxRemuneracion.SelectedIndex < 0 Or ComboBoxAporte.SelectedIndex < 0 Or ComboBoxCuota.SelectedIndex < 0 Then
            msg = "Elija la hoja y sus columnas de CUIL, Remuneración, Aporte y Cuota"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            Exit Sub
        End If
        Dim Omitidos As String = ""
        ' Row 1 holds the headings, so data starts at row 2. With the CUIL combo on index 0, Fila
        ' 2 reads cell A2.
        For Fila As Integer = 2 To FilasBejerman
            Dim CUIL As String = objXLWs.Cells(Fila, ComboBoxCUIL.SelectedIndex + 1).Value & ""
            If Trim(CUIL) <> "" Then
                ' Otros is passed as Nothing, so each employee keeps the Otros already in the
                ' grid; each row is its own update.
                If Not GrabarAporteImportado(CUIL, objXLWs.Cells(Fila, ComboBoxRemuneracion.SelectedIndex + 1).Value & "", objXLWs.Cells(Fila, ComboBoxAporte.SelectedIndex + 1).Value & "", objXLWs.Cells(Fila, ComboBoxCuota.SelectedIndex + 1).Value & "", Nothing) Then
                    Omitidos = Omitidos & vbCrLf & CUIL
                End If
            End If
        Next
        ' The workbook and Excel are closed before the grid is reloaded.
        CerrarBejerman()
        CargarGrillaDeclara()
        If Omitidos <> "" Then
            MsgBox("No se importaron estos CUIL, no son de empleados de la empresa:" & Omitidos)
        End If
    End Sub

    ''' <summary>
    ''' Closes the workbook and hides the panel without importing anything.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        CerrarBejerman()
    End Sub

    ''' <summary>
    ''' Needs the workbook opened by ButtonBejerman_Click. Close(False) discards changes, Quit ends
    ''' Excel, and the references are cleared so the COM objects can be released.
    ''' </summary>
    Private Sub CerrarBejerman()
        objXLWb.Close(False)
        objXLApp.Quit()
        objRange = Nothing
        objXLWs = Nothing
        objXLWb = Nothing
        objXLApp = Nothing
        PanelEsctruturaBejerman.Visible = False
    End Sub

    ''' <summary>
    ''' Any key clears CUITVerificado, so a CUIT edited after a pass must be confirmed with Enter
    ''' again. Enter verifies in mode "T", which writes nothing to the database, and fills the new
    ''' company's fields from PersonaAFIP.
    ''' </summary>
    Private Sub MaskedTextBoxCuitAlta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedTextBoxCuitAlta.KeyPress
        Dim asccui As Int16 = Asc(e.KeyChar)
        CUITVerificado = False
        asccui = SoloNumerosCUI(asccui)
        If asccui = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            If VerificarCUIT(Replace(MaskedTextBoxCuitAlta.Text, "-", ""), "T") = False Then
                CUITVerificado = False
                MsgBox("Verifique el CUIT, no es correcto")
            Else
                CUITVerificado = True
                ' A passing check guarantees PersonaAFIP is set, but its general data may still be
                ' missing, and that case gets the same warning.
                If Not IsNothing(PersonaAFIP.datosGenerales) Then
                    ' With no nombre, razonSocial is used; otherwise apellido and nombre are
                    ' joined with a space.
                    TextBoxDescripcion.Text = IIf(IsNothing(PersonaAFIP.datosGenerales.nombre), PersonaAFIP.datosGenerales.razonSocial, PersonaAFIP.datosGenerales.apellido & " " & PersonaAFIP.datosGenerales.nombre)
                    TextBoxDomicilio.Text = PersonaAFIP.datosGenerales.domicilioFiscal.direccion
                    TextBoxLocalidad.Text = PersonaAFIP.datosGenerales.domicilioFiscal.localidad
                    ' The warning appears when neither the monotributo data nor the régimen
                    ' general data came back; the description and address are filled either way.
                    If IsNothing(PersonaAFIP.datosMonotributo) And IsNothing(PersonaAFIP.datosRegimenGeneral) Then
                        MsgBox("El CUIT presenta irregularidades en Regimen General o Monotributo")
                    End If
                Else
                    MsgBox("El CUIT presenta irregularidades en Regimen General o Monotributo")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when the 11 digits (dashes removed) pass DigitoVerificador and AFIP's padron answers
    ''' for them; that answer is kept in PersonaAFIP and the result in CUITVerificado. With Modo "V"
    ''' a pass also marks the company loaded in IdEmpresa as verified.
    ''' </summary>
    Private Function VerificarCUIT(ByVal CUIT As String, ByVal Modo As String) As Boolean
        Dim CUITNumero As String = Replace(CUIT, "-", "")
        ' The result, the flag and PersonaAFIP are reset first, so every early exit leaves them
        ' False and Nothing.
        VerificarCUIT = False
        CUITVerificado = False
        PersonaAFIP = Nothing
        ' After the dashes go, exactly 11 numeric characters are required, so "30-12345678-9"
        ' passes this test and "3012345678" does not.
        If Len(CUITNumero) <> 11 Or Not IsNumeric(CUITNumero) Then Exit Function
        ' DigitoVerificador works on the first ten digits, and its result must equal the eleventh.
        If DigitoVerificador(Mid(CUITNumero, 1, 10)) <> CInt(Mid(CUITNumero, 11, 1)) Then Exit Function

        ' CLng is needed because 11 digits can reach 99999999999, far above the Integer limit of
        ' 2147483647.
        PersonaAFIP = ObtenerDatosAFIP(CLng(CUITNumero))
        If IsNothing(PersonaAFIP) Then Exit Function
        VerificarCUIT = True
        CUITVerificado = True

        ' Mode "V" marks the company in IdEmpresa, which the company handler sets just before
        ' calling this.
        If Modo = "V" Then
            myTrans = conn.BeginTransaction()
            cmd = New SqlCeCommand("UPDATE Empresas SET Verificada = 'S' WHERE IdEmpresa = @IdEmpresa", conn)
            cmd.Parameters.AddWithValue("@IdEmpresa", IdEmpresa)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)
        End If
    End Function

    ''' <summary>
    ''' Only the digit filter and Enter navigation run here; the CUIL's check digit is not tested.
    ''' </summary>
    Private Sub MaskedTextBoxCUILAlta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedTextBoxCUILAlta.KeyPress
        Dim asccui As Int16 = Asc(e.KeyChar)
        asccui = SoloNumerosCUI(asccui)
        If asccui = 0 Then
            e.Handled = True
        End If
        If e.KeyChar = Chr(Keys.Enter) Then
            TextBoxNombreApellido.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the employee form in a fixed order and stops at the first failure: it shows a
    ''' message, moves focus to that field and returns False. It returns True only when every check
    ''' passes.
    ''' </summary>
    Private Function ValidarDatosEmpleado() As Boolean
        ValidarDatosEmpleado = True
        If MaskedTextBoxCUILAlta.MaskFull = False Then
            msg = "Ingrese el CUIL del empleado"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            MaskedTextBoxCUILAlta.Focus()
            ValidarDatosEmpleado = False
            Exit Function
        End If
        If ComboBoxSexo.SelectedItem = Nothing Then
            msg = "El Sexo del empleado no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            ComboBoxSexo.Focus()
            ValidarDatosEmpleado = False
            Exit Function
        End If
        If Trim(TextBoxNombreApellido.Text) = "" Then
            msg = "El nombre del empleado no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            TextBoxNombreApellido.Focus()
            ValidarDatosEmpleado = False
            Exit Function
        End If
        If Trim(TextBoxDomicilioEmpleado.Text) = "" Then
            msg = "El Domicilio del empleado no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            TextBoxDomicilioEmpleado.Focus()
            ValidarDatosEmpleado = False
            Exit Function
        End If
        If Trim(TextBoxLocalidadEmpleado.Text) = "" Then
            msg = "La Localidad del empleado no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            TextBoxLocalidadEmpleado.Focus()
            ValidarDatosEmpleado = False
            Exit Function
        End If
        ' Category is tested by SelectedValue, while sex is tested by SelectedItem and the text
        ' fields by their trimmed text.
        If ComboBoxCategorias.SelectedValue = Nothing Then
            msg = "La Categoria del empleado no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            ComboBoxCategorias.Focus()
            ValidarDatosEmpleado = False
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Reloads the grid for the new type unless the grid is loading, the group is disabled or the
    ''' program is starting. Unlike the Original handler, it does not test IniciaGroupGenerar, and
    ''' it re-enables the tab. Switching types raises CheckedChanged on both radios.
    ''' </summary>
    Private Sub RadioButtonRectificativa_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonRectificativa.CheckedChanged
        If CargandoGrillaDeclara = True Then Exit Sub
        If GroupBoxGeneracion.Enabled = False Then Exit Sub
        If IniciaPrograma = True Then Exit Sub
        TabControlGenerar.Enabled = True
        CargarGrillaDeclara()
    End Sub

    Private Sub RadioButtonOriginal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonOriginal.CheckedChanged
        If CargandoGrillaDeclara = True Then Exit Sub
        If GroupBoxGeneracion.Enabled = False Then Exit Sub
        If IniciaGroupGenerar = True Then Exit Sub
        If IniciaPrograma = True Then Exit Sub
        CargarGrillaDeclara()
    End Sub

    ''' <summary>
    ''' Loads the clicked row into the edit boxes and keeps IdDeclara for ModificaAportes. Column 6,
    ''' read by position, decides the union fee: "S" shows and enables it, and anything else clears
    ''' and disables it, which also removes it from the minimum checks.
    ''' </summary>
    Private Sub DataGridViewDeclaras_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDeclaras.CellClick
        ButtonNuevoEmpleado.Visible = False
        LabelCUILGenera.Text = DataGridViewDeclaras.CurrentRow.Cells("CUIL").Value
        IdDeclara = DataGridViewDeclaras.CurrentRow.Cells("IdDeclara").Value
        TextBoxRemuneracion.Text = DataGridViewDeclaras.CurrentRow.Cells("Remuneracion").Value
        TextBoxAporte.Text = DataGridViewDeclaras.CurrentRow.Cells("Aporte").Value
        TextBoxOtrosConceptos.Text = DataGridViewDeclaras.CurrentRow.Cells("Otros").Value
        If DataGridViewDeclaras.CurrentRow.Cells(6).Value = "S" Then
            TextBoxCuota.Text = DataGridViewDeclaras.CurrentRow.Cells("Cuota").Value
            TextBoxCuota.Enabled = True
        Else
            TextBoxCuota.Text = ""
            TextBoxCuota.Enabled = False
        End If
        TextBoxRemuneracion.Focus()
    End Sub

    Private Sub DataGridViewDeclaras_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewDeclaras.CellContentClick
    End Sub

    ''' <summary>
    ''' The save panel takes the place of the options panel.
    ''' </summary>
    Private Sub ButtonGrabar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGrabar.Click
        PanelOpciones.Visible = False
        PanelGrabar.Visible = True
    End Sub

    Private Sub TextBoxRemuneracion_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxRemuneracion.KeyPress, TextBoxAporte.KeyPress, TextBoxCuota.KeyPress, TextBoxOtrosConceptos.KeyPress
        Dim ascmon As Int16 = Asc(e.KeyChar)
        ascmon = SoloNumerosMoneda(ascmon)
        If ascmon = 0 Then
            e.Handled = True
        End If
        ' Enter goes to the next amount; the union fee is skipped while it is disabled.
        If e.KeyChar = Chr(Keys.Enter) Then
            If sender Is TextBoxRemuneracion Then
                TextBoxAporte.Focus()
            ElseIf sender Is TextBoxAporte And TextBoxCuota.Enabled Then
                TextBoxCuota.Focus()
            ElseIf sender Is TextBoxOtrosConceptos Then
                ButtonGrabaAportes.Focus()
            Else
                TextBoxOtrosConceptos.Focus()
            End If
        End If
    End Sub

    Private Sub TextBoxRemuneracion_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxRemuneracion.LostFocus
        ' With Calcula Porcentaje on, the aporte is 2 % and the union fee 1 % of the remuneration,
        ' the rates of the control values in BuscarVencimientos.
        If CalculaPorcentaje Then
            ' Val reads the converted text up to its first non-numeric character, and Format
            ' writes two decimals in the current culture. A remuneration of 50000 gives an aporte
            ' of 1000.00 and a fee of 500.00.
            TextBoxAporte.Text = Format(Val(ArreglaCommaWin(TextBoxRemuneracion.Text)) * 0.02, "0.00")
            If TextBoxCuota.Enabled Then
                TextBoxCuota.Text = Format(Val(ArreglaCommaWin(TextBoxRemuneracion.Text)) * 0.01, "0.00")
            End If
        End If
    End Sub

    Private Sub TextBoxAporte_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxAporte.LostFocus, TextBoxCuota.LostFocus
        ' This warns only and does not block; the save button applies the same test and refuses.
        If CheckBoxExcepcion.Checked Then Exit Sub
        If sender Is TextBoxCuota And Not TextBoxCuota.Enabled Then Exit Sub
        If Not AporteMinimo(sender) Then
            MsgBox(msg, style, title)
        End If
    End Sub

    ''' <summary>
    ''' False when the aporte or union fee field holds less than its control value (AporteCtrl,
    ''' CuotaCtrl); msg then says so.
    ''' </summary>
    Private Function AporteMinimo(ByVal Campo As TextBox) As Boolean
        ' Any box other than the aporte is measured against CuotaCtrl. msg is set whatever the
        ' result, and callers show it only on False. With AporteCtrl at 1000, "999.50" returns
        ' False with "El aporte no puede ser menor a 1,000.00"; a blank box reads as 0.
        Dim Minimo As Double = IIf(Campo Is TextBoxAporte, AporteCtrl, CuotaCtrl)
        AporteMinimo = Val(ArreglaCommaWin(Campo.Text)) >= Minimo
        msg = IIf(Campo Is TextBoxAporte, "El aporte", "La cuota") & " no puede ser menor a " & Format(Minimo, "###,##0.00")
        style = MsgBoxStyle.OkOnly
        title = "Aviso de control"
    End Function

    Private Sub TextBoxOtrosConceptos_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxOtrosConceptos.LostFocus
        ' A blank Otros becomes "0", so the save writes a number.
        If Trim(TextBoxOtrosConceptos.Text) = "" Then
            TextBoxOtrosConceptos.Text = "0"
        End If
    End Sub

    Private Sub ButtonGrabaAportes_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGrabaAportes.Click
        ' Amounts under the control values are refused unless Excepción is checked.
        If Not CheckBoxExcepcion.Checked Then
            ' OrElse stops at the aporte when it fails, so msg names the aporte; AndAlso skips the
            ' fee while it is disabled.
            If Not AporteMinimo(TextBoxAporte) OrElse (TextBoxCuota.Enabled AndAlso Not AporteMinimo(TextBoxCuota)) Then
                MsgBox(msg, style, title)
                Exit Sub
            End If
        End If
        ' ModificaAportes writes and clears the boxes, and the reload shows the saved amounts.
        ModificaAportes()
        CargarGrillaDeclara()
    End Sub

    Private Sub RadioButtonPrimerVencimiento_Click(sender As System.Object, e As System.EventArgs) Handles RadioButtonPrimerVencimiento.Click
        ' Returns to the first due date and locks the picker; SacaIntereses then runs for that
        ' choice.
        DateTimePickerSegundoVencimiento.Enabled = False
        DateTimePickerSegundoVencimiento.Value = DateValue(LabelFechaVencimiento.Text)
        SacaIntereses()
    End Sub

    Private Sub RadioButtonSegundoVencimiento_Click(sender As System.Object, e As System.EventArgs) Handles RadioButtonSegundoVencimiento.Click
        ' The user picks the second due date; its ValueChanged computes the interest.
        DateTimePickerSegundoVencimiento.Enabled = True
        DateTimePickerSegundoVencimiento.Focus()
    End Sub

    ''' <summary>
    ''' The copy panel takes the place of the options panel, with focus on the source period.
    ''' </summary>
    Private Sub ButtonCopiar_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCopiar.Click
        PanelOpciones.Visible = False
        PanelCopiaPeriodo.Visible = True
        MaskedTextBoxPeriodoCopia.Focus()
    End Sub

    ''' <summary>
    ''' Copies the amounts of the company's employees from the period typed in the copy panel into
    ''' the period on screen, same type, then closes the panel and reloads the grid.
    ''' </summary>
    Private Sub ButtonConfirmaCopia_Click(sender As System.Object, e As System.EventArgs) Handles ButtonConfirmaCopia.Click
        If Not MaskedTextBoxPeriodoCopia.MaskFull Then
            msg = "Ingrese el período a copiar"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            MaskedTextBoxPeriodoCopia.Focus()
            Exit Sub
        End If
        ' Digits only, the same form as the target period's Text, so both periods are compared in
        ' the form stored in Periodo.
        MaskedTextBoxPeriodoCopia.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

        ' Source rows come from the same company and type as the target.
        cmd = New SqlCeCommand("SELECT Empleado, Remuneracion, Aporte, Cuota, Otros FROM Declaras WHERE Empresa = @Empresa AND Periodo = @PeriodoCopia AND Tipo = @Tipo", conn)
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@PeriodoCopia", MaskedTextBoxPeriodoCopia.Text)
        cmd.Parameters.AddWithValue("@Tipo", IIf(RadioButtonOriginal.Checked, "O", "R"))
        Dim drCopia As SqlCeDataReader = cmd.ExecuteReader()
        myTrans = conn.BeginTransaction()
        While drCopia.Read()
            ' Only target rows that already exist for the same employee are updated; source rows
            ' with no matching target row change nothing. All four amounts, Cuota included, are
            ' copied as they are.
            cmd = New SqlCeCommand("UPDATE Declaras SET Remuneracion = @Remuneracion, Aporte = @Aporte, Cuota = @Cuota, Otros = @Otros WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = @Tipo AND Empleado = @Empleado", conn)
            cmd.Parameters.AddWithValue("@Remuneracion", drCopia("Remuneracion"))
            cmd.Parameters.AddWithValue("@Aporte", drCopia("Aporte"))
            cmd.Parameters.AddWithValue("@Cuota", drCopia("Cuota"))
            cmd.Parameters.AddWithValue("@Otros", drCopia("Otros"))
            cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
            cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
            cmd.Parameters.AddWithValue("@Tipo", IIf(RadioButtonOriginal.Checked, "O", "R"))
            cmd.Parameters.AddWithValue("@Empleado", drCopia("Empleado"))
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
        End While
        ' All updates commit together once the source reader is exhausted.
        myTrans.Commit(CommitMode.Immediate)

        PanelCopiaPeriodo.Visible = False
        PanelOpciones.Visible = True
        CargarGrillaDeclara()
    End Sub

    ''' <summary>
    ''' Saves the four boxes into the single row picked by IdDeclara from the last grid click, in
    ''' its own transaction. It then clears the boxes and the CUIL label.
    ''' </summary>
    Private Sub ModificaAportes()
        myTrans = conn.BeginTransaction()
        cmd = New SqlCeCommand("UPDATE Declaras SET Remuneracion = @Remuneracion, Aporte = @Aporte , Cuota = @Cuota, Otros = @Otros WHERE IdDeclara = @IdDeclara", conn)
        cmd.Parameters.AddWithValue("@Remuneracion", ArreglaCommaWin(TextBoxRemuneracion.Text))
        cmd.Parameters.AddWithValue("@Aporte", ArreglaCommaWin(TextBoxAporte.Text))
        cmd.Parameters.AddWithValue("@Cuota", ArreglaCommaWin(TextBoxCuota.Text))
        cmd.Parameters.AddWithValue("@Otros", ArreglaCommaWin(TextBoxOtrosConceptos.Text))
        cmd.Parameters.AddWithValue("@IdDeclara", IdDeclara)

        cmd.Transaction = myTrans
        cmd.ExecuteNonQuery()
        myTrans.Commit(CommitMode.Immediate)
        TextBoxRemuneracion.Text = ""
        TextBoxAporte.Text = ""
        TextBoxCuota.Text = ""
        TextBoxOtrosConceptos.Text = ""
        LabelCUILGenera.Text = ""
        ' Excepción is unchecked so the next row is held to the minimums again.
        CheckBoxExcepcion.Checked = False
    End Sub

End Class
