Imports System.Drawing

''' <summary>
''' Tests the data panels: the accounting firm's details, companies and employees, each saved,
''' refused or reopened through the form.
''' </summary>
Public Class PanelesTests

    <Fact>
    Public Sub EstudioContableSeGuardaYAbreLosPaneles()
        Dim Carpeta As String
        Using p As New Programa()
            p.Borrar = False
            Carpeta = p.Carpeta
            Dim f = p.Principal
            p.Hacer(Sub()
                        f.ButtonDatosConta.PerformClick()
                        ' Teclear enters text the way a user would, and the box turns it to upper
                        ' case. "CORTO" alone leaves the box red.
                        Programa.Teclear(f.TextBoxRazonSocialConta, "corto")
                        Assert.Equal("CORTO", f.TextBoxRazonSocialConta.Text)
                        Assert.Equal(Color.PaleVioletRed, f.TextBoxRazonSocialConta.BackColor)
                        Programa.Teclear(f.TextBoxDireccionConta, "av corrientes 1234")
                        Assert.Equal(Color.PaleGreen, f.TextBoxDireccionConta.BackColor)
                        Programa.Teclear(f.TextBoxLocalidadConta, "capital")
                        f.TextBoxTelefonoConta.Text = "011 4555-1234"
                        f.TextBoxMailConta.Text = "estudio@sur.example"
                        ' The red name is refused: the firm-data message is raised and the panel
                        ' stays open.
                        f.ButtonModificaConta.PerformClick()
                    End Sub)
            Assert.StartsWith("Los datos del estudio contable", p.UltimoMensaje)
            Assert.True(p.Hacer(Function() f.GroupBoxEstudioContable.Visible))
            p.Hacer(Sub()
                        ' The extra text makes "CORTO ESTUDIO SUR" and turns the box green.
                        Programa.Teclear(f.TextBoxRazonSocialConta, " estudio sur")
                        Assert.Equal(Color.PaleGreen, f.TextBoxRazonSocialConta.BackColor)
                        f.TextBoxMailConta.Text = "estudio sur"
                        ' A mail with no '@' is refused with a second message, and the panel stays
                        ' open.
                        f.ButtonModificaConta.PerformClick()
                    End Sub)
            Assert.Equal(2, p.Mensajes.Count)
            Assert.True(p.Hacer(Function() f.GroupBoxEstudioContable.Visible))
            p.Hacer(Sub()
                        f.TextBoxMailConta.Text = "estudio@sur.example"
                        ' With a valid mail the data are saved and the panel closes without a new
                        ' message.
                        f.ButtonModificaConta.PerformClick()
                        Assert.False(f.GroupBoxEstudioContable.Visible)
                        f.ButtonDatosConta.PerformClick()
                        ' Reopening and closing with Cierra raises no message, as the count of 2
                        ' confirms.
                        f.ButtonContaCierra.PerformClick()
                        Assert.False(f.GroupBoxEstudioContable.Visible)
                    End Sub)
            Assert.Equal(2, p.Mensajes.Count)
        End Using
        ' After a restart the firm data are there and the other panels open; Salir ends the program.
        Using p As New Programa(carpeta:=Carpeta)
            p.Borrar = True
            ' The stored name is the upper-case text built by both edits.
            Assert.Equal("CORTO ESTUDIO SUR", p.Dato("SELECT DatoTexto AS Valor FROM Dominios WHERE IdDominio = 'CONAPE'"))
            p.Hacer(Sub()
                        p.Principal.ButtonEmpresas.PerformClick()
                        Assert.True(p.Principal.GroupBoxEmpresa.Visible)
                        p.Principal.ButtonEmpresaCierra.PerformClick()
                        ' Salir ends the program; this is checked through p.Terminado.
                        p.Principal.ButtonSalir.PerformClick()
                    End Sub)
            Assert.True(p.Terminado)
            Assert.Empty(p.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub EmpresasNuevaModificadaYRechazoSinNombre()
        Using p As New Programa()
            CargarEstudio(p)
            Dim f = p.Principal
            p.Hacer(Sub()
                        f.ButtonEmpresas.PerformClick()
                        For Each Datos As String() In {New String() {"30-69999888-1", "SUR SA"}, New String() {"30-50000000-3", "NORTE SRL"}}
                            f.ButtonNuevaEmpresa.PerformClick()
                            f.MaskedTextBoxCuitAlta.Text = Datos(0)
                            ' Names are typed in lower case and stored in upper case, as the check
                            ' on SUR SA shows.
                            Programa.Teclear(f.TextBoxDescripcion, Datos(1).ToLower())
                            Programa.Teclear(f.TextBoxDomicilio, "calle 1")
                            Programa.Teclear(f.TextBoxLocalidad, "rosario")
                            f.ButtonGrabarEmpresa.PerformClick()
                        Next
                        ' A company with no name is refused.
                        f.ButtonNuevaEmpresa.PerformClick()
                        f.MaskedTextBoxCuitAlta.Text = "30-71234567-1"
                        ' Only the CUIT is set, so the company with no name is refused and the
                        ' count stays at 2.
                        f.ButtonGrabarEmpresa.PerformClick()
                    End Sub)
            Assert.Equal("El nombre de la empresa no puede ser nulo", p.UltimoMensaje)
            Assert.Equal(2L, p.Dato("SELECT Count(*) AS Valor FROM Empresas"))
            Assert.Equal("SUR SA", p.Dato("SELECT Descripcion AS Valor FROM Empresas WHERE CUIT = '30-69999888-1' AND Activa = 'S'"))
            p.Hacer(Sub()
                        f.ButtonCancelarEmpresa.PerformClick()
                        Assert.True(f.ComboBoxEmpresasEmpresas.Visible)
                        ' NORTE SRL comes first by name; unverified, its CUIT is checked again (no AFIP here).
                        f.ComboBoxEmpresasEmpresas.SelectedIndex = 0
                        Assert.Equal("NORTE SRL", f.TextBoxDescripcion.Text)
                        f.CheckBoxActivaEmpresa.Checked = False
                        f.TextBoxDomicilio.Text = "CALLE 2"
                        ' The company is made inactive and its address changed. The CUIT message
                        ' appears, yet both changes are stored, as the last query shows.
                        f.ButtonModificarEmpresa.PerformClick()
                        f.ButtonEmpresaCierra.PerformClick()
                        Assert.False(f.GroupBoxEmpresa.Visible)
                    End Sub)
            Assert.Equal("Verifique el CUIT, no es correcto", p.UltimoMensaje)
            Assert.Equal("N|CALLE 2", p.Dato("SELECT Activa || '|' || Domicilio AS Valor FROM Empresas WHERE CUIT = '30-50000000-3'"))
        End Using
    End Sub

    <Fact>
    Public Sub EmpleadosAltaModificacionImportacionYRechazoSinSexo()
        Using p As New Programa()
            CargarEstudio(p)
            CargarEmpresa(p, 1, CuitEmpresa)
            Dim f = p.Principal
            ' Alta fills every field of a new employee and saves it. Sexo -1 leaves the combo with
            ' no selection.
            Dim Alta = Sub(cuil As String, nombre As String, sexo As Integer, afiliado As Boolean)
                           f.ButtonNuevoEmpleado.PerformClick()
                           f.MaskedTextBoxCUILAlta.Text = cuil
                           Programa.Teclear(f.TextBoxNombreApellido, nombre)
                           Programa.Teclear(f.TextBoxDomicilioEmpleado, "calle 1")
                           Programa.Teclear(f.TextBoxLocalidadEmpleado, "rosario")
                           f.ComboBoxCategorias.SelectedIndex = 0
                           f.ComboBoxSexo.SelectedIndex = sexo
                           f.DateTimePickerIngresoEmpleado.Value = New Date(2020, 3, 5)
                           f.CheckBoxAfiliado.Checked = afiliado
                           f.ButtonGrabarEmpleado.PerformClick()
                       End Sub
            p.Hacer(Sub()
                        f.ButtonEmpleados.PerformClick()
                        f.ComboBoxEmpresasEmpleados.SelectedIndex = 0
                        Assert.Equal(CuitEmpresa, f.LabelCUITEmpleados.Text)
                        Alta("20-11111111-2", "ana alvarez", 0, True)
                        Alta("20-22222222-3", "bruno benitez", 1, False)
                        ' The labels count both saved employees and the one affiliated among them.
                        Assert.Equal("Empleados = 2", f.LabelCantidadEmpleados.Text)
                        Assert.Equal("Afiliados = 1", f.LabelCantidadAfiliados.Text)
                        Assert.Equal(Color.PaleVioletRed, f.TextBoxNombreApellido.BackColor)
                        ' With no sex chosen the employee is refused, so the table keeps two rows.
                        Alta("20-33333333-4", "carlos castro", -1, False)
                    End Sub)
            Assert.Equal("El Sexo del empleado no puede ser nulo", p.UltimoMensaje)
            Assert.Equal(2L, p.Dato("SELECT Count(*) AS Valor FROM Empleados"))
            ' The date picked is stored as FechaIngreso.
            Assert.Equal(New Date(2020, 3, 5), p.Dato("SELECT FechaIngreso AS Valor FROM Empleados WHERE CUIL = '20-11111111-2'"))

            p.Hacer(Sub()
                        ' Row 1 is BRUNO BENITEZ. Selecting him loads his data and turns the name
                        ' box green.
                        Programa.ClicFila(f.DataGridViewEmpleadosEmpresa, 1)
                        Assert.Equal("BRUNO BENITEZ", f.TextBoxNombreApellido.Text)
                        Assert.Equal(Color.PaleGreen, f.TextBoxNombreApellido.BackColor)
                        f.CheckBoxAfiliado.Checked = True
                        f.ButtonModificarEmpleado.PerformClick()
                        Assert.Equal("Afiliados = 2", f.LabelCantidadAfiliados.Text)
                    End Sub)

            ' Importa replaces the company's list with the file's.
            Dim Archivo As String = Path.Combine(p.Carpeta, "empleados.txt")
            ' Each line holds CUIL;name;entry date;S/N;address;locality;a number;sex. The CUILs
            ' have no dashes.
            File.WriteAllLines(Archivo, {"20444444445;DIAZ DANIEL;01/02/2021;S;CALLE 4;ROSARIO;1;M",
                                         "27555555556;ESPINOZA ELSA;01/03/2021;N;CALLE 5;ROSARIO;2;F",
                                         "20666666667;FERNANDEZ FABIAN;01/04/2021;S;CALLE 6;ROSARIO;1;M"})
            p.ElegirArchivo(f.OpenFileDialogEmpleados, Archivo)
            p.Hacer(Sub()
                        ' The panel is cancelled and the company chosen again before the import.
                        f.ButtonCancelarEmpleados.PerformClick()
                        f.ComboBoxEmpresasEmpleados.SelectedIndex = 0
                        f.ButtonImportarEmpleados.PerformClick()
                    End Sub)
            p.Hacer(Sub()
                        Assert.Equal("Empleados = 3", f.LabelCantidadEmpleados.Text)
                        Assert.Equal("Afiliados = 2", f.LabelCantidadAfiliados.Text)
                    End Sub)
            ' The CUIL is stored with dashes even though the file had none.
            Assert.Equal("27-55555555-6", p.Dato("SELECT CUIL AS Valor FROM Empleados WHERE NombreApellido = 'ESPINOZA ELSA'"))
            ' The employees entered by hand are gone, so the import replaced the list.
            Assert.Equal(0L, p.Dato("SELECT Count(*) AS Valor FROM Empleados WHERE CUIL = '20-11111111-2'"))

            ' A file with a line lacking fields leaves the list as it was, and the next change is stored.
            File.WriteAllLines(Archivo, {"20777777778;GOMEZ GABRIELA;01/05/2021;S;CALLE 7;ROSARIO;1;F", "20888888889;HERRERA HUGO"})
            p.ElegirArchivo(f.OpenFileDialogEmpleados, Archivo)
            p.Hacer(Sub() f.ButtonImportarEmpleados.PerformClick())
            Assert.StartsWith("Hay un error", p.UltimoMensaje)
            p.Hacer(Sub()
                        Alta("20-33333333-4", "carlos castro", 0, False)
                        Assert.Equal("Empleados = 4", f.LabelCantidadEmpleados.Text)
                    End Sub)
            ' GOMEZ GABRIELA, from the rejected file, was never stored; only the employee added by
            ' hand was.
            Assert.Equal(0L, p.Dato("SELECT Count(*) AS Valor FROM Empleados WHERE CUIL = '20-77777777-8'"))
        End Using
    End Sub

End Class
