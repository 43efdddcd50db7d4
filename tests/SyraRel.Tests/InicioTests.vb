Imports System.Data.SqlServerCe

''' <summary>
''' Checks start-up in a fresh folder, the help viewer, and an older database brought up to date on
''' start.
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub ArrancaEnCarpetaNuevaConLaBaseYLaBarra()
        Using p As New Programa()
            ' A new Programa with no arguments gets a new folder, where the program creates
            ' declarassec.sdf.
            Assert.True(File.Exists(Path.Combine(p.Carpeta, "declarassec.sdf")))
            For Each Tabla In {"Empresas", "Empleados", "Categorias", "Declaras", "Envios", "Dominios"}
                ' "WHERE 1 = 0" returns no rows and only proves that each table exists and can be
                ' queried.
                Assert.Equal(0L, p.Dato("SELECT Count(*) AS Valor FROM " & Tabla & " WHERE 1 = 0"))
            Next
            ' All eight listed keys are present in Dominios, one row each.
            Assert.Equal(8L, p.Dato("SELECT Count(*) AS Valor FROM Dominios WHERE IdDominio IN ('CONAPE','CONDOM','CONLOC','CONTEL','CONMAIL','ULTREM','PORAUT','TASINT')"))
            Assert.True(CLng(p.Dato("SELECT Count(*) AS Valor FROM Categorias")) > 0)
            p.Hacer(Sub()
                        Assert.Equal("No se pudo conectar con ningún servidor", p.Principal.ToolStripStatusLabel1.Text)
                        Dim Datos = p.Principal.UltraExplorerBarContainerControl1
                        Dim Procesos = p.Principal.UltraExplorerBarContainerControl2
                        Assert.True(Datos.Visible And Procesos.Visible)
                        Assert.False(p.Principal.UltraExplorerBarContainerControl3.Visible)
                        Assert.True(Procesos.Top > Datos.Bottom)
                        ' The firm data are missing: the panels that need them answer with the firm-data message.
                        p.Principal.ButtonEmpresas.PerformClick()
                        p.Principal.ButtonEmpleados.PerformClick()
                        p.Principal.ButtonGenerar.PerformClick()
                        ' With no firm data, none of the three panels opens; each button raises
                        ' its own message, three in all.
                        Assert.False(p.Principal.GroupBoxEmpresa.Visible Or p.Principal.GroupBoxEmpleados.Visible Or p.Principal.GroupBoxGeneracion.Visible)
                        p.Principal.ButtonDatosConta.PerformClick()
                        Assert.True(p.Principal.GroupBoxEstudioContable.Visible)
                    End Sub)
            Assert.Equal(3, p.Mensajes.Count)
            Assert.StartsWith("Los datos del estudio contable", p.UltimoMensaje)
            ' At the scale the forms run at, only the visible groups' buttons show, and the panels
            ' hold their right-most controls.
            CargarEstudio(p)
            p.Hacer(Sub()
                        Dim f = p.Principal
                        Assert.True(f.ButtonEmpresas.Visible And f.ButtonGenerar.Visible)
                        Assert.False(f.ButtonDescargaActualizaciones.Visible)
                        f.ButtonEmpresas.PerformClick()
                        ' Containment of the control bounds within each group box's client area is
                        ' how the layout is checked at the current scale.
                        Assert.True(f.GroupBoxEmpresa.ClientRectangle.Contains(f.ButtonNuevaEmpresa.Bounds))
                        f.ButtonEmpresaCierra.PerformClick()
                        f.ButtonEmpleados.PerformClick()
                        Assert.True(f.GroupBoxEmpleados.ClientRectangle.Contains(f.ComboBoxSexo.Bounds))
                        Assert.True(f.GroupBoxEmpleados.ClientRectangle.Contains(f.ButtonImportarEmpleados.Bounds))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AyudaAbreElManualYElProgramaSigue()
        Using p As New Programa()
            ' The viewer of the test's own mailcap keeps a copy of what it is handed.
            Dim Visto As String = Path.Combine(p.Carpeta, "visto.pdf")
            ' A mailcap line maps application/pdf to a copy command, so opening the manual copies
            ' it to visto.pdf.
            File.WriteAllText(Path.Combine(p.Carpeta, "mailcap"), "application/pdf; cp %s '" & Visto & "'" & vbLf)
            p.Hacer(Sub()
                        ' The program's own folder, as PathDescargar is until a download folder is chosen.
                        SyraRel.Utilidades.PathDescargar = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
                        p.Principal.ButtonAyuda.PerformClick()
                    End Sub)
            ' The test polls until the copy exists and its text contains "user manual".
            Programa.Esperar(Function() File.Exists(Visto) AndAlso TextoPdf(Visto).Contains("user manual"))
            Assert.True(p.Hacer(Function() p.Principal.Visible))
        End Using
    End Sub

    <Fact>
    Public Sub BaseAnteriorRecibeLoQueLeFalta()
        Dim Carpeta As String
        Using p As New Programa()
            ' The database is aged by hand: the Orden column and the TASINT key are removed, and a
            ' sending row without an order is inserted.
            p.Ejecutar("ALTER TABLE Envios DROP COLUMN Orden")
            p.Ejecutar("DELETE FROM Dominios WHERE IdDominio = 'TASINT'")
            p.Ejecutar("INSERT INTO Envios (Empresa, Periodo, Tipo) VALUES (1, 202611, 'O')")
            Carpeta = p.Carpeta
            p.Borrar = False
        End Using
        Using p As New Programa(carpeta:=Carpeta)
            p.Borrar = True
            ' On restart the Orden column is back, and the old row holds NULL in it.
            Assert.Equal(1L, p.Dato("SELECT Count(Empresa) AS Valor FROM Envios WHERE Orden IS NULL"))
            ' The missing TASINT key is added again with 3, which the rate label shows as 3,00.
            Assert.Equal(3.0, CDbl(p.Dato("SELECT DatoNumerico AS Valor FROM Dominios WHERE IdDominio = 'TASINT'")))
            Assert.Equal("3,00", p.Hacer(Function() p.Principal.LabelTasa.Text))
        End Using
    End Sub

End Class
