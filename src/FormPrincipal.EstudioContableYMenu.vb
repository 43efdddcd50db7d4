' Handles the panel for the accounting firm's details (name, address, locality, phone, mail) and
' the left-hand menu that switches between the main panels. The five values live in Dominios rows
' keyed CONAPE, CONDOM, CONLOC, CONTEL and CONMAIL. The text boxes colour themselves while typing,
' the save button writes the rows, and VerificarConta re-reads them to set DatosConta. The
' Empresas, Empleados and Generar buttons only open their panel when DatosConta ends up true.
' Every method here shares the form-level conn, cmd, rdr, myTrans, msg, style and title, so each
' query must close its reader before the next one runs.
Imports System.Data.SqlServerCe
Imports System.Security.Cryptography
Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms

    Private Sub TextBoxLocalidadConta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLocalidadConta.TextChanged
        ' Green once the trimmed locality has 4 or more characters, the same minimum
        ' VerificarConta applies to CONLOC; e.g. "  Azul " trims to 4 and turns green.
        If Len(Trim(TextBoxLocalidadConta.Text)) >= 4 Then
            TextBoxLocalidadConta.BackColor = Color.PaleGreen
        Else
            TextBoxLocalidadConta.BackColor = Color.PaleVioletRed
        End If
    End Sub
    
    ''' <summary>
    ''' One handler serves both boxes, so it reads Text and BackColor through sender rather than a
    ''' named control.
    ''' </summary>
    Private Sub TextBoxRazonSocialConta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxRazonSocialConta.TextChanged, TextBoxDireccionConta.TextChanged
        ' Name and address need at least 8 characters after trimming, as VerificarConta requires.
        If Len(Trim(sender.Text)) >= 8 Then
            sender.BackColor = Color.PaleGreen
        Else
            sender.BackColor = Color.PaleVioletRed
        End If
    End Sub

    ''' <summary>
    ''' Stores the five firm values in their Dominios rows, then checks them as the other panels do:
    ''' invalid data keep the panel open with MensajeErrorEstudioContable, valid data close it.
    ''' </summary>
    Private Sub ButtonModificaConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModificaConta.Click
        ' Each row pairs a Dominios key with the text box that feeds it; UBound on this 5x2 array
        ' gives the first dimension's bound, 4, so the loop below runs five times.
        Dim Valores As String(,) = {{"CONAPE", TextBoxRazonSocialConta.Text}, {"CONDOM", TextBoxDireccionConta.Text}, {"CONLOC", TextBoxLocalidadConta.Text},
                                    {"CONTEL", TextBoxTelefonoConta.Text}, {"CONMAIL", TextBoxMailConta.Text}}
        ' All five updates share one transaction, so the rows are committed together; an IdDominio
        ' with no row just updates zero rows without an error.
        myTrans = conn.BeginTransaction()
        For V As Integer = 0 To UBound(Valores)
            ' A new command is built per row because cmd is a shared field and its parameters
            ' would otherwise pile up across iterations.
            cmd = New SqlCeCommand("UPDATE Dominios SET DatoTexto = @DatoTexto WHERE IdDominio = @IdDominio", conn)
            cmd.Parameters.AddWithValue("@DatoTexto", Valores(V, 1))
            cmd.Parameters.AddWithValue("@IdDominio", Valores(V, 0))
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
        Next
        ' Immediate mode flushes the commit to the database file before the check below re-reads
        ' the same rows.
        myTrans.Commit(CommitMode.Immediate)

        ' The check reads back what was just stored, not the text boxes, so the result matches
        ' what the other panels will see.
        VerificarConta()
        If Not DatosConta Then
            msg = MensajeErrorEstudioContable
            style = MsgBoxStyle.OkOnly
            title = "Verificar datos"
            MsgBox(msg, style, title)
        Else
            ' Saving valid data returns to the menu the same way the close button does.
            ActivaBarra()
        End If
    End Sub

    ''' <summary>
    ''' Closing never validates; the other menu buttons do that before they open their panels.
    ''' </summary>
    Private Sub ButtonContaCierra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonContaCierra.Click
        ActivaBarra()
    End Sub

    Private Sub TextBoxTelefonoConta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxTelefonoConta.KeyPress
        ' Upper-cases every key before the tests below.
        e.KeyChar = UCase(e.KeyChar)
        ' Enter moves on to the mail box, giving a fixed order: phone, mail, then the save button.
        If e.KeyChar = Chr(Keys.Enter) Then
            TextBoxMailConta.Focus()
        End If
        ' Blanks quote, semicolon and comma so they never reach the stored phone text.
        If e.KeyChar = "'" Then
            e.KeyChar = ""
        End If
        If e.KeyChar = ";" Then
            e.KeyChar = ""
        End If
        If e.KeyChar = "," Then
            e.KeyChar = ""
        End If
    End Sub
    
    Private Sub TextBoxTelefonoConta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTelefonoConta.TextChanged
        Dim TelefonoReplace As String
        ' Spaces and dashes are ignored for the colour, e.g. "555 12-34" becomes "5551234": 7
        ' characters and numeric, so green; "555-12" leaves 5 and stays red.
        TelefonoReplace = Replace(Replace(TextBoxTelefonoConta.Text, " ", ""), "-", "")
        If Len(TelefonoReplace) >= 7 Then
            If IsNumeric(TelefonoReplace) Then
                TextBoxTelefonoConta.BackColor = Color.PaleGreen
            Else
                TextBoxTelefonoConta.BackColor = Color.PaleVioletRed
            End If
        Else
            TextBoxTelefonoConta.BackColor = Color.PaleVioletRed
        End If
    End Sub
    
    Private Sub TextBoxMailConta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxMailConta.KeyPress
        ' Enter moves focus to the save button, so Enter in mail then Enter again saves.
        If e.KeyChar = Chr(Keys.Enter) Then
            ButtonModificaConta.Focus()
        End If
        ' Quote, comma and space are blanked, so an address can't contain them.
        If e.KeyChar = "'" Then
            e.KeyChar = ""
        End If
        If e.KeyChar = "," Then
            e.KeyChar = ""
        End If
        If e.KeyChar = " " Then
            e.KeyChar = ""
        End If
    End Sub
    
    Private Sub TextBoxMailConta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxMailConta.TextChanged
        ' An empty or blank box is red without calling validar_Mail, so a mail address is
        ' mandatory.
        If Len(Trim(TextBoxMailConta.Text)) > 0 Then
            If validar_Mail(TextBoxMailConta.Text) Then
                TextBoxMailConta.BackColor = Color.PaleGreen
            Else
                TextBoxMailConta.BackColor = Color.PaleVioletRed
            End If
        Else
            TextBoxMailConta.BackColor = Color.PaleVioletRed
        End If
    End Sub
    
    Private Sub GroupBoxEmpleados_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBoxEmpleados.Enter
        
    End Sub
    
    ''' <summary>
    ''' Opens the companies panel only when all five firm values stored in Dominios pass
    ''' VerificarConta; otherwise it shows the error text and leaves the menu active.
    ''' </summary>
    Private Sub ButtonEmpresas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEmpresas.Click
        VerificarConta()
        If Not DatosConta Then
            msg = MensajeErrorEstudioContable
            style = MsgBoxStyle.OkOnly
            title = "Verificar datos"
            MsgBox(msg, style, title)
        Else
            DesactivaBarra()
            ' Every panel is placed at the same 4, 208 position with size 768 x 540, and the
            ' others are hidden, so exactly one panel shows at a time.
            GroupBoxEmpresa.Top = 4
            GroupBoxEmpresa.Left = 208
            GroupBoxEmpresa.Width = 768
            GroupBoxEmpresa.Height = 540
            GroupBoxEmpresa.Visible = True
            GroupBoxEmpleados.Visible = False
            GroupBoxGeneracion.Visible = False
            GroupBoxEstudioContable.Visible = False
            ' The flag is set only while PreparaGroupBoxEmpresa runs and is cleared right after
            ' it.
            IniciaGroupEmpresa = True
            PreparaGroupBoxEmpresa()
            IniciaGroupEmpresa = False
        End If
    End Sub
    
    ''' <summary>
    ''' Same gate and layout as the companies button, for the employees panel.
    ''' </summary>
    Private Sub ButtonEmpleados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEmpleados.Click
        VerificarConta()
        If Not DatosConta Then
            msg = MensajeErrorEstudioContable
            style = MsgBoxStyle.OkOnly
            title = "Verificar datos"
            MsgBox(msg, style, title)
        Else
            DesactivaBarra()
            GroupBoxEmpleados.Top = 4
            GroupBoxEmpleados.Left = 208
            GroupBoxEmpleados.Width = 768
            GroupBoxEmpleados.Height = 540
            GroupBoxEmpleados.Visible = True
            GroupBoxEmpresa.Visible = False
            GroupBoxGeneracion.Visible = False
            GroupBoxEstudioContable.Visible = False
            ' The flag is true only for the duration of PreparaGroupBoxEmpleado.
            IniciaGroupEmpleado = True
            PreparaGroupBoxEmpleado()
            IniciaGroupEmpleado = False
        End If
    End Sub
    
    ''' <summary>
    ''' Skips VerificarConta, since this is the panel where the firm's details are entered and
    ''' corrected.
    ''' </summary>
    Private Sub ButtonDatosConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDatosConta.Click
        DesactivaBarra()
        GroupBoxEstudioContable.Top = 4
        GroupBoxEstudioContable.Left = 208
        GroupBoxEstudioContable.Width = 768
        GroupBoxEstudioContable.Height = 540
        GroupBoxEstudioContable.Visible = True
        GroupBoxEmpleados.Visible = False
        GroupBoxEmpresa.Visible = False
        GroupBoxGeneracion.Visible = False
        ' The flag is true only while PreparaGroupBoxConta loads the panel.
        IniciaGroupConta = True
        PreparaGroupBoxConta()
        IniciaGroupConta = False
    End Sub
    
    ''' <summary>
    ''' Same gate and layout as the other panels, for the generation panel.
    ''' </summary>
    Private Sub ButtonGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGenerar.Click
        VerificarConta()
        If Not DatosConta Then
            msg = MensajeErrorEstudioContable
            style = MsgBoxStyle.OkOnly
            title = "Verificar datos"
            MsgBox(msg, style, title)
        Else
            DesactivaBarra()
            GroupBoxGeneracion.Top = 4
            GroupBoxGeneracion.Left = 208
            GroupBoxGeneracion.Width = 768
            GroupBoxGeneracion.Height = 540
            GroupBoxGeneracion.Visible = True
            GroupBoxEmpresa.Visible = False
            GroupBoxEmpleados.Visible = False
            GroupBoxEstudioContable.Visible = False
            ' The flag is true only during PreparaGroupBoxGenerar.
            IniciaGroupGenerar = True
            PreparaGroupBoxGenerar()
            IniciaGroupGenerar = False
        End If
    End Sub
    
    Private Sub ButtonDescargaActualizaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDescargaActualizaciones.Click
        ' Opens as a modal dialog, so this click handler waits until the dialog is closed.
        My.Forms.FormActualizaciones.ShowDialog()
    End Sub
    
    ''' <summary>
    ''' Sets DatosConta by reading each firm row in turn and stops at the first value that fails.
    ''' The rules are: not NULL, not blank, name and address at least 8 characters, locality at
    ''' least 4, phone at least 7 digits after removing spaces and dashes, and a mail of at least 4
    ''' characters that validar_Mail accepts.
    ''' </summary>
    Private Sub VerificarConta()
        '' verificamos  que tengamos cargados todos los datos del estudio contable
        ' verificamos cuit
        DatosConta = True
        ' Each row must exist, because Item is read straight after Read.
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONAPE'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            DatosConta = False
        Else
            ' The blank test trims, but the length tests below count the stored value as it is.
            If Trim(rdr.Item("DatoTexto")) = "" Then
                DatosConta = False
            Else
                If Len(rdr.Item("DatoTexto")) < 8 Then
                    DatosConta = False
                End If
            End If
        End If
        ' The reader is closed before exiting so the shared rdr and conn are free for the next
        ' query.
        rdr.Close()
        If Not DatosConta Then
            Exit Sub
        End If
        ' verificamos dom
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONDOM'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            DatosConta = False
        Else
            If Trim(rdr.Item("DatoTexto")) = "" Then
                DatosConta = False
            Else
                If Len(rdr.Item("DatoTexto")) < 8 Then
                    DatosConta = False
                End If
            End If
        End If
        rdr.Close()
        If Not DatosConta Then
            Exit Sub
        End If
        'verificamos loc
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONLOC'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            DatosConta = False
        Else
            If Trim(rdr.Item("DatoTexto")) = "" Then
                DatosConta = False
            Else
                If Len(rdr.Item("DatoTexto")) < 4 Then
                    DatosConta = False
                End If
            End If
        End If
        rdr.Close()
        If Not DatosConta Then
            Exit Sub
        End If
        ' verificamos tel
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONTEL'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            DatosConta = False
        Else
            If Trim(rdr.Item("DatoTexto")) = "" Then
                DatosConta = False
            Else
                ' Spaces and dashes are removed before both tests, so "555-1234" is
                ' accepted and "55-5-12" (5 digits) is not, as while typing.
                Dim TelefonoSinEspacios As String = Replace(Replace(rdr.Item("DatoTexto"), " ", ""), "-", "")
                If Len(TelefonoSinEspacios) < 7 Then
                    DatosConta = False
                Else
                    If Not IsNumeric(TelefonoSinEspacios) Then
                        DatosConta = False
                    End If
                End If
            End If
        End If
        rdr.Close()
        If Not DatosConta Then
            Exit Sub
        End If
        ' verificamos mail
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONMAIL'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            DatosConta = False
        Else
            If Trim(rdr.Item("DatoTexto")) = "" Then
                DatosConta = False
            Else
                If Len(rdr.Item("DatoTexto")) < 4 Then
                    DatosConta = False
                Else
                    ' Only here is DatosConta set from another result; all earlier checks can only
                    ' turn it false.
                    DatosConta = validar_Mail(rdr.Item("DatoTexto"))
                End If
            End If
        End If
        rdr.Close()
        If Not DatosConta Then
            Exit Sub
        End If

        'termino de verificar todos los datos
    End Sub
    
    ''' <summary>
    ''' Reads the firm's details and sends them to the server together with the company shown in the
    ''' generation panel. Name, address and locality go through Codificar. Phone and mail are sent
    ''' as stored; every value is escaped for the query string.
    ''' </summary>
    Private Sub ChequearEmpresa()
        ' Holds the server's reply text, which is mapped to msg below.
        Dim respuestaws As String
        ' obtenermos los datos del estudio contable
        Dim MAPENOM As String
        Dim MAPEDOM As String
        Dim MAPELOC As String
        Dim MAPETEL As String
        Dim MAPEML As String
        
        ' A NULL value in any of these five rows becomes an empty string instead of failing.
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONAPE'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            MAPENOM = ""
        Else
            MAPENOM = rdr.Item("DatoTexto")
        End If
        rdr.Close()
        ' Encoded here, and only once: it is passed straight to EscapeDataString in the URL below.
        MAPENOM = Codificar(MAPENOM)
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONDOM'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            MAPEDOM = ""
        Else
            MAPEDOM = rdr.Item("DatoTexto")
        End If
        rdr.Close()
        MAPEDOM = Codificar(MAPEDOM)
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONLOC'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            MAPELOC = ""
        Else
            MAPELOC = rdr.Item("DatoTexto")
        End If
        rdr.Close()
        MAPELOC = Codificar(MAPELOC)
        ' Phone and mail skip Codificar and go into the URL only escaped.
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONTEL'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            MAPETEL = ""
        Else
            MAPETEL = rdr.Item("DatoTexto")
        End If
        rdr.Close()
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONMAIL'", conn)
        rdr = cmd.ExecuteReader
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            MAPEML = ""
        Else
            MAPEML = rdr.Item("DatoTexto")
        End If
        rdr.Close()

        
        ' Builds a GET to the okempresa endpoint on Xml_webserver and Xml_port. The company comes
        ' from the generation panel's labels and the TextDomicilio and TextLocalidad values, each
        ' encoded with Codificar then escaped; the firm's five values follow.
        respuestaws = WRequest(Xml_webserver & ":" & Xml_port & "/okempresa?empresa_id=" & LabelCUITGenera.Text & "&nombre_id=" & Uri.EscapeDataString(Codificar(LabelDescripcionGenera.Text)) & "&domicilio_id=" & Uri.EscapeDataString(Codificar(TextDomicilio)) & "&localidad_id=" & Uri.EscapeDataString(Codificar(TextLocalidad)) & "&estudiocontable=" & Uri.EscapeDataString(MAPENOM) & "&domiciliocontable=" & Uri.EscapeDataString(MAPEDOM) & "&localidadcontable=" & Uri.EscapeDataString(MAPELOC) & "&telefonocontable=" & Uri.EscapeDataString(MAPETEL) & "&mailcontable=" & Uri.EscapeDataString(MAPEML), "GET", "")
        ' The reply is compared as whole text: "ok" is a new record, "existe" means it was already
        ' there, and anything else gets code e008.
        If respuestaws = "ok" Then
            msg = "Se dio bien de alta"
        Else
            If respuestaws = "existe" Then
                msg = "ya existia"
            Else
                msg = "No se pudo ingresar" & vbCr & "Codigo error e008"
            End If
        End If
    End Sub
    
    Private Sub TabControlGenerar_Selecting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControlGenerar.Selecting
        '' para que no quede seleccionado automaticamente el primer empleado
        If TabControlGenerar.SelectedIndex = 1 Then
            DataGridViewDeclaras.ClearSelection()
        End If
    End Sub
    
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Prints the receipt through ImprimirComprobante.
        ImprimirComprobante()
    End Sub
    
    Private Sub ButtonAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAyuda.Click
        ' The manual is expected as a PDF inside the PathDescargar folder.
        AbrirDocumento(PathDescargar & "\Manual Aplicativo CYSALOR Mivavik.pdf")
    End Sub
    
    ''' <summary>
    ''' Click is raised after Checked has toggled, so Checked already holds the user's new choice.
    ''' </summary>
    Private Sub CheckBoxCalculaPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxCalculaPorcentaje.Click
        If CheckBoxCalculaPorcentaje.Checked Then
            myTrans = conn.BeginTransaction()
            ' Stores 'S' in the PORAUT row and mirrors it in CalculaPorcentaje, so the saved
            ' setting and the in-memory flag stay in step.
            cmd = New SqlCeCommand("UPDATE Dominios SET DatoTexto = 'S' WHERE IdDominio = 'PORAUT'", conn)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)
            CalculaPorcentaje = True
        Else
            myTrans = conn.BeginTransaction()
            ' Unchecked stores 'N' and clears the flag the same way.
            cmd = New SqlCeCommand("UPDATE Dominios SET DatoTexto = 'N' WHERE IdDominio = 'PORAUT'", conn)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            myTrans.Commit(CommitMode.Immediate)
            CalculaPorcentaje = False
        End If
    End Sub
    
    Private Sub FormPrincipal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        
    End Sub
    
    Private Sub TextBoxAporte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxAporte.KeyDown
        
    End Sub
    
    Private Sub ButtonModificarEmpleado_ContextMenuChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModificarEmpleado.ContextMenuChanged
        
    End Sub
    
    Private Sub MaskedTextBoxPeriodo_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MaskedTextBoxPeriodo.MaskInputRejected
        
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit dispose and only if the designer created
            ' the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Called in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
