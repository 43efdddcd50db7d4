Public Class GenerarTests

    <Fact>
    Public Sub PeriodoTraeVencimientosYEmpleadosActivos()
        Dim Puerto As Integer
        Dim Servidor = Recaudacion(Puerto)
        Using p = IniciarCon("http://127.0.0.1|" & Puerto, AddressOf CargarEmpresaConEmpleados)
            AbrirPeriodo(p, "202611")
            p.Hacer(Sub()
                        Dim f = p.Principal
                        ' The CUIT ends in 1: the first of the five due dates.
                        Assert.Equal("10/12/2026", f.LabelFechaVencimiento.Text)
                        Assert.Equal("09/12/2026", f.LabelFechaPagoElectronico.Text)
                        Assert.Equal(3, f.DataGridViewDeclaras.RowCount)
                        Assert.Equal("ALVAREZ ANA", Celda(f.DataGridViewDeclaras, 0, "Nombre"))
                        Assert.Equal("3", f.LabelEmpleadosDeclara.Text)
                        Assert.Equal("0,00", f.LabeTotalDeposito.Text)
                        Assert.True(f.TabControlGenerar.Enabled)
                    End Sub)
            ' An amount under the control values (1000,00 x 2 % and 1 %) is refused unless Excepción is checked.
            CargarAportes(p, 0, "1000", "19", "10", "0")
            Assert.Equal("El aporte no puede ser menor a 20,00", p.UltimoMensaje)
            Assert.Equal(0.0, CDbl(p.Dato("SELECT Sum(Aporte) AS Valor FROM Declaras")))
            p.Hacer(Sub() p.Principal.CheckBoxExcepcion.Checked = True)
            CargarAportes(p, 0, "1000", "19", "10", "0")
            Assert.Equal(19.0, CDbl(p.Dato("SELECT Sum(Aporte) AS Valor FROM Declaras")))

            ' A period the server has no calendar for.
            p.Hacer(Sub()
                        p.Principal.ButtonCancelarGenera.PerformClick()
                    End Sub)
            AbrirPeriodo(p, "203001")
            Assert.Equal("No existen fechas para el periodo indicado", p.UltimoMensaje)
        End Using
        Servidor.Detener()
    End Sub

End Class
