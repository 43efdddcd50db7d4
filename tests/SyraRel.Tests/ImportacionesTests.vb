Imports System.IO.Compression

''' <summary>
''' Tests the import buttons of the Detalle Empleados tab with a semicolon text file, a
''' tab-separated Holistor export and a Bejerman workbook. The stored Declaras rows are read back
''' through Aportes.
''' </summary>
Public Class ImportacionesTests
    Inherits ConRecaudacion

    ''' <summary>The period opened, a file chosen and the import button of Detalle Empleados clicked.</summary>
    Private Sub Importar(ByVal p As Programa, ByVal boton As Func(Of SyraRel.FormPrincipal, Button), ByVal archivo As String)
        ' The file is set before the click, so that the dialog the button opens returns it.
        p.ElegirArchivo(p.Principal.OpenFileDialogEmpleados, archivo)
        p.Hacer(Sub()
                    p.Principal.TabControlGenerar.SelectedTab = p.Principal.TabPage2
                    Programa.Clic(boton(p.Principal))
                End Sub)
    End Sub

    Private Function Aportes(ByVal p As Programa) As String
        ' Rows are ordered by Empleado, and each becomes Remuneracion/Aporte/Cuota/Otros joined
        ' with spaces. Decimals come back with a point, so 1000,50 reads as 1000.5.
        Return p.Dato("SELECT group_concat(Remuneracion || '/' || Aporte || '/' || Cuota || '/' || Otros, ' ') AS Valor FROM (SELECT * FROM Declaras ORDER BY Empleado)")
    End Function

    <Fact>
    Public Sub ArchivoDeTextoConUnaLineaAjena()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            AbrirPeriodo(p, "202611")
            Dim Archivo As String = Path.Combine(p.Carpeta, "aportes.txt")
            ' The lines mix a CUIL with dashes and a decimal comma, a CUIL without dashes, a CUIL
            ' of no employee, and an employee with no cuota.
            File.WriteAllLines(Archivo, {"20-11111111-2;1000,50;20;10;5", "20222222223;2000;40;20;0", "20-99999999-9;100;2;1;0", "20-33333333-4;1500;30;0;0"})
            Importar(p, Function(f) f.ButtonImportarAportes, Archivo)
            ' The unknown CUIL is skipped. The other three rows are stored with their fields in
            ' file order.
            Assert.Equal("1000.5/20/10/5 2000/40/20/0 1500/30/0/0", Aportes(p))
            Assert.Contains("20-99999999-9;100;2;1;0", p.UltimoMensaje)
            ' 125,00 is (20+10+5) + (40+20+0) + (30+0+0) = 35 + 60 + 30.
            Assert.Equal("125,00", p.Hacer(Function() p.Principal.LabeTotalDeposito.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ExportacionDeHolistor()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            AbrirPeriodo(p, "202611")
            Dim Archivo As String = Path.Combine(p.Carpeta, "holistor.txt")
            ' Each field is separated by a tab: CUIT, name, remuneración, aporte, cuota and otros.
            File.WriteAllLines(Archivo, {"20111111112" & vbTab & "ALVAREZ ANA" & vbTab & "1000" & vbTab & "20" & vbTab & "10" & vbTab & "5",
                                         "20222222223" & vbTab & "BENITEZ BRUNO" & vbTab & "2000" & vbTab & "40" & vbTab & "20" & vbTab & "0"})
            Importar(p, Function(f) f.ButtonHollistor, Archivo)
            ' The employee missing from the file keeps 0/0/0/0, and no message is raised.
            Assert.Equal("1000/20/10/5 2000/40/20/0 0/0/0/0", Aportes(p))
            Assert.Empty(p.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub LibroDeBejermanConDosHojas()
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            AbrirPeriodo(p, "202611")
            Dim Libro As String = Path.Combine(p.Carpeta, "bejerman.xlsx")
            ' The first sheet has a single column. "Sueldos" has a header row, a CUIL as text, a
            ' CUIL as a long number and a CUIL of no employee.
            EscribirLibro(Libro, {"Resumen", "Sueldos"}, {
                New Object()() {New Object() {"Total"}, New Object() {4500}},
                New Object()() {New Object() {"Legajo", "CUIL", "Bruto", "Aporte", "Cuota"},
                                New Object() {1, "20-11111111-2", 1000, 20, 10},
                                New Object() {2, 20222222223L, 2000, 40, 20},
                                New Object() {3, "20-99999999-9", 100, 2, 1}}})
            Importar(p, Function(f) f.ButtonBejerman, Libro)
            Dim f1 = p.Principal
            p.Hacer(Sub()
                        Assert.True(f1.PanelEsctruturaBejerman.Visible)
                        Assert.Equal({"Resumen", "Sueldos"}, f1.ComboBoxSheet.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                        ' The first sheet has no columns for the amounts: the import is refused.
                        f1.ComboBoxSheet.SelectedIndex = 0
                        ' The column lists follow the chosen sheet; "Resumen" offers only its one
                        ' column.
                        Assert.Equal(1, f1.ComboBoxAporte.Items.Count)
                        f1.ComboBoxCUIL.SelectedIndex = 0
                        ' Only the CUIL column is chosen, so processing is refused with the
                        ' message below.
                        Programa.Clic(f1.ButtonProcesaBejerman)
                    End Sub)
            Assert.Equal("Elija la hoja y sus columnas de CUIL, Remuneración, Aporte y Cuota", p.UltimoMensaje)
            p.Hacer(Sub()
                        f1.ComboBoxSheet.SelectedIndex = 1
                        Assert.Equal("Bruto", f1.ComboBoxRemuneracion.Items(2))
                        f1.ComboBoxCUIL.SelectedIndex = 1
                        f1.ComboBoxRemuneracion.SelectedIndex = 2
                        f1.ComboBoxAporte.SelectedIndex = 3
                        ' The indexes pick the columns Legajo(0), CUIL(1), Bruto(2), Aporte(3) and
                        ' Cuota(4) of the header row.
                        f1.ComboBoxCuota.SelectedIndex = 4
                        Programa.Clic(f1.ButtonProcesaBejerman)
                        Assert.False(f1.PanelEsctruturaBejerman.Visible)
                    End Sub)
            ' With no column for Otros it stays 0, and employee 3, who is absent from the sheet,
            ' keeps zeros.
            Assert.Equal("1000/20/10/0 2000/40/20/0 0/0/0/0", Aportes(p))
            Assert.Contains("20-99999999-9", p.UltimoMensaje)
            ' Cierra closes a workbook opened again.
            Importar(p, Function(f) f.ButtonBejerman, Libro)
            p.Hacer(Sub()
                        ' Button1 hides the panel without processing.
                        Programa.Clic(f1.Button1)
                        Assert.False(f1.PanelEsctruturaBejerman.Visible)
                    End Sub)
        End Using
    End Sub

    ''' <summary>A real .xlsx workbook: one sheet per name, each a list of rows (text or numbers).</summary>
    Private Shared Sub EscribirLibro(ByVal archivo As String, ByVal hojas As String(), ByVal filas As Object()()())
        Const Principal As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Const Relaciones As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Using Zip As New ZipArchive(File.Create(archivo), ZipArchiveMode.Create)
            Dim Parte = Sub(nombre As String, xml As String)
                            Using w As New StreamWriter(Zip.CreateEntry(nombre).Open())
                                w.Write("<?xml version=""1.0"" encoding=""UTF-8""?>" & xml)
                            End Using
                        End Sub
            ' Sheet numbers start at 1. Sheet i takes its name from hojas(i - 1) and its rows from
            ' filas(i - 1).
            Dim Numeros = Enumerable.Range(1, hojas.Length)
            Parte("[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>" &
                  String.Concat(Numeros.Select(Function(i) "<Override PartName=""/xl/worksheets/sheet" & i & ".xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/>")) & "</Types>")
            Parte("_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""" & Relaciones & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            Parte("xl/workbook.xml", "<workbook xmlns=""" & Principal & """ xmlns:r=""" & Relaciones & """><sheets>" & String.Concat(Numeros.Select(Function(i) "<sheet name=""" & hojas(i - 1) & """ sheetId=""" & i & """ r:id=""rId" & i & """/>")) & "</sheets></workbook>")
            Parte("xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" & String.Concat(Numeros.Select(Function(i) "<Relationship Id=""rId" & i & """ Type=""" & Relaciones & "/worksheet"" Target=""worksheets/sheet" & i & ".xml""/>")) & "</Relationships>")
            For Each i In Numeros
                ' The cell reference is a letter from ChrW(65 + c) plus the 1-based row, so column
                ' 2 of row 0 is "C1". Only columns A to Z can be written this way.
                Parte("xl/worksheets/sheet" & i & ".xml", "<worksheet xmlns=""" & Principal & """><sheetData>" &
                      String.Concat(filas(i - 1).Select(Function(fila, r) "<row r=""" & (r + 1) & """>" & String.Concat(fila.Select(Function(v, c) "<c r=""" & ChrW(65 + c) & (r + 1) & """" &
                          If(TypeOf v Is String, " t=""inlineStr""><is><t>" & v & "</t></is></c>", "><v>" & v & "</v></c>"))) & "</row>")) & "</sheetData></worksheet>")
            Next
        End Using
    End Sub
End Class
