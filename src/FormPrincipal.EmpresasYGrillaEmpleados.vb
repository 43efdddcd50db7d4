' Handles the company-editing and employee-list parts of the main form, working on the shared SQL
' Server Compact connection `conn` and the shared command field `cmd`. The form-level IdEmpresa
' links the two parts. Picking a company in the employee combo sets IdEmpresa, and both the
' employee grid queries and the company UPDATE use it. Save and cancel rebuild each group box
' through its Prepara routine, with an Inicia flag raised around the call. The employee combo
' handler checks its flag, so a reset does not run its query. The KeyPress handlers turn typed
' text to upper case and accept only letters, digits, spaces, percent and control keys.
Imports System.Data.SqlServerCe

Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the edited company inside a transaction and then resets the group box. If validation
    ''' fails, nothing is written and the form stays as it is.
    ''' </summary>
    Private Sub ButtonModificarEmpresa_Click(sender As Object, e As EventArgs) Handles ButtonModificarEmpresa.Click

        If Not ValidarDatosEmpresas() Then
            Exit Sub
        End If

        myTrans = conn.BeginTransaction()

        cmd = New SqlCeCommand("UPDATE Empresas SET CUIT = @CUIT, Descripcion = @Descripcion , Domicilio = @Domicilio, Localidad = @Localidad" & _
                                    ", Activa = '" & IIf(CheckBoxActivaEmpresa.Checked, "S", "N") & "', Verificada = '" & IIf(CUITVerificado, "S", "N") & "' WHERE IdEmpresa = " & IdEmpresa, conn)
        cmd.Parameters.AddWithValue("@CUIT", MaskedTextBoxCuitAlta.Text)
        ' Mid keeps at most the first 50 characters, so a 60-character description is stored as
        ' its first 50 and shorter text is stored unchanged.
        cmd.Parameters.AddWithValue("@Descripcion", Mid(TextBoxDescripcion.Text, 1, 50))
        cmd.Parameters.AddWithValue("@Domicilio", TextBoxDomicilio.Text)
        cmd.Parameters.AddWithValue("@Localidad", TextBoxLocalidad.Text)

        'Asignamos la transacción al comando
        cmd.Transaction = myTrans

        'Ejecutamos la sentencia; si falla, se deshace antes de seguir con el error
        Try
            cmd.ExecuteNonQuery()
        Catch
            ' Rolls back before rethrowing so the transaction is closed. The commit and the UI
            ' reset below are then skipped, and the edits stay on screen.
            myTrans.Rollback()
            Throw
        End Try
        ' CommitMode.Immediate flushes the change to the database file before the method
        ' continues.
        myTrans.Commit(CommitMode.Immediate)

        'Desabilitamos el boton Grabar
        ButtonModificarEmpresa.Visible = False

        ' The flag stays raised only while PreparaGroupBoxEmpresa rebuilds the controls, so code
        ' that checks it can tell a reset from user input.
        IniciaGroupEmpresa = True

        PreparaGroupBoxEmpresa()

        IniciaGroupEmpresa = False

    End Sub

    ''' <summary>
    ''' Throws away the edits without touching the database, by running the same reset sequence that
    ''' follows a successful save.
    ''' </summary>
    Private Sub ButtonCancelarEmpresa_Click(sender As Object, e As EventArgs) Handles ButtonCancelarEmpresa.Click
        IniciaGroupEmpresa = True

        PreparaGroupBoxEmpresa()

        IniciaGroupEmpresa = False
    End Sub

    ''' <summary>
    ''' Hides all four work group boxes and gives control back to the explorer bar. DesactivaBarra
    ''' does only the bar half of this.
    ''' </summary>
    Private Sub ActivaBarra()
        GroupBoxEmpresa.Visible = False
        GroupBoxEmpleados.Visible = False
        GroupBoxGeneracion.Visible = False
        GroupBoxEstudioContable.Visible = False
        UltraExplorerBar1.Enabled = True
    End Sub

    Private Sub ButtonSalir_Click(sender As Object, e As EventArgs) Handles ButtonSalir.Click
        ' Closing the main form ends the program; FormPrincipal_FormClosed closes the connection.
        Me.Close()
    End Sub

    Private Sub DesactivaBarra()
        UltraExplorerBar1.Enabled = False
    End Sub

    Private Sub TextBoxDescripcion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxDescripcion.KeyPress
        ' The character is upper-cased before it is filtered, so "a" is accepted as "A" and stored
        ' in upper case.
        e.KeyChar = UCase(e.KeyChar)
        'Letras
        If Char.IsLetter(e.KeyChar) Then
            e.Handled = False
            'Controles como borrar, tab, etc.
        ElseIf Char.IsControl(e.KeyChar) Then
            ' Enter is turned into a Tab so focus moves to the next field, and the key itself is
            ' still let through.
            If e.KeyChar = Chr(Keys.Enter) Then
                SendKeys.Send("{TAB}")
            End If
            e.Handled = False
            'Separadores
        ElseIf Char.IsSeparator(e.KeyChar) Then
            e.Handled = False
            'Numeros
        ElseIf Char.IsNumber(e.KeyChar) Then
            e.Handled = False
            'Porcentajes
        ElseIf (e.KeyChar = Chr(37)) Then
            e.Handled = False
            'Vocales acentuadas negras
        ElseIf (e.KeyChar = ChrW(225)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(233)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(237)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(243)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(250)) Then
            e.Handled = False
        Else
            'caracteres no permitidos
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' One filter serves six address and locality boxes, so a change here applies to all of them.
    ''' The rules match the other two KeyPress handlers: for example "," and "-" are rejected, while
    ''' "%" and digits pass.
    ''' </summary>
    Private Sub TextBoxDomicilio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxDomicilio.KeyPress, TextBoxRazonSocialConta.KeyPress, TextBoxDireccionConta.KeyPress, TextBoxLocalidadConta.KeyPress, TextBoxDomicilioEmpleado.KeyPress, TextBoxLocalidadEmpleado.KeyPress
        e.KeyChar = UCase(e.KeyChar)
        'Letras
        If Char.IsLetter(e.KeyChar) Then
            e.Handled = False
            'Controles como borrar, tab, etc.
        ElseIf Char.IsControl(e.KeyChar) Then
            If e.KeyChar = Chr(Keys.Enter) Then
                SendKeys.Send("{TAB}")
            End If
            e.Handled = False
            'Separadores
        ElseIf Char.IsSeparator(e.KeyChar) Then
            e.Handled = False
            'Numeros
        ElseIf Char.IsNumber(e.KeyChar) Then
            e.Handled = False
            'Porcentajes
        ElseIf (e.KeyChar = Chr(37)) Then
            e.Handled = False
            'Vocales acentuadas negras
        ElseIf (e.KeyChar = ChrW(225)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(233)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(237)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(243)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(250)) Then
            e.Handled = False
        Else
            'caracteres no permitidos
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same character rules as the description and address boxes.
    ''' </summary>
    Private Sub TextBoxLocalidad_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxLocalidad.KeyPress
        e.KeyChar = UCase(e.KeyChar)
        'Letras
        If Char.IsLetter(e.KeyChar) Then
            e.Handled = False
            'Controles como borrar, tab, etc.
        ElseIf Char.IsControl(e.KeyChar) Then
            If e.KeyChar = Chr(Keys.Enter) Then
                SendKeys.Send("{TAB}")
            End If
            e.Handled = False
            'Separadores
        ElseIf Char.IsSeparator(e.KeyChar) Then
            e.Handled = False
            'Numeros
        ElseIf Char.IsNumber(e.KeyChar) Then
            e.Handled = False
            'Porcentajes
        ElseIf (e.KeyChar = Chr(37)) Then
            e.Handled = False
            'Vocales acentuadas negras
        ElseIf (e.KeyChar = ChrW(225)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(233)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(237)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(243)) Then
            e.Handled = False
        ElseIf (e.KeyChar = ChrW(250)) Then
            e.Handled = False
        Else
            'caracteres no permitidos
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBoxActivaEmpresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBoxActivaEmpresa.KeyPress
        ' If both buttons are visible, the second Focus call wins and ButtonGrabarEmpresa gets the
        ' focus.
        If e.KeyChar = Chr(Keys.Enter) Then
            If ButtonModificarEmpresa.Visible Then
                ButtonModificarEmpresa.Focus()
            End If
            If ButtonGrabarEmpresa.Visible Then
                ButtonGrabarEmpresa.Focus()
            End If

        End If

    End Sub

    Private Sub ButtonCancelarEmpleados_Click(sender As Object, e As EventArgs) Handles ButtonCancelarEmpleados.Click
        IniciaGroupEmpleado = True

        PreparaGroupBoxEmpleado()

        IniciaGroupEmpleado = False
    End Sub

    Private Sub ComboBoxEmpresasEmpleados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEmpresasEmpleados.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Loads the chosen company's header and employee grid. While IniciaGroupEmpleado is set, the
    ''' handler returns at once, so repopulating the combo during a reset does not query the
    ''' database.
    ''' </summary>
    Private Sub ComboBoxEmpresasEmpleados_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEmpresasEmpleados.SelectedValueChanged

        Dim dr As SqlCeDataReader

        If IniciaGroupEmpleado Then
            Exit Sub
        End If

        cmd = New SqlCeCommand("SELECT * FROM Empresas WHERE Activa = 'S' AND IdEmpresa = '" & ComboBoxEmpresasEmpleados.SelectedValue & "'", conn)

        dr = cmd.ExecuteReader

        ' No row comes back when the company is inactive or missing. In that case nothing on
        ' screen changes and only the reader is closed.
        If dr.Read Then

            ' Once a company is picked, the combo is hidden and labels show its CUIT and
            ' description in its place.
            ComboBoxEmpresasEmpleados.Visible = False

            IdEmpresa = dr.Item("IdEmpresa")
            LabelCUITEmpleados.Text = dr.Item("CUIT")

            ' An unverified CUIT is checked again. A failure only shows a warning, and loading
            ' continues.
            If dr.Item("Verificada") = "N" Then
                'VERIFICAR EL CUIT DE LA EMPRESA
                If Not VerificarCUIT(LabelCUITEmpleados.Text, "V") Then
                    MsgBox("Verifique el CUIT, no es correcto")
                End If
            End If
            LabelCUITEmpleados.Visible = True
            LabelDescripcionEmpleados.Text = dr.Item("Descripcion")
            LabelDescripcionEmpleados.Visible = True

            CargarGrillaEmpleados()

            ButtonNuevoEmpleado.Visible = True
            ButtonImportarEmpleados.Visible = True
            ButtonCancelarEmpleados.Visible = True
        End If
        dr.Close()

    End Sub

    ''' <summary>
    ''' Fills the employee grid for the current IdEmpresa and updates the employee and affiliate
    ''' count labels.
    ''' </summary>
    Private Sub CargarGrillaEmpleados()

        cmd = New SqlCeCommand("SELECT Count(*) AS CantidadAfiliados FROM Empleados WHERE Empresa = " & IdEmpresa & " AND Afiliado = 'S'", conn)
        Dim dr As SqlCeDataReader

        dr = cmd.ExecuteReader
        dr.Read()
        ' A NULL result is turned into 0, so the affiliate label shows "Afiliados = 0" rather than
        ' failing.
        CantidadAfiliados = IIf(IsDBNull(dr.Item("CantidadAfiliados")), 0, dr.Item("CantidadAfiliados"))
        dr.Close()


        cmd = New SqlCeCommand("SELECT CUIL, NombreApellido AS Nombre, FechaIngreso as Ingreso, Afiliado, Activo, IdEmpleado, Domicilio, Localidad, Categoria, Sexo FROM Empleados WHERE Empresa = " & IdEmpresa & " ORDER BY NombreApellido", conn)
        ' The scrollable result set is kept in the shared rs field and bound through
        ' ResultSetView. Each reload replaces it.
        rs = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)

        DataGridViewEmpleadosEmpresa.DataSource = rs.ResultSetView

        ' Column indexes follow the SELECT order: 0 to 4 are CUIL, Nombre, Ingreso, Afiliado and
        ' Activo. Reordering the query would put these widths on the wrong columns.
        DataGridViewEmpleadosEmpresa.Columns(0).Width = 95
        DataGridViewEmpleadosEmpresa.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewEmpleadosEmpresa.Columns(1).Width = 200
        DataGridViewEmpleadosEmpresa.Columns(2).Width = 85
        DataGridViewEmpleadosEmpresa.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewEmpleadosEmpresa.Columns(3).Width = 50
        DataGridViewEmpleadosEmpresa.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewEmpleadosEmpresa.Columns(4).Width = 50
        DataGridViewEmpleadosEmpresa.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Columns 5 to 9 (IdEmpleado to Sexo) stay in the bound data but are hidden from view.
        DataGridViewEmpleadosEmpresa.Columns(5).Visible = False
        DataGridViewEmpleadosEmpresa.Columns(6).Visible = False
        DataGridViewEmpleadosEmpresa.Columns(7).Visible = False
        DataGridViewEmpleadosEmpresa.Columns(8).Visible = False
        DataGridViewEmpleadosEmpresa.Columns(9).Visible = False

        ' The visible columns add up to 480 pixels. Six rows give a width of 523 and seven give
        ' 540, so the grid gets 17 pixels wider past six rows.
        If DataGridViewEmpleadosEmpresa.RowCount <= 6 Then
            DataGridViewEmpleadosEmpresa.Width = 523
        Else
            DataGridViewEmpleadosEmpresa.Width = 540
        End If

        ' RowCount counts every employee of the company, while CantidadAfiliados counts only those
        ' marked Afiliado = 'S'.
        LabelCantidadEmpleados.Text = "Empleados = " & DataGridViewEmpleadosEmpresa.RowCount
        LabelCantidadAfiliados.Text = "Afiliados = " & CantidadAfiliados

    End Sub

End Class
