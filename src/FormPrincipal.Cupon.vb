Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Printing




Partial Public Class FormPrincipal
   Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The payment coupon of the declaration on screen: a PDF in PathDescargar with the company,
    ''' the period and type, the due date that applies, the totals, the counts and an Interleaved 2
    ''' of 5 barcode of CUIT, period, deposit in cents and due date plus a DigitoVerificador digit.
    ''' It is then opened as ButtonAyuda opens its PDF.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim FechaPago As Date
        If RadioButtonPrimerVencimiento.Checked Then
            FechaPago = DateValue(LabelFechaVencimiento.Text)
        Else
            FechaPago = DateTimePickerSegundoVencimiento.Value.Date
        End If
        Dim Tipo As String = IIf(RadioButtonOriginal.Checked, "Original", "Rectificativa")
        Dim CodigoPago As String = Replace(LabelCUITGenera.Text, "-", "") & MaskedTextBoxPeriodo.Text & Format(Math.Round(NumTotalDeposito * 100), "0000000000") & Format(FechaPago, "yyyyMMdd")
        CodigoPago = CodigoPago & DigitoVerificador(CodigoPago)

        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then
            PdfSharp.Fonts.GlobalFontSettings.FontResolver = New FuenteTrueType()
        End If
        Dim Documento As New PdfDocument()
        Documento.Info.Title = "Cupón de pago " & LabelCUITGenera.Text & " " & MaskedTextBoxPeriodo.Text
        Dim gfx As XGraphics = XGraphics.FromPdfPage(Documento.AddPage())
        Dim Titulo As New XFont("Cupon", 16)
        Dim Fuente As New XFont("Cupon", 11)
        Dim Renglones As String() = {
            "CUIT: " & LabelCUITGenera.Text & "   " & LabelDescripcionGenera.Text,
            "Período: " & Format(CInt(MaskedTextBoxPeriodo.Text), "0000/00") & "   Declaración " & Tipo,
            "Vencimiento: " & Format(FechaPago, "dd/MM/yyyy"),
            "Empleados: " & LabelEmpleadosDeclara.Text & "   Afiliados: " & LabelAfiliadosDeclara.Text,
            "Aporte: " & Format(NumTotalAporte, "###,##0.00"),
            "Cuota: " & Format(NumTotalCuotas, "###,##0.00"),
            "Intereses: " & Format(NumTotalIntereses, "###,##0.00"),
            "Otros: " & Format(NumTotalOtros, "###,##0.00"),
            "Depósito: " & Format(NumTotalDeposito, "###,##0.00")}
        gfx.DrawString("Cupón de pago - " & Me.Text, Titulo, XBrushes.Black, 40, 60)
        Dim Renglon As Integer
        For Renglon = 0 To UBound(Renglones)
            gfx.DrawString(Renglones(Renglon), Fuente, XBrushes.Black, 40, 100 + Renglon * 20)
        Next

        ' Each module of the barcode is one point wide; the bars are the set modules of the first row.
        Dim Barras As ZXing.Common.BitMatrix = New ZXing.OneD.ITFWriter().encode(CodigoPago, ZXing.BarcodeFormat.ITF, 0, 1)
        Dim x As Integer
        For x = 0 To Barras.Width - 1
            If Barras(x, 0) Then gfx.DrawRectangle(XBrushes.Black, 40 + x, 300, 1, 50)
        Next
        gfx.DrawString(CodigoPago, Fuente, XBrushes.Black, 40, 370)

        Dim Archivo As String = PathDescargar & "\Cupon " & Replace(LabelCUITGenera.Text, "-", "") & " " & MaskedTextBoxPeriodo.Text & " " & Mid(Tipo, 1, 1) & ".pdf"
        Documento.Save(Archivo)
        AbrirDocumento(Archivo)
    End Sub

    ''' <summary>
    ''' PdfSharp finds no fonts by itself: every face of the coupon is read from one TrueType file.
    ''' </summary>
    Private Class FuenteTrueType
        Implements PdfSharp.Fonts.IFontResolver

        Private Shared ReadOnly Archivos As String() = {"/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf", Environment.GetFolderPath(Environment.SpecialFolder.Fonts) & "\arial.ttf"}

        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
            Return New PdfSharp.Fonts.FontResolverInfo("Cupon")
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
            Return System.IO.File.ReadAllBytes(Array.Find(Archivos, Function(a) System.IO.File.Exists(a)))
        End Function
    End Class

End Class
