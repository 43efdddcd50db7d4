' Builds the declaration grid for the selected company and period, and drives the panel for adding
' and editing employees, all through the form-level connection, command, transaction and
' result-set fields. CargarGrillaDeclara brings the Declaras table in line with the company's
' active employees for the period and type, binds the rows to the grid, fills the total labels and
' restores the second-due-date controls from Envios. Clicking an employee row copies it into the
' edit controls and stores IdEmpleado, which the modify handler then uses as the key of its
' UPDATE. The save handler inserts a new employee under the next free id. Both write handlers
' refresh the panel while IniciaGroupEmpleado is True.
Imports System.Data.SqlServerCe

Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs delete, count, insert, select and sum in that order, so the grid and the totals reflect
    ''' the rows as they are after the sync.
    ''' </summary>
    Private Sub CargarGrillaDeclara()
        'Carga la grilla de empleados a pagar seleccionados.
        '------------------------------------------------------------
        If IdEmpresa = 0 Then
            Exit Sub
        End If
        If MaskedTextBoxPeriodo.Text = "" Then
            Exit Sub
        End If
        ' Stays True for the whole load and is set back to False only on the method's last line.
        CargandoGrillaDeclara = True

        'Cargo la grilla desde la tabla de declaras

        'Borro los empleados que no corresponde
        myTrans = conn.BeginTransaction()
        ' Removes this period's rows of the chosen type, O when RadioButtonOriginal is checked and
        ' R otherwise, whose employee is not an active employee of the company.
        cmd = New SqlCeCommand("DELETE FROM Declaras WHERE " &
                               "Empresa = " & IdEmpresa &
                               " AND Periodo = @Periodo" &
                               " AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'" &
                               " AND NOT Empleado IN ( SELECT IdEmpleado FROM Empleados WHERE Empresa = " & IdEmpresa & " AND Activo = 'S') ", conn)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        cmd.Transaction = myTrans
        cmd.ExecuteNonQuery()
        ' CommitMode.Immediate flushes the change to the database file before the call returns.
        myTrans.Commit(CommitMode.Immediate)
        cmd.Dispose()

        'busco los empleados activos y veo si todos estan en declaras y si estan afiliados
        cmd = New SqlCeCommand("SELECT Count(*) AS Cantidad FROM Empleados WHERE Empresa = " & IdEmpresa & " AND Activo = 'S'", conn)
        Dim CantidadEmpleados As Integer
        Dim drCantidad As SqlCeDataReader = cmd.ExecuteReader()
        drCantidad.Read()
        CantidadEmpleados = drCantidad("Cantidad")
        drCantidad.Close()
        ' Counts affiliated employees whether or not they are active; the result is only shown in
        ' LabelAfiliadosDeclara.
        cmd = New SqlCeCommand("SELECT Count(*) AS CantidadAfiliados FROM Empleados WHERE Empresa = " & IdEmpresa & " AND Afiliado = 'S'", conn)
        Dim drCantidadAfiliado As SqlCeDataReader = cmd.ExecuteReader()
        drCantidadAfiliado.Read()
        CantidadAfiliados = IIf(IsDBNull(drCantidadAfiliado("CantidadAfiliados")), 0, drCantidadAfiliado("CantidadAfiliados"))
        drCantidadAfiliado.Close()

        ' Counts declared rows that belong to active employees; after the delete above this cannot
        ' exceed CantidadEmpleados.
        cmd = New SqlCeCommand("SELECT Count(*) AS Cantidad FROM Empleados INNER JOIN Declaras ON Empleados.IdEmpleado = Declaras.Empleado" &
                               " WHERE Declaras.Empresa = " & IdEmpresa &
                               " AND Periodo = @Periodo" &
                               "  AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'" &
                               " AND Activo = 'S'", conn)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        Dim drCantidadDeclara As SqlCeDataReader = cmd.ExecuteReader()
        drCantidadDeclara.Read()
        ' There are three cases: none declared inserts every active employee, fewer than active
        ' inserts only the missing ones, and equal inserts nothing. With 10 active employees and 7
        ' declared, 3 rows are added with all amounts at zero.
        If drCantidadDeclara("Cantidad") = 0 Then
            'inserto todos los empleados activos
            myTrans = conn.BeginTransaction()
            ' Periodo is written as CLng of the masked text rather than as a parameter, so the
            ' text must convert to a whole number or the insert throws.
            cmd = New SqlCeCommand("INSERT INTO Declaras ( Periodo, Tipo, Empresa, Empleado, Remuneracion, Aporte, Cuota, Intereses, Otros) " &
                                    "SELECT " & CStr(CLng(MaskedTextBoxPeriodo.Text)) & ", '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "', " & IdEmpresa & ", " &
                                    "IdEmpleado, 0, 0, 0, 0, 0" &
                                    " FROM Empleados" &
                                    " WHERE Activo = 'S' AND Empresa = " & IdEmpresa, conn)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)

        ElseIf drCantidadDeclara("Cantidad") < CantidadEmpleados Then
            'inserto los empleados activos que no estan en declaras

            myTrans = conn.BeginTransaction()
            cmd = New SqlCeCommand("INSERT INTO Declaras ( Periodo, Tipo, Empresa, Empleado, Remuneracion, Aporte, Cuota, Intereses, Otros) " &
                                    "SELECT " & CStr(CLng(MaskedTextBoxPeriodo.Text)) & ", '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "', " & IdEmpresa & ", " &
                                    "IdEmpleado, 0, 0, 0, 0, 0" &
                                    " FROM Empleados" &
                                    " WHERE Activo = 'S' AND Empresa = " & IdEmpresa &
                                    " AND NOT IdEmpleado IN ( SELECT Empleado FROM Declaras WHERE Declaras.Empresa = " & IdEmpresa &
                                    " AND Periodo = @Periodo" &
                                    "  AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "' )", conn)
            cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)
        End If
        drCantidadDeclara.Close()
        ' From here on, Text returns the period without prompt or literal characters, and that is
        ' the value bound to @Periodo in the remaining queries.
        MaskedTextBoxPeriodo.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals

        ' The column order sets the grid indexes used below: 0 CUIL, 1 Nombre, 2 Remuneracion, 3
        ' Aporte, 4 Cuota, 5 Intereses, 6 Afiliado, 7 IdDeclara, 8 Otros.
        cmd = New SqlCeCommand("SELECT CUIL, NombreApellido AS Nombre," &
                               " Remuneracion, Aporte, Cuota, Intereses, Afiliado, IdDeclara, Otros" &
                               " FROM Declaras INNER JOIN Empleados ON Empleados.IdEmpleado = Declaras.Empleado" &
                               " WHERE Declaras.Empresa = " & IdEmpresa &
                               " AND Periodo = @Periodo" &
                               " AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'" &
                               " AND Activo = 'S'" &
                               " ORDER BY NombreApellido", conn)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        ' The result set is kept in the form field rs, and its ResultSetView is the grid's data
        ' source.
        rs = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
        DataGridViewDeclaras.DataSource = rs.ResultSetView

        DataGridViewDeclaras.Columns(0).Width = 95
        DataGridViewDeclaras.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewDeclaras.Columns(1).Width = 200
        DataGridViewDeclaras.Columns(2).Width = 65
        DataGridViewDeclaras.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewDeclaras.Columns(3).Width = 55
        DataGridViewDeclaras.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewDeclaras.Columns(4).Width = 55
        DataGridViewDeclaras.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewDeclaras.Columns(5).Width = 55
        DataGridViewDeclaras.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Afiliado and IdDeclara are loaded but hidden.
        DataGridViewDeclaras.Columns(6).Visible = False
        DataGridViewDeclaras.Columns(7).Visible = False
        DataGridViewDeclaras.Columns(8).Width = 55
        DataGridViewDeclaras.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The grid is 17 pixels wider once it holds more than six rows.
        If DataGridViewDeclaras.RowCount <= 6 Then
            DataGridViewDeclaras.Width = 623
        Else
            DataGridViewDeclaras.Width = 640
        End If

        'calculo los totales
        cmd = New SqlCeCommand("SELECT Sum(Aporte) As SumAporte, Sum(Cuota) As SumCuota, " &
                               "Sum(Intereses) As SumInteres, Sum(Otros) As SumOtros, Sum(Aporte + Cuota + Intereses + Otros ) As SumDeposito" &
                               " FROM Declaras" &
                               " WHERE Declaras.Empresa = " & IdEmpresa &
                               " AND Periodo = @Periodo" &
                               " AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'", conn)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        Dim drTotales As SqlCeDataReader = cmd.ExecuteReader()
        drTotales.Read()

        ' totales
        NumTotalAporte = IIf(IsDBNull(drTotales("SumAporte")), 0, drTotales("SumAporte"))
        ' The format puts thousands separators and two decimals in the current culture's symbols;
        ' in an en-US culture, 1234.5 shows as 1,234.50.
        LabelTotalAporte.Text = Format(NumTotalAporte, "###,##0.00")
        NumTotalCuotas = IIf(IsDBNull(drTotales("SumCuota")), 0, drTotales("SumCuota"))
        LabelTotalCuota.Text = Format(NumTotalCuotas, "###,##0.00")
        NumTotalOtros = IIf(IsDBNull(drTotales("SumOtros")), 0, drTotales("SumOtros"))
        LabelTotalOtros.Text = Format(NumTotalOtros, "###,##0.00")
        NumTotalIntereses = IIf(IsDBNull(drTotales("SumInteres")), 0, drTotales("SumInteres"))
        LabelTotalIntereses.Text = Format(NumTotalIntereses, "###,##0.00")
        NumTotalDeposito = IIf(IsDBNull(drTotales("SumDeposito")), 0, drTotales("SumDeposito"))
        drTotales.Close()
        LabeTotalDeposito.Text = Format(NumTotalDeposito, "###,##0.00")

        ' The employee count comes from the grid rows, while the affiliated count comes from the
        ' query above.
        LabelEmpleadosDeclara.Text = CStr(DataGridViewDeclaras.RowCount)
        LabelAfiliadosDeclara.Text = CStr(CantidadAfiliados)
        ButtonGeneraDeclara.Enabled = True
        'Busco si ya digitaron el segundo vencimiento
        If Not CambiaSegundoVenc Then
            cmd = New SqlCeCommand("SELECT SegundoVencimiento FROM Envios" &
                               " WHERE Empresa = " & IdEmpresa &
                               " AND Periodo = @Periodo" &
                               " AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'", conn)
            cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
            Dim drBuscoSegundoVenc As SqlCeDataReader
            ' Any failure of this first read is handled as a missing Tipo column: the column is
            ' added, every existing Envios row is marked 'O', and the query is run again.
            Try
                drBuscoSegundoVenc = cmd.ExecuteReader()
            Catch ex As Exception
                'dio error intento setear el Tipo
                cmd = New SqlCeCommand("ALTER TABLE Envios ADD Tipo NVARCHAR(1)", conn)
                cmd.ExecuteNonQuery()
                cmd = New SqlCeCommand("UPDATE Envios SET Tipo ='O'", conn)
                cmd.ExecuteNonQuery()
                cmd = New SqlCeCommand("SELECT SegundoVencimiento FROM Envios" &
                               " WHERE Empresa = " & IdEmpresa &
                               " AND Periodo = @Periodo" &
                               " AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'", conn)
                cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
                drBuscoSegundoVenc = cmd.ExecuteReader()
            End Try
            ' With no Envios row for the period and type, the due-date controls are left as they
            ' are.
            If drBuscoSegundoVenc.Read Then
                'segundo vencimiento entra en la base
                If IsDBNull(drBuscoSegundoVenc("SegundoVencimiento")) Then
                    RadioButtonPrimerVencimiento.Checked = IIf(IsDBNull(drBuscoSegundoVenc("SegundoVencimiento")), True, False)
                    RadioButtonSegundoVencimiento.Checked = IIf(IsDBNull(drBuscoSegundoVenc("SegundoVencimiento")), False, True)
                    If RadioButtonSegundoVencimiento.Checked Then
                        DateTimePickerSegundoVencimiento.Enabled = True
                    Else
                        DateTimePickerSegundoVencimiento.Enabled = False
                    End If
                    RadioButtonPrimerVencimiento.Checked = True
                    DateTimePickerSegundoVencimiento.Value = DateTimePickerSegundoVencimiento.MinDate
                Else
                    ' A stored date of 2001/01/01 selects the first due date and disables the
                    ' picker; any other date selects the second and enables it.
                    RadioButtonPrimerVencimiento.Checked = IIf(DateValue(drBuscoSegundoVenc("SegundoVencimiento")) = DateValue("2001/01/01"), True, False)
                    RadioButtonSegundoVencimiento.Checked = IIf(DateValue(drBuscoSegundoVenc("SegundoVencimiento")) = DateValue("2001/01/01"), False, True)
                    If RadioButtonSegundoVencimiento.Checked Then
                        DateTimePickerSegundoVencimiento.Enabled = True
                    Else
                        DateTimePickerSegundoVencimiento.Enabled = False
                    End If

                    ' Setting Value outside MinDate..MaxDate throws ArgumentOutOfRangeException,
                    ' so out-of-range dates clamp the picker to the nearer bound and force the
                    ' first due date.
                    If drBuscoSegundoVenc("SegundoVencimiento") >= DateTimePickerSegundoVencimiento.MinDate Then
                        If drBuscoSegundoVenc("SegundoVencimiento") <= DateTimePickerSegundoVencimiento.MaxDate Then
                            ' Inside the range, the 2001/01/01 marker shows today's date in the
                            ' picker; any other stored date is shown as is.
                            DateTimePickerSegundoVencimiento.Value = IIf(DateValue(drBuscoSegundoVenc("SegundoVencimiento")) = DateValue("2001/01/01"), Now, drBuscoSegundoVenc("SegundoVencimiento"))
                        Else
                            RadioButtonPrimerVencimiento.Checked = True
                            DateTimePickerSegundoVencimiento.Value = DateTimePickerSegundoVencimiento.MaxDate

                        End If
                    Else
                        RadioButtonPrimerVencimiento.Checked = True
                        DateTimePickerSegundoVencimiento.Value = DateTimePickerSegundoVencimiento.MinDate
                    End If
                End If
            End If
            drBuscoSegundoVenc.Close()
        End If
        CargandoGrillaDeclara = False
    End Sub

    ''' <summary>
    ''' Reads cells from CurrentRow by column name, so the grid source must expose CUIL, Nombre,
    ''' Domicilio, Localidad, Categoria, Sexo, Ingreso, Afiliado, Activo and IdEmpleado.
    ''' </summary>
    Private Sub DataGridViewEmpleadosEmpresa_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewEmpleadosEmpresa.CellClick
        ' Switches the panel to edit mode: only the modify button stays visible.
        ButtonNuevoEmpleado.Visible = False
        MaskedTextBoxCUILAlta.Text = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("CUIL").Value
        TextBoxNombreApellido.Text = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Nombre").Value
        TextBoxDomicilioEmpleado.Text = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Domicilio").Value
        TextBoxLocalidadEmpleado.Text = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Localidad").Value
        ComboBoxCategorias.SelectedValue = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Categoria").Value
        ComboBoxSexo.Text = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Sexo").Value
        ' The ingress date is assigned through Text, so the picker parses the cell value as a date
        ' string.
        DateTimePickerIngresoEmpleado.Text = DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Ingreso").Value
        If DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Afiliado").Value = "S" Then
            CheckBoxAfiliado.Checked = True
        Else
            CheckBoxAfiliado.Checked = False
        End If

        If DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("Activo").Value = "S" Then
            CheckBoxActivo.Checked = True
        Else
            CheckBoxActivo.Checked = False
        End If

        ButtonModificarEmpleado.Visible = True
        ButtonNuevoEmpleado.Visible = False
        ButtonGrabarEmpleado.Visible = False
        ' This id is the WHERE key of the UPDATE in ButtonModificarEmpleado_Click, so modify acts
        ' on the last row clicked.
        IdEmpleado = CLng(DataGridViewEmpleadosEmpresa.CurrentRow.Cells.Item("IdEmpleado").Value)
        MaskedTextBoxCUILAlta.Focus()
    End Sub

    Private Sub DataGridViewEmpleadosEmpresa_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridViewEmpleadosEmpresa.CellFormatting
        ' Column 3 turns purple when its value is S; column 4 is green for S and red for any other
        ' value.
        If e.ColumnIndex = 3 Then
            If e.Value = "S" Then e.CellStyle.BackColor = Color.MediumPurple
        End If
        If e.ColumnIndex = 4 Then
            If e.Value = "S" Then
                e.CellStyle.BackColor = Color.Green
            Else
                e.CellStyle.BackColor = Color.Red
            End If
        End If
    End Sub

    Private Sub ButtonEmpresaCierra_Click(sender As Object, e As EventArgs) Handles ButtonEmpresaCierra.Click
        ' IniciaGroupEmpresa is True only while PreparaGroupBoxEmpresa runs, and ActivaBarra is
        ' called after it is cleared.
        IniciaGroupEmpresa = True
        PreparaGroupBoxEmpresa()
        IniciaGroupEmpresa = False
        ActivaBarra()
    End Sub

    Private Sub ButtonEmpleadosCierra_Click(sender As Object, e As EventArgs) Handles ButtonEmpleadosCierra.Click
        ' Same bracketing as the company close button, with IniciaGroupEmpleado around
        ' PreparaGroupBoxEmpleado.
        IniciaGroupEmpleado = True
        PreparaGroupBoxEmpleado()
        IniciaGroupEmpleado = False
        ActivaBarra()
    End Sub

    Private Sub DataGridViewEmpleadosEmpresa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewEmpleadosEmpresa.CellContentClick

    End Sub

    ''' <summary>
    ''' Enters new-employee mode: new and import are hidden, save is shown, and the employee
    ''' defaults to active.
    ''' </summary>
    Private Sub ButtonNuevoEmpleado_Click(sender As Object, e As EventArgs) Handles ButtonNuevoEmpleado.Click
        ButtonNuevoEmpleado.Visible = False
        ButtonImportarEmpleados.Visible = False
        ButtonGrabarEmpleado.Visible = True
        CheckBoxActivo.Checked = True

        MaskedTextBoxCUILAlta.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing unless ValidarDatosEmpleado returns True.
    ''' </summary>
    Private Sub ButtonModificarEmpleado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModificarEmpleado.Click
        If ValidarDatosEmpleado() Then

            myTrans = conn.BeginTransaction()
            ' The free-text fields are parameters. The date is written as a yyyyMMdd string, flags
            ' as S or N, and Categoria is the combo's SelectedValue placed directly in the SQL.
            cmd = New SqlCeCommand("UPDATE Empleados SET CUIL = @CUIL, NombreApellido = @NombreApellido" &
                              ", FechaIngreso = '" & Format(DateValue(DateTimePickerIngresoEmpleado.Text), "yyyyMMdd") &
                              "', Afiliado = '" & IIf(CheckBoxAfiliado.Checked, "S", "N") &
                              "', Domicilio = @Domicilio" &
                              ", Localidad = @Localidad" &
                              ", Categoria = " & ComboBoxCategorias.SelectedValue &
                              ", Sexo = '" & ComboBoxSexo.SelectedItem &
                              "', Activo = '" & IIf(CheckBoxActivo.Checked, "S", "N") & "'" &
                              " WHERE IdEmpleado = " & IdEmpleado, conn)
            cmd.Parameters.AddWithValue("@CUIL", MaskedTextBoxCUILAlta.Text)
            ' Mid keeps at most the first 50 characters of the name.
            cmd.Parameters.AddWithValue("@NombreApellido", Mid(TextBoxNombreApellido.Text, 1, 50))
            cmd.Parameters.AddWithValue("@Domicilio", TextBoxDomicilioEmpleado.Text)
            cmd.Parameters.AddWithValue("@Localidad", TextBoxLocalidadEmpleado.Text)

            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)

            ButtonNuevoEmpleado.Visible = False

            ' The panel is reloaded with IniciaGroupEmpleado set, the same bracketing used by the
            ' close buttons.
            IniciaGroupEmpleado = True
            PreparaGroupBoxEmpleadoLocal()
            IniciaGroupEmpleado = False
        End If
    End Sub

    Private Sub ButtonGrabarEmpleado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGrabarEmpleado.Click
        If ValidarDatosEmpleado() Then
            'busco el mayor id de empleados
            cmd = New SqlCeCommand("SELECT Max(IdEmpleado) + 1 as MaxId FROM Empleados", conn)
            Dim IdMax As Integer
            Dim dr As SqlCeDataReader = cmd.ExecuteReader()
            dr.Read()
            ' Max over an empty table is NULL, so the first employee gets id 1.
            IdMax = IIf(IsDBNull(dr("MaxId")), 1, dr("MaxId"))
            dr.Close()

            myTrans = conn.BeginTransaction()
            ' Uses the same column encoding as the UPDATE above, with the company taken from
            ' IdEmpresa and the id computed above.
            cmd = New SqlCeCommand("INSERT INTO Empleados ( IdEmpleado, Empresa, CUIL, NombreApellido, FechaIngreso, Afiliado, Domicilio, Localidad, Categoria, Sexo, Activo ) VALUES " &
                                  "( " & CStr(IdMax) & ", " & IdEmpresa & " , @CUIL, @NombreApellido" &
                                  ", '" & Format(DateValue(DateTimePickerIngresoEmpleado.Text), "yyyyMMdd") &
                                  "', '" & IIf(CheckBoxAfiliado.Checked, "S", "N") &
                                  "', @Domicilio" &
                                  ", @Localidad" &
                                  ", " & ComboBoxCategorias.SelectedValue &
                                  ", '" & ComboBoxSexo.SelectedItem &
                                  "', '" & IIf(CheckBoxActivo.Checked, "S", "N") & "')", conn)
            cmd.Parameters.AddWithValue("@CUIL", MaskedTextBoxCUILAlta.Text)
            cmd.Parameters.AddWithValue("@NombreApellido", Mid(TextBoxNombreApellido.Text, 1, 50))
            cmd.Parameters.AddWithValue("@Domicilio", TextBoxDomicilioEmpleado.Text)
            cmd.Parameters.AddWithValue("@Localidad", TextBoxLocalidadEmpleado.Text)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)

            ' After saving, the save button is hidden and the panel is refreshed under
            ' IniciaGroupEmpleado.
            ButtonGrabarEmpleado.Visible = False

            IniciaGroupEmpleado = True
            PreparaGroupBoxEmpleadoLocal()
            IniciaGroupEmpleado = False
        End If
    End Sub

End Class
