' Works out second-due-date interest on the declaration rows and sends the declaration to a web
' service. Changing the second-due-date picker rewrites each on-screen row's Intereses through
' GrabarIntereses, or sets it to zero when the date comes back to the first due date. The generate
' button stores the chosen due date in Envios, recalculates interest when needed, and builds a
' '|'- and '{'-delimited text of the employee rows in GeneraInfoEnvio. That text goes out in one
' GET request, or in pieces once it passes 1000 characters. Only an "ok" reply records the sending
' order through ActualizaEnvio and prints. The methods pass values through shared form fields
' (cmd, rdr, conn, InfoEnvio, UltimoEnvio, msg), so GeneraInfoEnvio must run before the senders,
' and BuscarUltimoEnvio before ActualizaEnvio.
Imports System.Data.SqlServerCe
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Drawing.Bitmap
Imports PdfSharp

Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when neither loading flag is set and the date differs from the last one
    ''' calculated. A date before the first due date is clamped by setting MinDate and Value to it;
    ''' setting Value raises this handler again, and at the first due date the interest is removed.
    ''' AnteriorFechaSegundoVenc changes only after a calculation, so picking that same date again
    ''' does nothing.
    ''' </summary>
    Private Sub DateTimePickerSegundoVencimiento_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerSegundoVencimiento.ValueChanged
        If Not CargandoVencimientos Then
            If DateTimePickerSegundoVencimiento.Value.Date <> AnteriorFechaSegundoVenc Then
                If DateTimePickerSegundoVencimiento.Value.Date < DateValue(LabelFechaVencimiento.Text) Then
                    DateTimePickerSegundoVencimiento.MinDate = DateValue(LabelFechaVencimiento.Text)
                    DateTimePickerSegundoVencimiento.Value = DateValue(LabelFechaVencimiento.Text)
                End If
                If Not CargandoGrillaDeclara Then
                    If DateTimePickerSegundoVencimiento.Value.Date > DateValue(LabelFechaVencimiento.Text) Then
                        DateTimePickerSegundoVencimiento.ShowUpDown = True
                        ToolStripStatusLabel4.Text = "      Calculando !!!!!"
                        CambiaSegundoVenc = True
                        ' DoEvents lets the status text paint before the database update blocks
                        ' the UI thread.
                        Application.DoEvents()
                        CalcularIntereses()
                        ToolStripStatusLabel4.Text = ""
                        DateTimePickerSegundoVencimiento.ShowUpDown = False
                        CambiaSegundoVenc = False
                        AnteriorFechaSegundoVenc = DateTimePickerSegundoVencimiento.Value.Date
                    Else
                        SacaIntereses()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Interest for paying on the second due date: each row of the company, period and type on
    ''' screen gets (Aporte + Cuota + Otros) x TasaInteres / 100 x days late / 30, rounded to cents,
    ''' the days counted from the first due date.
    ''' </summary>
    Private Sub CalcularIntereses()
        ' Example: TasaInteres 3 and 15 days from VencimientoOriginal to the picked date give 3 /
        ' 100 * 15 / 30 = 0.015, so a row with Aporte + Cuota + Otros of 1000 gets Intereses
        ' 15.00. A picked date earlier than VencimientoOriginal makes DateDiff, and so the factor,
        ' negative.
        GrabarIntereses(TasaInteres / 100 * DateDiff(DateInterval.Day, VencimientoOriginal, DateTimePickerSegundoVencimiento.Value.Date) / 30)
    End Sub

    ''' <summary>
    ''' Back to the first due date: the interest of the rows on screen is removed.
    ''' </summary>
    Private Sub SacaIntereses()
        GrabarIntereses(0)
    End Sub

    ''' <summary>
    ''' Intereses = (Aporte + Cuota + Otros) x Factor for the rows on screen; the grid and totals are reloaded.
    ''' </summary>
    Private Sub GrabarIntereses(ByVal Factor As Double)
        ' Rounding happens per row in SQL, so CargarGrillaDeclara reloads values already at two
        ' decimals. A Factor of 0 sets Intereses to 0 on every matching row.
        cmd = New SqlCeCommand("UPDATE Declaras SET Intereses = ROUND((Aporte + Cuota + Otros) * @Factor, 2) WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = @Tipo", conn)
        cmd.Parameters.AddWithValue("@Factor", Factor)
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        ' Tipo is "O" when the original radio button is checked and "R" otherwise; every query in
        ' this class keys Declaras and Envios the same way.
        cmd.Parameters.AddWithValue("@Tipo", IIf(RadioButtonOriginal.Checked, "O", "R"))
        cmd.ExecuteNonQuery()
        CargarGrillaDeclara()
    End Sub

    ''' <summary>
    ''' UltimoEnvio becomes the order number of this sending: 1 when Envios has no sending for the
    ''' company, period and type, else the last one's order plus 1.
    ''' </summary>
    Private Sub BuscarUltimoEnvio()
        cmd = New SqlCeCommand("SELECT Orden FROM Envios WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = @Tipo", conn)
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        cmd.Parameters.AddWithValue("@Tipo", IIf(RadioButtonOriginal.Checked, "O", "R"))
        rdr = cmd.ExecuteReader()
        ' Only the first returned row is read, and a NULL Orden counts as no sending. Example: a
        ' stored Orden of 2 makes UltimoEnvio 3.
        If rdr.Read() AndAlso Not IsDBNull(rdr.Item("Orden")) Then
            UltimoEnvio = rdr.Item("Orden") + 1
        Else
            UltimoEnvio = 1
        End If
    End Sub

    ''' <summary>
    ''' Records the sending the server accepted: its order and the second due date, with 20010101
    ''' standing for the first as ButtonGeneraDeclara_Click stores it. The row is added when missing.
    ''' </summary>
    Private Sub ActualizaEnvio()
        ' The UPDATE and the possible INSERT share one transaction. CommitMode.Immediate flushes
        ' the commit to the database file at once.
        myTrans = conn.BeginTransaction()
        cmd = New SqlCeCommand("UPDATE Envios SET Orden = @Orden, SegundoVencimiento = @SegundoVencimiento WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = @Tipo", conn)
        cmd.Parameters.AddWithValue("@Orden", UltimoEnvio)
        cmd.Parameters.AddWithValue("@SegundoVencimiento", IIf(RadioButtonSegundoVencimiento.Checked, Format(DateTimePickerSegundoVencimiento.Value, "yyyyMMdd"), "20010101"))
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        cmd.Parameters.AddWithValue("@Tipo", IIf(RadioButtonOriginal.Checked, "O", "R"))
        cmd.Transaction = myTrans
        ' Zero affected rows means there is no Envios row yet. The command keeps its parameters
        ' and transaction when CommandText changes, so the INSERT reuses the same values.
        If cmd.ExecuteNonQuery() = 0 Then
            cmd.CommandText = "INSERT INTO Envios (Empresa, Periodo, Tipo, SegundoVencimiento, Orden) VALUES (@Empresa, @Periodo, @Tipo, @SegundoVencimiento, @Orden)"
            cmd.ExecuteNonQuery()
        End If
        myTrans.Commit(CommitMode.Immediate)
    End Sub

    ''' <summary>
    ''' Stops with a notice when the deposit total is zero. The chosen due date is written to any
    ''' existing Envios row before sending. When no row exists, this update touches nothing and
    ''' ActualizaEnvio inserts the row after an accepted sending. Interest is recomputed unless the
    ''' first due date is chosen, so the amounts sent match the picker. An empty InfoEnvio
    ''' afterwards means GeneraInfoEnvio found incomplete employee data.
    ''' </summary>
    Private Sub ButtonGeneraDeclara_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGeneraDeclara.Click
        If CDec(LabeTotalDeposito.Text) = 0 Then
            msg = "Cargue los datos de aportes a los empleados"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de control"
            MsgBox(msg, style, title)
            Exit Sub
        End If
        If RadioButtonSegundoVencimiento.Checked Then
            cmd = New SqlCeCommand("UPDATE Envios SET SegundoVencimiento = '" & Format(DateValue(DateTimePickerSegundoVencimiento.Text), "yyyyMMdd") & "' WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'", conn)
        Else
            cmd = New SqlCeCommand("UPDATE Envios SET SegundoVencimiento = '20010101' WHERE Empresa = @Empresa AND Periodo = @Periodo AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "'", conn)
        End If
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        cmd.ExecuteNonQuery()
        If Not RadioButtonPrimerVencimiento.Checked Then
            CalcularIntereses()
        End If
        GeneraInfoEnvio()
        If InfoEnvio = "" Then
            msg = "Complete todos los datos de los empleados"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de control"
            MsgBox(msg, style, title)
            Exit Sub
        End If
        ' A declaration longer than one 1000-character piece goes in parts.
        Dim resp As String = If(Len(InfoEnvio) > 1000, EnviaInfoWebServiceLarge(), EnviaInfoWebService())
        If resp = "ok" Then
            ImprimirComprobante()
        End If
    End Sub
    ''' <summary>
    ''' Builds InfoEnvio in two passes over the same join, ordered by name. The first pass only
    ''' checks the rows. The second writes one record per row and sums the remuneration totals,
    ''' which are reset to zero first.
    ''' </summary>
    Private Sub GeneraInfoEnvio()
        Dim DomiEmp As String = ""
        Dim LocalidadEmp As String = ""
        Dim NombreEmp As String = ""

        InfoEnvio = ""
        TotalRemuneracionAfiliados = 0
        TotalRemuneracionEmpleados = 0
        cmd = New SqlCeCommand("SELECT CUIL, NombreApellido, Sexo, Domicilio, Localidad, Categoria FROM Declaras INNER JOIN Empleados ON Empleados.IdEmpleado = Declaras.Empleado WHERE Declaras.Empresa = @Empresa AND Periodo = @Periodo  AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "' ORDER BY NombreApellido", conn)
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        Using rr As SqlCeDataReader = cmd.ExecuteReader()
            Do While rr.Read()
                ' Returning here leaves InfoEnvio empty; the caller reads that as incomplete
                ' employee data.
                If Trim(rr("nombreapellido")) = "" Then Exit Sub
                If Trim(rr("Sexo")) = "" Then Exit Sub
                If Trim(rr("Domicilio")) = "" Then Exit Sub
                If Trim(rr("Localidad")) = "" Then Exit Sub
                If rr("categoria") = 0 Then Exit Sub
            Loop
        End Using

        ' Money columns are multiplied by 100 in SQL so they travel as whole cents. Example:
        ' Remuneracion 1234.56 becomes 123456, and Format writes it as "0000123456", zero-padded
        ' to ten digits.
        cmd = New SqlCeCommand("SELECT CUIL, NombreApellido AS Nombre, Sexo, Domicilio, Localidad, Categoria, FechaIngreso, ( Remuneracion * 100) AS Remuneracion, ( Aporte * 100) AS aporte, ( Cuota * 100 ) as Cuota, ( Intereses * 100 ) as Intereses, ( Otros * 100 ) As Otros FROM Declaras INNER JOIN Empleados ON Empleados.IdEmpleado = Declaras.Empleado WHERE Declaras.Empresa = @Empresa AND Periodo = @Periodo  AND Tipo = '" & IIf(RadioButtonOriginal.Checked, "O", "R") & "' ORDER BY NombreApellido", conn)
        cmd.Parameters.AddWithValue("@Empresa", IdEmpresa)
        cmd.Parameters.AddWithValue("@Periodo", MaskedTextBoxPeriodo.Text)
        Dim r As SqlCeDataReader = cmd.ExecuteReader()
        Do While r.Read()
            NombreEmp = Codificar(Trim(r("nombre")))
            DomiEmp = Codificar(Trim(r("domicilio")))
            LocalidadEmp = Codificar(Trim(r("localidad")))
            If InfoEnvio = "" Then
                ' The text travels in a GET query string: it is escaped where it is sent.
                InfoEnvio = r("cuil") & "|" & NombreEmp & "|" & r("Sexo") & "|" & DomiEmp & "|" & LocalidadEmp & "|" & r("categoria") & "|" & r("FechaIngreso") & "|" & Format(r("Remuneracion"), "0000000000") & "|" & Format(r("Aporte"), "0000000000") & "|" & Format(r("Cuota"), "0000000000") & "|" & Format(r("Otros"), "0000000000") & "|" & Format(r("Intereses"), "0000000000")
            Else
                ' Records are joined by '{' and fields by '|'. The field order is cuil, name, sex,
                ' address, locality, category, hire date, remuneration, aporte, cuota, otros and
                ' intereses; intereses comes last although the query lists it before otros.
                InfoEnvio = InfoEnvio & "{" & r("cuil") & "|" & NombreEmp & "|" & r("Sexo") & "|" & DomiEmp & "|" & LocalidadEmp & "|" & r("categoria") & "|" & r("FechaIngreso") & "|" & Format(r("Remuneracion"), "0000000000") & "|" & Format(r("Aporte"), "0000000000") & "|" & Format(r("Cuota"), "0000000000") & "|" & Format(r("Otros"), "0000000000") & "|" & Format(r("Intereses"), "0000000000")
            End If
            ' Totals go back to currency units. The affiliates total adds only rows with a
            ' non-zero Cuota: rows of 500 (Cuota 0) and 800 (Cuota 20) give 1300 for employees and
            ' 800 for affiliates.
            TotalRemuneracionEmpleados += (r("Remuneracion") / 100)
            If r("Cuota") <> 0 Then
                TotalRemuneracionAfiliados += (r("Remuneracion") / 100)
            End If
        Loop
        r.Read()
        r.Close()
        ' The closing '{' ends the last record as well; with no rows at all, InfoEnvio becomes "{"
        ' alone.
        InfoEnvio = InfoEnvio & "{"
    End Sub

    ''' <summary>
    ''' Marks the uppercase accented vowels, Ñ and Ü with ~letter^ sequences: "MUÑOZ" becomes
    ''' "MU~N^OZ" and "ÜBER" becomes "~D^BER". Replace compares binary by default, so lowercase
    ''' forms stay as they are.
    ''' </summary>
    Private Function Codificar(ByVal QueTexto As String) As String
        QueTexto = Replace(QueTexto, "Á", "~A^")
        QueTexto = Replace(QueTexto, "É", "~E^")
        QueTexto = Replace(QueTexto, "Í", "~I^")
        QueTexto = Replace(QueTexto, "Ó", "~O^")
        QueTexto = Replace(QueTexto, "Ú", "~U^")
        QueTexto = Replace(QueTexto, "Ñ", "~N^")
        QueTexto = Replace(QueTexto, "Ü", "~D^")

        Return QueTexto

    End Function
    ''' <summary>
    ''' Sends the whole declaration in one request. The due date sent is the first-due-date label or
    ''' the picker, formatted yyyy/MM/dd. The order number comes from BuscarUltimoEnvio, and
    ''' ActualizaEnvio stores it only on "ok". Three known error replies map to d002, c005 and c017,
    ''' and any other reply shows e008. The raw reply is returned for the caller's check.
    ''' </summary>
    Private Function EnviaInfoWebService() As String
        Dim rtado As String

        Dim Para_Vencimiento As String
        If RadioButtonPrimerVencimiento.Checked Then
            Para_Vencimiento = Format(DateValue(LabelFechaVencimiento.Text), "yyyy/MM/dd")
        Else
            Para_Vencimiento = Format(DateTimePickerSegundoVencimiento.Value, "yyyy/MM/dd")
        End If

        ChequearEmpresa()
        BuscarUltimoEnvio()

        Dim OrdenDeclara As Integer = UltimoEnvio

        Application.DoEvents()
        ' With ExcludePromptAndLiterals, Text gives only the typed characters, without the mask
        ' separators. The setting is not reset here, so ActualizaEnvio's later reads of
        ' MaskedTextBoxPeriodo.Text get the same form.
        MaskedTextBoxPeriodo.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        rtado = WRequest(Xml_webserver & ":" & Xml_port & "/declara20?cuit=" & LabelCUITGenera.Text & "&periodo=" & MaskedTextBoxPeriodo.Text & "&tipo=" & IIf(RadioButtonOriginal.Checked, "O", "R") & "&orden=" & OrdenDeclara & "&fechavencimiento=" & Para_Vencimiento & "&datos=" & Uri.EscapeDataString(InfoEnvio) & "&canemp=" & LabelEmpleadosDeclara.Text & "&aporteemp=" & LabelTotalAporte.Text * 100 & "&aporteafi=" & LabelTotalCuota.Text * 100 & "&versionapp=" & Replace(My.Application.Info.Version.ToString, ".", ""), "GET", "")

        If rtado = "ok" Then
            msg = "La transmisión se realizo. Se procede a imprimir el cupón de pago"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de transacción"
            MsgBox(msg, style, title)
            ActualizaEnvio()
        Else
            If rtado = "dif el monto de aportes" Then
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error d002"
            ElseIf rtado = "can emp dif" Then
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error c005"
            ElseIf rtado = "int negativos" Then
                msg = "Verifique la version de su aplicativo" & vbCr & "Codigo error c017"
            Else
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error e008"
            End If
            style = MsgBoxStyle.OkOnly
            title = "Aviso de transacción"
            MsgBox(msg, style, title)
        End If
        Return rtado
    End Function

    ''' <summary>
    ''' Sends a large payload in three steps: iniciarpartsdd opens a set of parts for the CUIT,
    ''' period and order number; ingresapartsdd receives each piece; declaralarge20 closes the set
    ''' with the totals. A reply other than "ok" in the first two steps shows l001 or l002 and
    ''' returns that reply at once. No later step then runs, and the caller prints nothing.
    ''' </summary>
    Private Function EnviaInfoWebServiceLarge() As String

        Dim Para_Vencimiento As String
        If RadioButtonPrimerVencimiento.Checked Then
            Para_Vencimiento = Format(DateValue(LabelFechaVencimiento.Text), "yyyy/MM/dd")
        Else
            Para_Vencimiento = Format(DateTimePickerSegundoVencimiento.Value, "yyyy/MM/dd")
        End If

        ChequearEmpresa()
        BuscarUltimoEnvio()

        Dim OrdenDeclara As Integer = UltimoEnvio

        Application.DoEvents()
        MaskedTextBoxPeriodo.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        ' The same order number identifies this set of parts in all three requests and is what
        ' ActualizaEnvio later stores.
        Dim rtado As String = WRequest(Xml_webserver & ":" & Xml_port & "/iniciarpartsdd?cuit=" & LabelCUITGenera.Text & "&periodo=" & MaskedTextBoxPeriodo.Text & "&envio=" & OrdenDeclara & "", "GET", "")
        If rtado <> "ok" Then
            msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error l001"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de transacción"
            MsgBox(msg, style, title)
            Return rtado
        Else
            msg = "Se inicio bien la tabla partsdetalledeclara"
        End If
        Dim PedazoInfoEnvio As String = InfoEnvio
        Do Until Trim(PedazoInfoEnvio) = ""
            ' Mid is 1-based. A 2500-character payload goes out as pieces of 1000, 1000 and 500
            ' characters, each escaped whole. The loop ends when the remainder trims to empty.
            InfoEnvio = Mid(PedazoInfoEnvio, 1, 1000)
            Application.DoEvents()
            MaskedTextBoxPeriodo.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
            rtado = WRequest(Xml_webserver & ":" & Xml_port & "/ingresapartsdd?cuit=" & LabelCUITGenera.Text & "&periodo=" & MaskedTextBoxPeriodo.Text & "&envio=" & OrdenDeclara & "&parteenvio=" & Uri.EscapeDataString(InfoEnvio) & "", "GET", "")
            If rtado <> "ok" Then
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error l002"
                style = MsgBoxStyle.OkOnly
                title = "Aviso de transacción"
                MsgBox(msg, style, title)
                Return rtado
            Else
                msg = "se ingreso una parte"
            End If
            ' Mid from position 1001 returns an empty string once the remainder is 1000 characters
            ' or shorter.
            PedazoInfoEnvio = Mid(PedazoInfoEnvio, 1001)
        Loop
        Application.DoEvents()
        MaskedTextBoxPeriodo.TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
        rtado = WRequest(Xml_webserver & ":" & Xml_port & "/declaralarge20?cuit=" & LabelCUITGenera.Text & "&periodo=" & MaskedTextBoxPeriodo.Text & "&tipo=" & IIf(RadioButtonOriginal.Checked, "O", "R") & "&orden=" & OrdenDeclara & "&fechavencimiento=" & Para_Vencimiento & "&datos=" & Uri.EscapeDataString(InfoEnvio) & "&canemp=" & LabelEmpleadosDeclara.Text & "&aporteemp=" & LabelTotalAporte.Text * 100 & "&aporteafi=" & LabelTotalCuota.Text * 100 & "&versionapp=" & Replace(My.Application.Info.Version.ToString, ".", ""), "GET", "")
        ' The reply handling matches EnviaInfoWebService: only "ok" records the sending through
        ' ActualizaEnvio, and every other reply maps to an error code.
        If rtado = "ok" Then
            msg = "La transmisión se realizo. Se procede a imprimir el cupón de pago"
            style = MsgBoxStyle.OkOnly
            title = "Aviso de transacción"
            MsgBox(msg, style, title)
            ActualizaEnvio()
        Else
            If rtado = "dif el monto de aportes" Then
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error d002"
            ElseIf rtado = "can emp dif" Then
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error c005"
            ElseIf rtado = "int negativos" Then
                msg = "Verifique la version de su aplicativo" & vbCr & "Codigo error c017"
            Else
                msg = "No se pudo efectuar la validación de los datos." & vbCr & "Codigo error e008"
            End If
            style = MsgBoxStyle.OkOnly
            title = "Aviso de transacción"
            MsgBox(msg, style, title)
        End If
        Return rtado
    End Function
End Class
