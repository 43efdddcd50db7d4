Imports System.Data.SqlServerCe

Public Class InicioTests

    <Fact>
    Public Sub ArrancaEnCarpetaNuevaConLaBaseYLaBarra()
        Using p As New Programa()
            Assert.True(File.Exists(Path.Combine(p.Carpeta, "declarassec.sdf")))
            For Each Tabla In {"Empresas", "Empleados", "Categorias", "Declaras", "Envios", "Dominios"}
                Assert.Equal(0L, p.Dato("SELECT Count(*) AS Valor FROM " & Tabla & " WHERE 1 = 0"))
            Next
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
                        Assert.False(p.Principal.GroupBoxEmpresa.Visible)
                    End Sub)
            Assert.StartsWith("Los datos del estudio contable", p.UltimoMensaje)
        End Using
    End Sub

End Class
