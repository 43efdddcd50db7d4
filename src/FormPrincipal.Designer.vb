Partial Class FormPrincipal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPrincipal))
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Me.UltraExplorerBarContainerControl1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ButtonDatosConta = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonEmpleados = New System.Windows.Forms.Button()
        Me.ButtonEmpresas = New System.Windows.Forms.Button()
        Me.UltraExplorerBarContainerControl3 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ButtonDescargaActualizaciones = New System.Windows.Forms.Button()
        Me.UltraExplorerBarContainerControl2 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarContainerControl()
        Me.ButtonGenerar = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerWebService = New System.Windows.Forms.Timer(Me.components)
        Me.TimerBar = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxEmpresa = New System.Windows.Forms.GroupBox()
        Me.MaskedTextBoxCuitAlta = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonEmpresaCierra = New System.Windows.Forms.Button()
        Me.ButtonCancelarEmpresa = New System.Windows.Forms.Button()
        Me.CheckBoxActivaEmpresa = New System.Windows.Forms.CheckBox()
        Me.ButtonModificarEmpresa = New System.Windows.Forms.Button()
        Me.ButtonGrabarEmpresa = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxLocalidad = New System.Windows.Forms.TextBox()
        Me.TextBoxDomicilio = New System.Windows.Forms.TextBox()
        Me.TextBoxDescripcion = New System.Windows.Forms.TextBox()
        Me.ButtonNuevaEmpresa = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxEmpresasEmpresas = New System.Windows.Forms.ComboBox()
        Me.ButtonSalir = New System.Windows.Forms.Button()
        Me.ComboBoxEmpresasEmpleados = New System.Windows.Forms.ComboBox()
        Me.GroupBoxEmpleados = New System.Windows.Forms.GroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ComboBoxSexo = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.ComboBoxCategorias = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBoxLocalidadEmpleado = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBoxDomicilioEmpleado = New System.Windows.Forms.TextBox()
        Me.DateTimePickerIngresoEmpleado = New System.Windows.Forms.DateTimePicker()
        Me.MaskedTextBoxCUILAlta = New System.Windows.Forms.MaskedTextBox()
        Me.LabelCantidadAfiliados = New System.Windows.Forms.Label()
        Me.LabelCantidadEmpleados = New System.Windows.Forms.Label()
        Me.ButtonImportarEmpleados = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LabelDescripcionEmpleados = New System.Windows.Forms.Label()
        Me.LabelCUITEmpleados = New System.Windows.Forms.Label()
        Me.ButtonNuevoEmpleado = New System.Windows.Forms.Button()
        Me.ButtonModificarEmpleado = New System.Windows.Forms.Button()
        Me.ButtonGrabarEmpleado = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBoxActivo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAfiliado = New System.Windows.Forms.CheckBox()
        Me.TextBoxNombreApellido = New System.Windows.Forms.TextBox()
        Me.ButtonEmpleadosCierra = New System.Windows.Forms.Button()
        Me.DataGridViewEmpleadosEmpresa = New System.Windows.Forms.DataGridView()
        Me.ButtonCancelarEmpleados = New System.Windows.Forms.Button()
        Me.GroupBoxGeneracion = New System.Windows.Forms.GroupBox()
        Me.CheckBoxCalculaPorcentaje = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ButtonGeneraDeclara = New System.Windows.Forms.Button()
        Me.TabControlGenerar = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.LabelFechaPagoElectronico = New System.Windows.Forms.Label()
        Me.LabelTasa = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.LabeTotalDeposito = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.LabelTotalIntereses = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LabelTotalOtros = New System.Windows.Forms.Label()
        Me.Labe22 = New System.Windows.Forms.Label()
        Me.LabelTotalCuota = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LabelTotalAporte = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LabelAfiliadosDeclara = New System.Windows.Forms.Label()
        Me.LabelEmpleadosDeclara = New System.Windows.Forms.Label()
        Me.RadioButtonSegundoVencimiento = New System.Windows.Forms.RadioButton()
        Me.RadioButtonPrimerVencimiento = New System.Windows.Forms.RadioButton()
        Me.DateTimePickerSegundoVencimiento = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LabelFechaVencimiento = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PanelEsctruturaBejerman = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ButtonProcesaBejerman = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.ComboBoxCuota = New System.Windows.Forms.ComboBox()
        Me.ComboBoxAporte = New System.Windows.Forms.ComboBox()
        Me.ComboBoxRemuneracion = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCUIL = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ComboBoxSheet = New System.Windows.Forms.ComboBox()
        Me.PanelCopiaPeriodo = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.MaskedTextBoxPeriodoCopia = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonCierraCopia = New System.Windows.Forms.Button()
        Me.ButtonConfirmaCopia = New System.Windows.Forms.Button()
        Me.PanelOpciones = New System.Windows.Forms.Panel()
        Me.ButtonCopiar = New System.Windows.Forms.Button()
        Me.ButtonHollistor = New System.Windows.Forms.Button()
        Me.ButtonBejerman = New System.Windows.Forms.Button()
        Me.ButtonGrabar = New System.Windows.Forms.Button()
        Me.ButtonImportarAportes = New System.Windows.Forms.Button()
        Me.DataGridViewDeclaras = New System.Windows.Forms.DataGridView()
        Me.PanelGrabar = New System.Windows.Forms.Panel()
        Me.CheckBoxExcepcion = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBoxOtrosConceptos = New System.Windows.Forms.TextBox()
        Me.ButtonGrabaAportes = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBoxCuota = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBoxAporte = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LabelCUILGenera = New System.Windows.Forms.Label()
        Me.TextBoxRemuneracion = New System.Windows.Forms.TextBox()
        Me.RadioButtonRectificativa = New System.Windows.Forms.RadioButton()
        Me.RadioButtonOriginal = New System.Windows.Forms.RadioButton()
        Me.MaskedTextBoxPeriodo = New System.Windows.Forms.MaskedTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ButtonCancelarGenera = New System.Windows.Forms.Button()
        Me.ButtonGeneraCierra = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelDescripcionGenera = New System.Windows.Forms.Label()
        Me.LabelCUITGenera = New System.Windows.Forms.Label()
        Me.ComboBoxEmpresasGenera = New System.Windows.Forms.ComboBox()
        Me.ButtonAyuda = New System.Windows.Forms.Button()
        Me.OpenFileDialogEmpleados = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialogDescargas = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBoxEstudioContable = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBoxMailConta = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBoxTelefonoConta = New System.Windows.Forms.TextBox()
        Me.ButtonContaCierra = New System.Windows.Forms.Button()
        Me.ButtonModificaConta = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBoxLocalidadConta = New System.Windows.Forms.TextBox()
        Me.TextBoxDireccionConta = New System.Windows.Forms.TextBox()
        Me.TextBoxRazonSocialConta = New System.Windows.Forms.TextBox()
        Me.UltraExplorerBar1 = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UltraExplorerBarContainerControl1.SuspendLayout()
        Me.UltraExplorerBarContainerControl3.SuspendLayout()
        Me.UltraExplorerBarContainerControl2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBoxEmpresa.SuspendLayout()
        Me.GroupBoxEmpleados.SuspendLayout()
        CType(Me.DataGridViewEmpleadosEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxGeneracion.SuspendLayout()
        Me.TabControlGenerar.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.PanelEsctruturaBejerman.SuspendLayout()
        Me.PanelCopiaPeriodo.SuspendLayout()
        Me.PanelOpciones.SuspendLayout()
        CType(Me.DataGridViewDeclaras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrabar.SuspendLayout()
        Me.GroupBoxEstudioContable.SuspendLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraExplorerBar1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraExplorerBarContainerControl1
        '
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.ButtonDatosConta)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.ButtonEmpleados)
        Me.UltraExplorerBarContainerControl1.Controls.Add(Me.ButtonEmpresas)
        Me.UltraExplorerBarContainerControl1.Location = New System.Drawing.Point(28, 48)
        Me.UltraExplorerBarContainerControl1.Name = "UltraExplorerBarContainerControl1"
        Me.UltraExplorerBarContainerControl1.Size = New System.Drawing.Size(135, 207)
        Me.UltraExplorerBarContainerControl1.TabIndex = 0
        '
        'ButtonDatosConta
        '
        Me.ButtonDatosConta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonDatosConta.ImageList = Me.ImageList
        Me.ButtonDatosConta.Location = New System.Drawing.Point(20, 142)
        Me.ButtonDatosConta.Name = "ButtonDatosConta"
        Me.ButtonDatosConta.Size = New System.Drawing.Size(102, 55)
        Me.ButtonDatosConta.TabIndex = 10
        Me.ButtonDatosConta.Text = "Estudio Contable"
        Me.ButtonDatosConta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonDatosConta.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.Tag = "0"
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "53.png")
        Me.ImageList.Images.SetKeyName(1, "100.png")
        Me.ImageList.Images.SetKeyName(2, "shell32_dll_281_14.png")
        Me.ImageList.Images.SetKeyName(3, "wab32_dll_01_22.png")
        Me.ImageList.Images.SetKeyName(4, "imageres_dll_205_16.png")
        Me.ImageList.Images.SetKeyName(5, "shell32_dll_272_10.png")
        Me.ImageList.Images.SetKeyName(6, "shell32_dll_279_14.png")
        Me.ImageList.Images.SetKeyName(7, "shell32_dll_281_14.png")
        Me.ImageList.Images.SetKeyName(8, "SensorsCpl_dll_01_19.png")
        Me.ImageList.Images.SetKeyName(9, "DDORes_dll_21_10.png")
        Me.ImageList.Images.SetKeyName(10, "wsecedit_dll_05_13.png")
        '
        'ButtonEmpleados
        '
        Me.ButtonEmpleados.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEmpleados.ImageIndex = 3
        Me.ButtonEmpleados.ImageList = Me.ImageList
        Me.ButtonEmpleados.Location = New System.Drawing.Point(20, 73)
        Me.ButtonEmpleados.Name = "ButtonEmpleados"
        Me.ButtonEmpleados.Size = New System.Drawing.Size(102, 55)
        Me.ButtonEmpleados.TabIndex = 9
        Me.ButtonEmpleados.Text = "Empleados"
        Me.ButtonEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEmpleados.UseVisualStyleBackColor = True
        '
        'ButtonEmpresas
        '
        Me.ButtonEmpresas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEmpresas.ImageIndex = 4
        Me.ButtonEmpresas.ImageList = Me.ImageList
        Me.ButtonEmpresas.Location = New System.Drawing.Point(20, 12)
        Me.ButtonEmpresas.Name = "ButtonEmpresas"
        Me.ButtonEmpresas.Size = New System.Drawing.Size(102, 55)
        Me.ButtonEmpresas.TabIndex = 8
        Me.ButtonEmpresas.Text = "Empresas"
        Me.ButtonEmpresas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEmpresas.UseVisualStyleBackColor = True
        '
        'UltraExplorerBarContainerControl3
        '
        Me.UltraExplorerBarContainerControl3.Controls.Add(Me.ButtonDescargaActualizaciones)
        Me.UltraExplorerBarContainerControl3.Location = New System.Drawing.Point(28, 283)
        Me.UltraExplorerBarContainerControl3.Name = "UltraExplorerBarContainerControl3"
        Me.UltraExplorerBarContainerControl3.Size = New System.Drawing.Size(135, 73)
        Me.UltraExplorerBarContainerControl3.TabIndex = 2
        '
        'ButtonDescargaActualizaciones
        '
        Me.ButtonDescargaActualizaciones.Location = New System.Drawing.Point(20, 11)
        Me.ButtonDescargaActualizaciones.Name = "ButtonDescargaActualizaciones"
        Me.ButtonDescargaActualizaciones.Size = New System.Drawing.Size(102, 55)
        Me.ButtonDescargaActualizaciones.TabIndex = 0
        Me.ButtonDescargaActualizaciones.Text = "Actualizaciones"
        Me.ButtonDescargaActualizaciones.UseVisualStyleBackColor = True
        '
        'UltraExplorerBarContainerControl2
        '
        Me.UltraExplorerBarContainerControl2.Controls.Add(Me.ButtonGenerar)
        Me.UltraExplorerBarContainerControl2.Location = New System.Drawing.Point(28, 384)
        Me.UltraExplorerBarContainerControl2.Name = "UltraExplorerBarContainerControl2"
        Me.UltraExplorerBarContainerControl2.Size = New System.Drawing.Size(135, 83)
        Me.UltraExplorerBarContainerControl2.TabIndex = 1
        '
        'ButtonGenerar
        '
        Me.ButtonGenerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGenerar.ImageIndex = 8
        Me.ButtonGenerar.ImageList = Me.ImageList
        Me.ButtonGenerar.Location = New System.Drawing.Point(20, 10)
        Me.ButtonGenerar.Name = "ButtonGenerar"
        Me.ButtonGenerar.Size = New System.Drawing.Size(102, 55)
        Me.ButtonGenerar.TabIndex = 0
        Me.ButtonGenerar.Text = "Generar"
        Me.ButtonGenerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGenerar.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 556)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 24)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(153, 19)
        Me.ToolStripStatusLabel1.Text = "Version Web Service"
        '
        'ToolStripProgressBar
        '
        Me.ToolStripProgressBar.Name = "ToolStripProgressBar"
        Me.ToolStripProgressBar.Size = New System.Drawing.Size(100, 18)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(104, 19)
        Me.ToolStripStatusLabel2.Text = "                   "
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(610, 19)
        Me.ToolStripStatusLabel3.Spring = True
        Me.ToolStripStatusLabel3.Text = "soporte@contacto.example"
        '
        'TimerBar
        '
        Me.TimerBar.Interval = 10
        '
        'GroupBoxEmpresa
        '
        Me.GroupBoxEmpresa.BackColor = System.Drawing.Color.Azure
        Me.GroupBoxEmpresa.Controls.Add(Me.MaskedTextBoxCuitAlta)
        Me.GroupBoxEmpresa.Controls.Add(Me.ButtonEmpresaCierra)
        Me.GroupBoxEmpresa.Controls.Add(Me.ButtonCancelarEmpresa)
        Me.GroupBoxEmpresa.Controls.Add(Me.CheckBoxActivaEmpresa)
        Me.GroupBoxEmpresa.Controls.Add(Me.ButtonModificarEmpresa)
        Me.GroupBoxEmpresa.Controls.Add(Me.ButtonGrabarEmpresa)
        Me.GroupBoxEmpresa.Controls.Add(Me.Label4)
        Me.GroupBoxEmpresa.Controls.Add(Me.Label3)
        Me.GroupBoxEmpresa.Controls.Add(Me.Label2)
        Me.GroupBoxEmpresa.Controls.Add(Me.TextBoxLocalidad)
        Me.GroupBoxEmpresa.Controls.Add(Me.TextBoxDomicilio)
        Me.GroupBoxEmpresa.Controls.Add(Me.TextBoxDescripcion)
        Me.GroupBoxEmpresa.Controls.Add(Me.ButtonNuevaEmpresa)
        Me.GroupBoxEmpresa.Controls.Add(Me.Label1)
        Me.GroupBoxEmpresa.Controls.Add(Me.ComboBoxEmpresasEmpresas)
        Me.GroupBoxEmpresa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxEmpresa.Location = New System.Drawing.Point(211, 99)
        Me.GroupBoxEmpresa.Name = "GroupBoxEmpresa"
        Me.GroupBoxEmpresa.Size = New System.Drawing.Size(770, 540)
        Me.GroupBoxEmpresa.TabIndex = 7
        Me.GroupBoxEmpresa.TabStop = False
        Me.GroupBoxEmpresa.Visible = False
        '
        'MaskedTextBoxCuitAlta
        '
        Me.MaskedTextBoxCuitAlta.Location = New System.Drawing.Point(198, 87)
        Me.MaskedTextBoxCuitAlta.Mask = "00-00000000-0"
        Me.MaskedTextBoxCuitAlta.Name = "MaskedTextBoxCuitAlta"
        Me.MaskedTextBoxCuitAlta.Size = New System.Drawing.Size(110, 20)
        Me.MaskedTextBoxCuitAlta.TabIndex = 18
        '
        'ButtonEmpresaCierra
        '
        Me.ButtonEmpresaCierra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEmpresaCierra.ImageIndex = 5
        Me.ButtonEmpresaCierra.ImageList = Me.ImageList
        Me.ButtonEmpresaCierra.Location = New System.Drawing.Point(501, 336)
        Me.ButtonEmpresaCierra.Name = "ButtonEmpresaCierra"
        Me.ButtonEmpresaCierra.Size = New System.Drawing.Size(102, 55)
        Me.ButtonEmpresaCierra.TabIndex = 17
        Me.ButtonEmpresaCierra.Text = "Cierra"
        Me.ButtonEmpresaCierra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEmpresaCierra.UseVisualStyleBackColor = True
        '
        'ButtonCancelarEmpresa
        '
        Me.ButtonCancelarEmpresa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancelarEmpresa.ImageIndex = 5
        Me.ButtonCancelarEmpresa.ImageList = Me.ImageList
        Me.ButtonCancelarEmpresa.Location = New System.Drawing.Point(371, 336)
        Me.ButtonCancelarEmpresa.Name = "ButtonCancelarEmpresa"
        Me.ButtonCancelarEmpresa.Size = New System.Drawing.Size(102, 55)
        Me.ButtonCancelarEmpresa.TabIndex = 16
        Me.ButtonCancelarEmpresa.Text = "Cancelar"
        Me.ButtonCancelarEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonCancelarEmpresa.UseVisualStyleBackColor = True
        '
        'CheckBoxActivaEmpresa
        '
        Me.CheckBoxActivaEmpresa.AutoSize = True
        Me.CheckBoxActivaEmpresa.Location = New System.Drawing.Point(114, 281)
        Me.CheckBoxActivaEmpresa.Name = "CheckBoxActivaEmpresa"
        Me.CheckBoxActivaEmpresa.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxActivaEmpresa.TabIndex = 14
        Me.CheckBoxActivaEmpresa.Text = "Activa"
        Me.CheckBoxActivaEmpresa.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.CheckBoxActivaEmpresa.UseVisualStyleBackColor = True
        '
        'ButtonModificarEmpresa
        '
        Me.ButtonModificarEmpresa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonModificarEmpresa.ImageIndex = 2
        Me.ButtonModificarEmpresa.ImageList = Me.ImageList
        Me.ButtonModificarEmpresa.Location = New System.Drawing.Point(239, 336)
        Me.ButtonModificarEmpresa.Name = "ButtonModificarEmpresa"
        Me.ButtonModificarEmpresa.Size = New System.Drawing.Size(102, 55)
        Me.ButtonModificarEmpresa.TabIndex = 13
        Me.ButtonModificarEmpresa.Text = "Modificar"
        Me.ButtonModificarEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonModificarEmpresa.UseVisualStyleBackColor = True
        Me.ButtonModificarEmpresa.Visible = False
        '
        'ButtonGrabarEmpresa
        '
        Me.ButtonGrabarEmpresa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabarEmpresa.ImageIndex = 2
        Me.ButtonGrabarEmpresa.ImageList = Me.ImageList
        Me.ButtonGrabarEmpresa.Location = New System.Drawing.Point(239, 336)
        Me.ButtonGrabarEmpresa.Name = "ButtonGrabarEmpresa"
        Me.ButtonGrabarEmpresa.Size = New System.Drawing.Size(102, 55)
        Me.ButtonGrabarEmpresa.TabIndex = 12
        Me.ButtonGrabarEmpresa.Text = "Grabar"
        Me.ButtonGrabarEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabarEmpresa.UseVisualStyleBackColor = True
        Me.ButtonGrabarEmpresa.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(111, 237)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Localidad"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(111, 188)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Dirección"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(111, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Razón Social"
        '
        'TextBoxLocalidad
        '
        Me.TextBoxLocalidad.Location = New System.Drawing.Point(203, 233)
        Me.TextBoxLocalidad.MaxLength = 50
        Me.TextBoxLocalidad.Name = "TextBoxLocalidad"
        Me.TextBoxLocalidad.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxLocalidad.TabIndex = 6
        '
        'TextBoxDomicilio
        '
        Me.TextBoxDomicilio.Location = New System.Drawing.Point(203, 185)
        Me.TextBoxDomicilio.MaxLength = 50
        Me.TextBoxDomicilio.Name = "TextBoxDomicilio"
        Me.TextBoxDomicilio.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxDomicilio.TabIndex = 5
        '
        'TextBoxDescripcion
        '
        Me.TextBoxDescripcion.Location = New System.Drawing.Point(203, 142)
        Me.TextBoxDescripcion.MaxLength = 50
        Me.TextBoxDescripcion.Name = "TextBoxDescripcion"
        Me.TextBoxDescripcion.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxDescripcion.TabIndex = 4
        '
        'ButtonNuevaEmpresa
        '
        Me.ButtonNuevaEmpresa.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonNuevaEmpresa.ImageIndex = 6
        Me.ButtonNuevaEmpresa.ImageList = Me.ImageList
        Me.ButtonNuevaEmpresa.Location = New System.Drawing.Point(620, 68)
        Me.ButtonNuevaEmpresa.Name = "ButtonNuevaEmpresa"
        Me.ButtonNuevaEmpresa.Size = New System.Drawing.Size(102, 55)
        Me.ButtonNuevaEmpresa.TabIndex = 3
        Me.ButtonNuevaEmpresa.Text = "Nueva"
        Me.ButtonNuevaEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonNuevaEmpresa.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(111, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Empresa "
        '
        'ComboBoxEmpresasEmpresas
        '
        Me.ComboBoxEmpresasEmpresas.FormattingEnabled = True
        Me.ComboBoxEmpresasEmpresas.Location = New System.Drawing.Point(198, 87)
        Me.ComboBoxEmpresasEmpresas.Name = "ComboBoxEmpresasEmpresas"
        Me.ComboBoxEmpresasEmpresas.Size = New System.Drawing.Size(350, 21)
        Me.ComboBoxEmpresasEmpresas.TabIndex = 1
        '
        'ButtonSalir
        '
        Me.ButtonSalir.Location = New System.Drawing.Point(49, 489)
        Me.ButtonSalir.Name = "ButtonSalir"
        Me.ButtonSalir.Size = New System.Drawing.Size(102, 55)
        Me.ButtonSalir.TabIndex = 10
        Me.ButtonSalir.Text = "Salir"
        Me.ButtonSalir.UseVisualStyleBackColor = True
        '
        'ComboBoxEmpresasEmpleados
        '
        Me.ComboBoxEmpresasEmpleados.FormattingEnabled = True
        Me.ComboBoxEmpresasEmpleados.Location = New System.Drawing.Point(119, 41)
        Me.ComboBoxEmpresasEmpleados.Name = "ComboBoxEmpresasEmpleados"
        Me.ComboBoxEmpresasEmpleados.Size = New System.Drawing.Size(350, 21)
        Me.ComboBoxEmpresasEmpleados.TabIndex = 2
        '
        'GroupBoxEmpleados
        '
        Me.GroupBoxEmpleados.BackColor = System.Drawing.Color.Azure
        Me.GroupBoxEmpleados.Controls.Add(Me.Label38)
        Me.GroupBoxEmpleados.Controls.Add(Me.ComboBoxSexo)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label37)
        Me.GroupBoxEmpleados.Controls.Add(Me.ComboBoxCategorias)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label36)
        Me.GroupBoxEmpleados.Controls.Add(Me.TextBoxLocalidadEmpleado)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label35)
        Me.GroupBoxEmpleados.Controls.Add(Me.TextBoxDomicilioEmpleado)
        Me.GroupBoxEmpleados.Controls.Add(Me.DateTimePickerIngresoEmpleado)
        Me.GroupBoxEmpleados.Controls.Add(Me.MaskedTextBoxCUILAlta)
        Me.GroupBoxEmpleados.Controls.Add(Me.LabelCantidadAfiliados)
        Me.GroupBoxEmpleados.Controls.Add(Me.LabelCantidadEmpleados)
        Me.GroupBoxEmpleados.Controls.Add(Me.ButtonImportarEmpleados)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label8)
        Me.GroupBoxEmpleados.Controls.Add(Me.LabelDescripcionEmpleados)
        Me.GroupBoxEmpleados.Controls.Add(Me.LabelCUITEmpleados)
        Me.GroupBoxEmpleados.Controls.Add(Me.ButtonNuevoEmpleado)
        Me.GroupBoxEmpleados.Controls.Add(Me.ButtonModificarEmpleado)
        Me.GroupBoxEmpleados.Controls.Add(Me.ButtonGrabarEmpleado)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label7)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label6)
        Me.GroupBoxEmpleados.Controls.Add(Me.Label5)
        Me.GroupBoxEmpleados.Controls.Add(Me.CheckBoxActivo)
        Me.GroupBoxEmpleados.Controls.Add(Me.CheckBoxAfiliado)
        Me.GroupBoxEmpleados.Controls.Add(Me.TextBoxNombreApellido)
        Me.GroupBoxEmpleados.Controls.Add(Me.ButtonEmpleadosCierra)
        Me.GroupBoxEmpleados.Controls.Add(Me.DataGridViewEmpleadosEmpresa)
        Me.GroupBoxEmpleados.Controls.Add(Me.ButtonCancelarEmpleados)
        Me.GroupBoxEmpleados.Controls.Add(Me.ComboBoxEmpresasEmpleados)
        Me.GroupBoxEmpleados.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxEmpleados.Location = New System.Drawing.Point(277, 40)
        Me.GroupBoxEmpleados.Name = "GroupBoxEmpleados"
        Me.GroupBoxEmpleados.Size = New System.Drawing.Size(770, 540)
        Me.GroupBoxEmpleados.TabIndex = 8
        Me.GroupBoxEmpleados.TabStop = False
        Me.GroupBoxEmpleados.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(633, 293)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(31, 13)
        Me.Label38.TabIndex = 143
        Me.Label38.Text = "Sexo"
        '
        'ComboBoxSexo
        '
        Me.ComboBoxSexo.FormattingEnabled = True
        Me.ComboBoxSexo.Location = New System.Drawing.Point(676, 289)
        Me.ComboBoxSexo.Name = "ComboBoxSexo"
        Me.ComboBoxSexo.Size = New System.Drawing.Size(43, 21)
        Me.ComboBoxSexo.TabIndex = 142
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(64, 366)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(52, 13)
        Me.Label37.TabIndex = 116
        Me.Label37.Text = "Categoria"
        '
        'ComboBoxCategorias
        '
        Me.ComboBoxCategorias.FormattingEnabled = True
        Me.ComboBoxCategorias.Location = New System.Drawing.Point(139, 363)
        Me.ComboBoxCategorias.Name = "ComboBoxCategorias"
        Me.ComboBoxCategorias.Size = New System.Drawing.Size(221, 21)
        Me.ComboBoxCategorias.TabIndex = 115
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(413, 330)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(53, 13)
        Me.Label36.TabIndex = 113
        Me.Label36.Text = "Localidad"
        '
        'TextBoxLocalidadEmpleado
        '
        Me.TextBoxLocalidadEmpleado.Location = New System.Drawing.Point(487, 327)
        Me.TextBoxLocalidadEmpleado.Name = "TextBoxLocalidadEmpleado"
        Me.TextBoxLocalidadEmpleado.Size = New System.Drawing.Size(254, 20)
        Me.TextBoxLocalidadEmpleado.TabIndex = 114
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(65, 330)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(49, 13)
        Me.Label35.TabIndex = 111
        Me.Label35.Text = "Domicilio"
        '
        'TextBoxDomicilioEmpleado
        '
        Me.TextBoxDomicilioEmpleado.Location = New System.Drawing.Point(139, 327)
        Me.TextBoxDomicilioEmpleado.Name = "TextBoxDomicilioEmpleado"
        Me.TextBoxDomicilioEmpleado.Size = New System.Drawing.Size(254, 20)
        Me.TextBoxDomicilioEmpleado.TabIndex = 112
        '
        'DateTimePickerIngresoEmpleado
        '
        Me.DateTimePickerIngresoEmpleado.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerIngresoEmpleado.Location = New System.Drawing.Point(165, 402)
        Me.DateTimePickerIngresoEmpleado.Name = "DateTimePickerIngresoEmpleado"
        Me.DateTimePickerIngresoEmpleado.Size = New System.Drawing.Size(88, 20)
        Me.DateTimePickerIngresoEmpleado.TabIndex = 110
        '
        'MaskedTextBoxCUILAlta
        '
        Me.MaskedTextBoxCUILAlta.Location = New System.Drawing.Point(121, 290)
        Me.MaskedTextBoxCUILAlta.Mask = "00-00000000-0"
        Me.MaskedTextBoxCUILAlta.Name = "MaskedTextBoxCUILAlta"
        Me.MaskedTextBoxCUILAlta.Size = New System.Drawing.Size(81, 20)
        Me.MaskedTextBoxCUILAlta.TabIndex = 109
        '
        'LabelCantidadAfiliados
        '
        Me.LabelCantidadAfiliados.BackColor = System.Drawing.Color.Moccasin
        Me.LabelCantidadAfiliados.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCantidadAfiliados.Location = New System.Drawing.Point(332, 253)
        Me.LabelCantidadAfiliados.Name = "LabelCantidadAfiliados"
        Me.LabelCantidadAfiliados.Size = New System.Drawing.Size(134, 20)
        Me.LabelCantidadAfiliados.TabIndex = 108
        Me.LabelCantidadAfiliados.Text = "Afiliados"
        Me.LabelCantidadAfiliados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelCantidadEmpleados
        '
        Me.LabelCantidadEmpleados.BackColor = System.Drawing.Color.Moccasin
        Me.LabelCantidadEmpleados.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCantidadEmpleados.Location = New System.Drawing.Point(66, 253)
        Me.LabelCantidadEmpleados.Name = "LabelCantidadEmpleados"
        Me.LabelCantidadEmpleados.Size = New System.Drawing.Size(134, 20)
        Me.LabelCantidadEmpleados.TabIndex = 107
        Me.LabelCantidadEmpleados.Text = "Empleados "
        Me.LabelCantidadEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonImportarEmpleados
        '
        Me.ButtonImportarEmpleados.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonImportarEmpleados.ImageIndex = 7
        Me.ButtonImportarEmpleados.ImageList = Me.ImageList
        Me.ButtonImportarEmpleados.Location = New System.Drawing.Point(629, 161)
        Me.ButtonImportarEmpleados.Name = "ButtonImportarEmpleados"
        Me.ButtonImportarEmpleados.Size = New System.Drawing.Size(102, 55)
        Me.ButtonImportarEmpleados.TabIndex = 106
        Me.ButtonImportarEmpleados.Text = "Importa"
        Me.ButtonImportarEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonImportarEmpleados.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(62, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 105
        Me.Label8.Text = "Empresa "
        '
        'LabelDescripcionEmpleados
        '
        Me.LabelDescripcionEmpleados.BackColor = System.Drawing.SystemColors.Window
        Me.LabelDescripcionEmpleados.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDescripcionEmpleados.Location = New System.Drawing.Point(246, 42)
        Me.LabelDescripcionEmpleados.Name = "LabelDescripcionEmpleados"
        Me.LabelDescripcionEmpleados.Size = New System.Drawing.Size(291, 20)
        Me.LabelDescripcionEmpleados.TabIndex = 104
        Me.LabelDescripcionEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCUITEmpleados
        '
        Me.LabelCUITEmpleados.BackColor = System.Drawing.SystemColors.Window
        Me.LabelCUITEmpleados.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCUITEmpleados.Location = New System.Drawing.Point(119, 42)
        Me.LabelCUITEmpleados.Name = "LabelCUITEmpleados"
        Me.LabelCUITEmpleados.Size = New System.Drawing.Size(97, 20)
        Me.LabelCUITEmpleados.TabIndex = 103
        Me.LabelCUITEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonNuevoEmpleado
        '
        Me.ButtonNuevoEmpleado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonNuevoEmpleado.ImageIndex = 6
        Me.ButtonNuevoEmpleado.ImageList = Me.ImageList
        Me.ButtonNuevoEmpleado.Location = New System.Drawing.Point(629, 79)
        Me.ButtonNuevoEmpleado.Name = "ButtonNuevoEmpleado"
        Me.ButtonNuevoEmpleado.Size = New System.Drawing.Size(102, 55)
        Me.ButtonNuevoEmpleado.TabIndex = 102
        Me.ButtonNuevoEmpleado.Text = "Nuevo"
        Me.ButtonNuevoEmpleado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonNuevoEmpleado.UseVisualStyleBackColor = True
        '
        'ButtonModificarEmpleado
        '
        Me.ButtonModificarEmpleado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonModificarEmpleado.ImageIndex = 2
        Me.ButtonModificarEmpleado.ImageList = Me.ImageList
        Me.ButtonModificarEmpleado.Location = New System.Drawing.Point(291, 445)
        Me.ButtonModificarEmpleado.Name = "ButtonModificarEmpleado"
        Me.ButtonModificarEmpleado.Size = New System.Drawing.Size(102, 55)
        Me.ButtonModificarEmpleado.TabIndex = 36
        Me.ButtonModificarEmpleado.Text = "Modificar"
        Me.ButtonModificarEmpleado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonModificarEmpleado.UseVisualStyleBackColor = True
        Me.ButtonModificarEmpleado.Visible = False
        '
        'ButtonGrabarEmpleado
        '
        Me.ButtonGrabarEmpleado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabarEmpleado.ImageIndex = 2
        Me.ButtonGrabarEmpleado.ImageList = Me.ImageList
        Me.ButtonGrabarEmpleado.Location = New System.Drawing.Point(155, 445)
        Me.ButtonGrabarEmpleado.Name = "ButtonGrabarEmpleado"
        Me.ButtonGrabarEmpleado.Size = New System.Drawing.Size(102, 55)
        Me.ButtonGrabarEmpleado.TabIndex = 35
        Me.ButtonGrabarEmpleado.Text = "Grabar"
        Me.ButtonGrabarEmpleado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabarEmpleado.UseVisualStyleBackColor = True
        Me.ButtonGrabarEmpleado.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(64, 406)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Fecha Ingreso"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(222, 293)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Apellido Nombre"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(64, 293)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "CUIL"
        '
        'CheckBoxActivo
        '
        Me.CheckBoxActivo.AutoSize = True
        Me.CheckBoxActivo.Location = New System.Drawing.Point(463, 404)
        Me.CheckBoxActivo.Name = "CheckBoxActivo"
        Me.CheckBoxActivo.Size = New System.Drawing.Size(56, 17)
        Me.CheckBoxActivo.TabIndex = 34
        Me.CheckBoxActivo.Text = "Activo"
        Me.CheckBoxActivo.UseVisualStyleBackColor = True
        '
        'CheckBoxAfiliado
        '
        Me.CheckBoxAfiliado.AutoSize = True
        Me.CheckBoxAfiliado.Location = New System.Drawing.Point(342, 404)
        Me.CheckBoxAfiliado.Name = "CheckBoxAfiliado"
        Me.CheckBoxAfiliado.Size = New System.Drawing.Size(60, 17)
        Me.CheckBoxAfiliado.TabIndex = 33
        Me.CheckBoxAfiliado.Text = "Afiliado"
        Me.CheckBoxAfiliado.UseVisualStyleBackColor = True
        '
        'TextBoxNombreApellido
        '
        Me.TextBoxNombreApellido.Location = New System.Drawing.Point(324, 290)
        Me.TextBoxNombreApellido.MaxLength = 50
        Me.TextBoxNombreApellido.Name = "TextBoxNombreApellido"
        Me.TextBoxNombreApellido.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxNombreApellido.TabIndex = 31
        '
        'ButtonEmpleadosCierra
        '
        Me.ButtonEmpleadosCierra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonEmpleadosCierra.ImageIndex = 5
        Me.ButtonEmpleadosCierra.ImageList = Me.ImageList
        Me.ButtonEmpleadosCierra.Location = New System.Drawing.Point(567, 445)
        Me.ButtonEmpleadosCierra.Name = "ButtonEmpleadosCierra"
        Me.ButtonEmpleadosCierra.Size = New System.Drawing.Size(102, 55)
        Me.ButtonEmpleadosCierra.TabIndex = 21
        Me.ButtonEmpleadosCierra.Text = "Cierra"
        Me.ButtonEmpleadosCierra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonEmpleadosCierra.UseVisualStyleBackColor = True
        '
        'DataGridViewEmpleadosEmpresa
        '
        Me.DataGridViewEmpleadosEmpresa.AllowUserToAddRows = False
        Me.DataGridViewEmpleadosEmpresa.AllowUserToDeleteRows = False
        Me.DataGridViewEmpleadosEmpresa.AllowUserToOrderColumns = True
        Me.DataGridViewEmpleadosEmpresa.BackgroundColor = System.Drawing.Color.Azure
        Me.DataGridViewEmpleadosEmpresa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewEmpleadosEmpresa.Location = New System.Drawing.Point(65, 79)
        Me.DataGridViewEmpleadosEmpresa.MultiSelect = False
        Me.DataGridViewEmpleadosEmpresa.Name = "DataGridViewEmpleadosEmpresa"
        Me.DataGridViewEmpleadosEmpresa.ReadOnly = True
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewEmpleadosEmpresa.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewEmpleadosEmpresa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewEmpleadosEmpresa.Size = New System.Drawing.Size(523, 155)
        Me.DataGridViewEmpleadosEmpresa.TabIndex = 19
        '
        'ButtonCancelarEmpleados
        '
        Me.ButtonCancelarEmpleados.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancelarEmpleados.ImageIndex = 5
        Me.ButtonCancelarEmpleados.ImageList = Me.ImageList
        Me.ButtonCancelarEmpleados.Location = New System.Drawing.Point(424, 445)
        Me.ButtonCancelarEmpleados.Name = "ButtonCancelarEmpleados"
        Me.ButtonCancelarEmpleados.Size = New System.Drawing.Size(102, 55)
        Me.ButtonCancelarEmpleados.TabIndex = 17
        Me.ButtonCancelarEmpleados.Text = "Cancelar"
        Me.ButtonCancelarEmpleados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonCancelarEmpleados.UseVisualStyleBackColor = True
        '
        'GroupBoxGeneracion
        '
        Me.GroupBoxGeneracion.Controls.Add(Me.CheckBoxCalculaPorcentaje)
        Me.GroupBoxGeneracion.Controls.Add(Me.Button2)
        Me.GroupBoxGeneracion.Controls.Add(Me.ButtonGeneraDeclara)
        Me.GroupBoxGeneracion.Controls.Add(Me.TabControlGenerar)
        Me.GroupBoxGeneracion.Controls.Add(Me.RadioButtonRectificativa)
        Me.GroupBoxGeneracion.Controls.Add(Me.RadioButtonOriginal)
        Me.GroupBoxGeneracion.Controls.Add(Me.MaskedTextBoxPeriodo)
        Me.GroupBoxGeneracion.Controls.Add(Me.Label10)
        Me.GroupBoxGeneracion.Controls.Add(Me.ButtonCancelarGenera)
        Me.GroupBoxGeneracion.Controls.Add(Me.ButtonGeneraCierra)
        Me.GroupBoxGeneracion.Controls.Add(Me.Label9)
        Me.GroupBoxGeneracion.Controls.Add(Me.LabelDescripcionGenera)
        Me.GroupBoxGeneracion.Controls.Add(Me.LabelCUITGenera)
        Me.GroupBoxGeneracion.Controls.Add(Me.ComboBoxEmpresasGenera)
        Me.GroupBoxGeneracion.Location = New System.Drawing.Point(238, 65)
        Me.GroupBoxGeneracion.Name = "GroupBoxGeneracion"
        Me.GroupBoxGeneracion.Size = New System.Drawing.Size(770, 540)
        Me.GroupBoxGeneracion.TabIndex = 11
        Me.GroupBoxGeneracion.TabStop = False
        Me.GroupBoxGeneracion.Visible = False
        '
        'CheckBoxCalculaPorcentaje
        '
        Me.CheckBoxCalculaPorcentaje.AutoSize = True
        Me.CheckBoxCalculaPorcentaje.Location = New System.Drawing.Point(426, 66)
        Me.CheckBoxCalculaPorcentaje.Name = "CheckBoxCalculaPorcentaje"
        Me.CheckBoxCalculaPorcentaje.Size = New System.Drawing.Size(115, 17)
        Me.CheckBoxCalculaPorcentaje.TabIndex = 124
        Me.CheckBoxCalculaPorcentaje.Text = "Calcula Porcentaje"
        Me.CheckBoxCalculaPorcentaje.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(626, 52)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(51, 28)
        Me.Button2.TabIndex = 122
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'ButtonGeneraDeclara
        '
        Me.ButtonGeneraDeclara.Enabled = False
        Me.ButtonGeneraDeclara.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGeneraDeclara.ImageIndex = 5
        Me.ButtonGeneraDeclara.ImageList = Me.ImageList
        Me.ButtonGeneraDeclara.Location = New System.Drawing.Point(372, 458)
        Me.ButtonGeneraDeclara.Name = "ButtonGeneraDeclara"
        Me.ButtonGeneraDeclara.Size = New System.Drawing.Size(102, 55)
        Me.ButtonGeneraDeclara.TabIndex = 121
        Me.ButtonGeneraDeclara.Text = "Generar"
        Me.ButtonGeneraDeclara.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGeneraDeclara.UseVisualStyleBackColor = True
        '
        'TabControlGenerar
        '
        Me.TabControlGenerar.Controls.Add(Me.TabPage1)
        Me.TabControlGenerar.Controls.Add(Me.TabPage2)
        Me.TabControlGenerar.Enabled = False
        Me.TabControlGenerar.Location = New System.Drawing.Point(23, 104)
        Me.TabControlGenerar.Name = "TabControlGenerar"
        Me.TabControlGenerar.SelectedIndex = 0
        Me.TabControlGenerar.Size = New System.Drawing.Size(705, 339)
        Me.TabControlGenerar.TabIndex = 120
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label44)
        Me.TabPage1.Controls.Add(Me.LabelFechaPagoElectronico)
        Me.TabPage1.Controls.Add(Me.LabelTasa)
        Me.TabPage1.Controls.Add(Me.Label21)
        Me.TabPage1.Controls.Add(Me.LabeTotalDeposito)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.LabelTotalIntereses)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.LabelTotalOtros)
        Me.TabPage1.Controls.Add(Me.Labe22)
        Me.TabPage1.Controls.Add(Me.LabelTotalCuota)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.LabelTotalAporte)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.LabelAfiliadosDeclara)
        Me.TabPage1.Controls.Add(Me.LabelEmpleadosDeclara)
        Me.TabPage1.Controls.Add(Me.RadioButtonSegundoVencimiento)
        Me.TabPage1.Controls.Add(Me.RadioButtonPrimerVencimiento)
        Me.TabPage1.Controls.Add(Me.DateTimePickerSegundoVencimiento)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.LabelFechaVencimiento)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(697, 313)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Resumen"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(241, 39)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(93, 13)
        Me.Label44.TabIndex = 148
        Me.Label44.Text = "Venc. Pago Elect."
        '
        'LabelFechaPagoElectronico
        '
        Me.LabelFechaPagoElectronico.BackColor = System.Drawing.Color.LightGreen
        Me.LabelFechaPagoElectronico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFechaPagoElectronico.Location = New System.Drawing.Point(351, 34)
        Me.LabelFechaPagoElectronico.Name = "LabelFechaPagoElectronico"
        Me.LabelFechaPagoElectronico.Size = New System.Drawing.Size(69, 20)
        Me.LabelFechaPagoElectronico.TabIndex = 147
        Me.LabelFechaPagoElectronico.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelTasa
        '
        Me.LabelTasa.BackColor = System.Drawing.SystemColors.Window
        Me.LabelTasa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelTasa.Location = New System.Drawing.Point(543, 218)
        Me.LabelTasa.Name = "LabelTasa"
        Me.LabelTasa.Size = New System.Drawing.Size(69, 20)
        Me.LabelTasa.TabIndex = 145
        Me.LabelTasa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelTasa.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(268, 273)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 140
        Me.Label21.Text = "Total Deposito"
        '
        'LabeTotalDeposito
        '
        Me.LabeTotalDeposito.BackColor = System.Drawing.SystemColors.Window
        Me.LabeTotalDeposito.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabeTotalDeposito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabeTotalDeposito.Location = New System.Drawing.Point(378, 269)
        Me.LabeTotalDeposito.Name = "LabeTotalDeposito"
        Me.LabeTotalDeposito.Size = New System.Drawing.Size(94, 20)
        Me.LabeTotalDeposito.TabIndex = 139
        Me.LabeTotalDeposito.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(269, 234)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(77, 13)
        Me.Label26.TabIndex = 138
        Me.Label26.Text = "Total Intereses"
        '
        'LabelTotalIntereses
        '
        Me.LabelTotalIntereses.BackColor = System.Drawing.SystemColors.Window
        Me.LabelTotalIntereses.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelTotalIntereses.Location = New System.Drawing.Point(379, 230)
        Me.LabelTotalIntereses.Name = "LabelTotalIntereses"
        Me.LabelTotalIntereses.Size = New System.Drawing.Size(94, 20)
        Me.LabelTotalIntereses.TabIndex = 137
        Me.LabelTotalIntereses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(269, 190)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 13)
        Me.Label24.TabIndex = 136
        Me.Label24.Text = "Total Otros"
        '
        'LabelTotalOtros
        '
        Me.LabelTotalOtros.BackColor = System.Drawing.SystemColors.Window
        Me.LabelTotalOtros.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelTotalOtros.Location = New System.Drawing.Point(379, 186)
        Me.LabelTotalOtros.Name = "LabelTotalOtros"
        Me.LabelTotalOtros.Size = New System.Drawing.Size(94, 20)
        Me.LabelTotalOtros.TabIndex = 135
        Me.LabelTotalOtros.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labe22
        '
        Me.Labe22.AutoSize = True
        Me.Labe22.Location = New System.Drawing.Point(269, 148)
        Me.Labe22.Name = "Labe22"
        Me.Labe22.Size = New System.Drawing.Size(62, 13)
        Me.Labe22.TabIndex = 134
        Me.Labe22.Text = "Total Cuota"
        '
        'LabelTotalCuota
        '
        Me.LabelTotalCuota.BackColor = System.Drawing.SystemColors.Window
        Me.LabelTotalCuota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelTotalCuota.Location = New System.Drawing.Point(379, 144)
        Me.LabelTotalCuota.Name = "LabelTotalCuota"
        Me.LabelTotalCuota.Size = New System.Drawing.Size(94, 20)
        Me.LabelTotalCuota.TabIndex = 133
        Me.LabelTotalCuota.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(269, 109)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 132
        Me.Label20.Text = "Total Aporte"
        '
        'LabelTotalAporte
        '
        Me.LabelTotalAporte.BackColor = System.Drawing.SystemColors.Window
        Me.LabelTotalAporte.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelTotalAporte.Location = New System.Drawing.Point(379, 105)
        Me.LabelTotalAporte.Name = "LabelTotalAporte"
        Me.LabelTotalAporte.Size = New System.Drawing.Size(94, 20)
        Me.LabelTotalAporte.TabIndex = 131
        Me.LabelTotalAporte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(33, 148)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(91, 13)
        Me.Label18.TabIndex = 130
        Me.Label18.Text = "Cantidad Afiliados"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 109)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 13)
        Me.Label17.TabIndex = 129
        Me.Label17.Text = "Cantidad Empleados"
        '
        'LabelAfiliadosDeclara
        '
        Me.LabelAfiliadosDeclara.BackColor = System.Drawing.SystemColors.Window
        Me.LabelAfiliadosDeclara.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelAfiliadosDeclara.Location = New System.Drawing.Point(135, 144)
        Me.LabelAfiliadosDeclara.Name = "LabelAfiliadosDeclara"
        Me.LabelAfiliadosDeclara.Size = New System.Drawing.Size(69, 20)
        Me.LabelAfiliadosDeclara.TabIndex = 128
        Me.LabelAfiliadosDeclara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelEmpleadosDeclara
        '
        Me.LabelEmpleadosDeclara.BackColor = System.Drawing.SystemColors.Window
        Me.LabelEmpleadosDeclara.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelEmpleadosDeclara.Location = New System.Drawing.Point(135, 105)
        Me.LabelEmpleadosDeclara.Name = "LabelEmpleadosDeclara"
        Me.LabelEmpleadosDeclara.Size = New System.Drawing.Size(69, 20)
        Me.LabelEmpleadosDeclara.TabIndex = 127
        Me.LabelEmpleadosDeclara.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadioButtonSegundoVencimiento
        '
        Me.RadioButtonSegundoVencimiento.AutoSize = True
        Me.RadioButtonSegundoVencimiento.Location = New System.Drawing.Point(459, 39)
        Me.RadioButtonSegundoVencimiento.Name = "RadioButtonSegundoVencimiento"
        Me.RadioButtonSegundoVencimiento.Size = New System.Drawing.Size(14, 13)
        Me.RadioButtonSegundoVencimiento.TabIndex = 126
        Me.RadioButtonSegundoVencimiento.UseVisualStyleBackColor = True
        '
        'RadioButtonPrimerVencimiento
        '
        Me.RadioButtonPrimerVencimiento.AutoSize = True
        Me.RadioButtonPrimerVencimiento.Checked = True
        Me.RadioButtonPrimerVencimiento.Location = New System.Drawing.Point(21, 41)
        Me.RadioButtonPrimerVencimiento.Name = "RadioButtonPrimerVencimiento"
        Me.RadioButtonPrimerVencimiento.Size = New System.Drawing.Size(14, 13)
        Me.RadioButtonPrimerVencimiento.TabIndex = 125
        Me.RadioButtonPrimerVencimiento.TabStop = True
        Me.RadioButtonPrimerVencimiento.UseVisualStyleBackColor = True
        '
        'DateTimePickerSegundoVencimiento
        '
        Me.DateTimePickerSegundoVencimiento.Enabled = False
        Me.DateTimePickerSegundoVencimiento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerSegundoVencimiento.Location = New System.Drawing.Point(582, 35)
        Me.DateTimePickerSegundoVencimiento.MinDate = New Date(2013, 1, 1, 0, 0, 0, 0)
        Me.DateTimePickerSegundoVencimiento.Name = "DateTimePickerSegundoVencimiento"
        Me.DateTimePickerSegundoVencimiento.Size = New System.Drawing.Size(85, 20)
        Me.DateTimePickerSegundoVencimiento.TabIndex = 124
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(480, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 13)
        Me.Label12.TabIndex = 123
        Me.Label12.Text = "2do Vencimiento"
        '
        'LabelFechaVencimiento
        '
        Me.LabelFechaVencimiento.BackColor = System.Drawing.SystemColors.Window
        Me.LabelFechaVencimiento.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFechaVencimiento.Location = New System.Drawing.Point(147, 35)
        Me.LabelFechaVencimiento.Name = "LabelFechaVencimiento"
        Me.LabelFechaVencimiento.Size = New System.Drawing.Size(69, 20)
        Me.LabelFechaVencimiento.TabIndex = 121
        Me.LabelFechaVencimiento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(45, 39)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 13)
        Me.Label11.TabIndex = 120
        Me.Label11.Text = "1er Vencimiento"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PanelEsctruturaBejerman)
        Me.TabPage2.Controls.Add(Me.PanelCopiaPeriodo)
        Me.TabPage2.Controls.Add(Me.PanelOpciones)
        Me.TabPage2.Controls.Add(Me.DataGridViewDeclaras)
        Me.TabPage2.Controls.Add(Me.PanelGrabar)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(697, 313)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detalle Empleados"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PanelEsctruturaBejerman
        '
        Me.PanelEsctruturaBejerman.Controls.Add(Me.Button1)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.ButtonProcesaBejerman)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.Label30)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.Label31)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.Label32)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.Label33)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.ComboBoxCuota)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.ComboBoxAporte)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.ComboBoxRemuneracion)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.ComboBoxCUIL)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.Label34)
        Me.PanelEsctruturaBejerman.Controls.Add(Me.ComboBoxSheet)
        Me.PanelEsctruturaBejerman.Location = New System.Drawing.Point(20, 8)
        Me.PanelEsctruturaBejerman.Name = "PanelEsctruturaBejerman"
        Me.PanelEsctruturaBejerman.Size = New System.Drawing.Size(652, 214)
        Me.PanelEsctruturaBejerman.TabIndex = 126
        Me.PanelEsctruturaBejerman.Visible = False
        '
        'Button1
        '
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageIndex = 5
        Me.Button1.ImageList = Me.ImageList
        Me.Button1.Location = New System.Drawing.Point(209, 131)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 55)
        Me.Button1.TabIndex = 124
        Me.Button1.Text = "Cierra"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ButtonProcesaBejerman
        '
        Me.ButtonProcesaBejerman.Location = New System.Drawing.Point(367, 131)
        Me.ButtonProcesaBejerman.Name = "ButtonProcesaBejerman"
        Me.ButtonProcesaBejerman.Size = New System.Drawing.Size(102, 55)
        Me.ButtonProcesaBejerman.TabIndex = 123
        Me.ButtonProcesaBejerman.Text = "Importa"
        Me.ButtonProcesaBejerman.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(526, 74)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(62, 13)
        Me.Label30.TabIndex = 122
        Me.Label30.Text = "Cuota Sind."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(378, 73)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(38, 13)
        Me.Label31.TabIndex = 121
        Me.Label31.Text = "Aporte"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(206, 73)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(76, 13)
        Me.Label32.TabIndex = 120
        Me.Label32.Text = "Remuneración"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(74, 74)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(31, 13)
        Me.Label33.TabIndex = 119
        Me.Label33.Text = "CUIL"
        '
        'ComboBoxCuota
        '
        Me.ComboBoxCuota.FormattingEnabled = True
        Me.ComboBoxCuota.Location = New System.Drawing.Point(490, 89)
        Me.ComboBoxCuota.Name = "ComboBoxCuota"
        Me.ComboBoxCuota.Size = New System.Drawing.Size(119, 21)
        Me.ComboBoxCuota.TabIndex = 118
        '
        'ComboBoxAporte
        '
        Me.ComboBoxAporte.FormattingEnabled = True
        Me.ComboBoxAporte.Location = New System.Drawing.Point(336, 89)
        Me.ComboBoxAporte.Name = "ComboBoxAporte"
        Me.ComboBoxAporte.Size = New System.Drawing.Size(119, 21)
        Me.ComboBoxAporte.TabIndex = 117
        '
        'ComboBoxRemuneracion
        '
        Me.ComboBoxRemuneracion.FormattingEnabled = True
        Me.ComboBoxRemuneracion.Location = New System.Drawing.Point(182, 89)
        Me.ComboBoxRemuneracion.Name = "ComboBoxRemuneracion"
        Me.ComboBoxRemuneracion.Size = New System.Drawing.Size(119, 21)
        Me.ComboBoxRemuneracion.TabIndex = 116
        '
        'ComboBoxCUIL
        '
        Me.ComboBoxCUIL.FormattingEnabled = True
        Me.ComboBoxCUIL.Location = New System.Drawing.Point(28, 89)
        Me.ComboBoxCUIL.Name = "ComboBoxCUIL"
        Me.ComboBoxCUIL.Size = New System.Drawing.Size(119, 21)
        Me.ComboBoxCUIL.TabIndex = 115
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(20, 25)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(85, 13)
        Me.Label34.TabIndex = 114
        Me.Label34.Text = "Seleccione Hoja"
        '
        'ComboBoxSheet
        '
        Me.ComboBoxSheet.FormattingEnabled = True
        Me.ComboBoxSheet.Location = New System.Drawing.Point(122, 22)
        Me.ComboBoxSheet.Name = "ComboBoxSheet"
        Me.ComboBoxSheet.Size = New System.Drawing.Size(95, 21)
        Me.ComboBoxSheet.TabIndex = 0
        '
        'PanelCopiaPeriodo
        '
        Me.PanelCopiaPeriodo.Controls.Add(Me.Label28)
        Me.PanelCopiaPeriodo.Controls.Add(Me.MaskedTextBoxPeriodoCopia)
        Me.PanelCopiaPeriodo.Controls.Add(Me.ButtonCierraCopia)
        Me.PanelCopiaPeriodo.Controls.Add(Me.ButtonConfirmaCopia)
        Me.PanelCopiaPeriodo.Location = New System.Drawing.Point(7, 139)
        Me.PanelCopiaPeriodo.Name = "PanelCopiaPeriodo"
        Me.PanelCopiaPeriodo.Size = New System.Drawing.Size(685, 154)
        Me.PanelCopiaPeriodo.TabIndex = 127
        Me.PanelCopiaPeriodo.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(268, 36)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(43, 13)
        Me.Label28.TabIndex = 132
        Me.Label28.Text = "Periodo"
        '
        'MaskedTextBoxPeriodoCopia
        '
        Me.MaskedTextBoxPeriodoCopia.Location = New System.Drawing.Point(335, 33)
        Me.MaskedTextBoxPeriodoCopia.Mask = "0000/00"
        Me.MaskedTextBoxPeriodoCopia.Name = "MaskedTextBoxPeriodoCopia"
        Me.MaskedTextBoxPeriodoCopia.Size = New System.Drawing.Size(64, 20)
        Me.MaskedTextBoxPeriodoCopia.TabIndex = 131
        '
        'ButtonCierraCopia
        '
        Me.ButtonCierraCopia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCierraCopia.ImageIndex = 5
        Me.ButtonCierraCopia.ImageList = Me.ImageList
        Me.ButtonCierraCopia.Location = New System.Drawing.Point(230, 74)
        Me.ButtonCierraCopia.Name = "ButtonCierraCopia"
        Me.ButtonCierraCopia.Size = New System.Drawing.Size(102, 55)
        Me.ButtonCierraCopia.TabIndex = 130
        Me.ButtonCierraCopia.Text = "Cierra"
        Me.ButtonCierraCopia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonCierraCopia.UseVisualStyleBackColor = True
        '
        'ButtonConfirmaCopia
        '
        Me.ButtonConfirmaCopia.Location = New System.Drawing.Point(388, 74)
        Me.ButtonConfirmaCopia.Name = "ButtonConfirmaCopia"
        Me.ButtonConfirmaCopia.Size = New System.Drawing.Size(102, 55)
        Me.ButtonConfirmaCopia.TabIndex = 129
        Me.ButtonConfirmaCopia.Text = "Copiar"
        Me.ButtonConfirmaCopia.UseVisualStyleBackColor = True
        '
        'PanelOpciones
        '
        Me.PanelOpciones.Controls.Add(Me.ButtonCopiar)
        Me.PanelOpciones.Controls.Add(Me.ButtonHollistor)
        Me.PanelOpciones.Controls.Add(Me.ButtonBejerman)
        Me.PanelOpciones.Controls.Add(Me.ButtonGrabar)
        Me.PanelOpciones.Controls.Add(Me.ButtonImportarAportes)
        Me.PanelOpciones.Location = New System.Drawing.Point(6, 175)
        Me.PanelOpciones.Name = "PanelOpciones"
        Me.PanelOpciones.Size = New System.Drawing.Size(673, 128)
        Me.PanelOpciones.TabIndex = 115
        '
        'ButtonCopiar
        '
        Me.ButtonCopiar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCopiar.ImageIndex = 9
        Me.ButtonCopiar.ImageList = Me.ImageList
        Me.ButtonCopiar.Location = New System.Drawing.Point(417, 38)
        Me.ButtonCopiar.Name = "ButtonCopiar"
        Me.ButtonCopiar.Size = New System.Drawing.Size(101, 51)
        Me.ButtonCopiar.TabIndex = 7
        Me.ButtonCopiar.Text = "Copiar"
        Me.ButtonCopiar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonCopiar.UseVisualStyleBackColor = True
        '
        'ButtonHollistor
        '
        Me.ButtonHollistor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonHollistor.ImageIndex = 10
        Me.ButtonHollistor.ImageList = Me.ImageList
        Me.ButtonHollistor.Location = New System.Drawing.Point(167, 38)
        Me.ButtonHollistor.Name = "ButtonHollistor"
        Me.ButtonHollistor.Size = New System.Drawing.Size(99, 51)
        Me.ButtonHollistor.TabIndex = 6
        Me.ButtonHollistor.Text = "Importar Hollistor"
        Me.ButtonHollistor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonHollistor.UseVisualStyleBackColor = True
        '
        'ButtonBejerman
        '
        Me.ButtonBejerman.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonBejerman.ImageIndex = 10
        Me.ButtonBejerman.ImageList = Me.ImageList
        Me.ButtonBejerman.Location = New System.Drawing.Point(42, 38)
        Me.ButtonBejerman.Name = "ButtonBejerman"
        Me.ButtonBejerman.Size = New System.Drawing.Size(99, 51)
        Me.ButtonBejerman.TabIndex = 5
        Me.ButtonBejerman.Text = "Importar Bejerman"
        Me.ButtonBejerman.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonBejerman.UseVisualStyleBackColor = True
        '
        'ButtonGrabar
        '
        Me.ButtonGrabar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabar.ImageIndex = 9
        Me.ButtonGrabar.ImageList = Me.ImageList
        Me.ButtonGrabar.Location = New System.Drawing.Point(544, 38)
        Me.ButtonGrabar.Name = "ButtonGrabar"
        Me.ButtonGrabar.Size = New System.Drawing.Size(99, 51)
        Me.ButtonGrabar.TabIndex = 1
        Me.ButtonGrabar.Text = "Carga Manual"
        Me.ButtonGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabar.UseVisualStyleBackColor = True
        '
        'ButtonImportarAportes
        '
        Me.ButtonImportarAportes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonImportarAportes.ImageIndex = 10
        Me.ButtonImportarAportes.ImageList = Me.ImageList
        Me.ButtonImportarAportes.Location = New System.Drawing.Point(292, 38)
        Me.ButtonImportarAportes.Name = "ButtonImportarAportes"
        Me.ButtonImportarAportes.Size = New System.Drawing.Size(99, 51)
        Me.ButtonImportarAportes.TabIndex = 0
        Me.ButtonImportarAportes.Text = "Importar txt"
        Me.ButtonImportarAportes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonImportarAportes.UseVisualStyleBackColor = True
        '
        'DataGridViewDeclaras
        '
        Me.DataGridViewDeclaras.AllowUserToAddRows = False
        Me.DataGridViewDeclaras.AllowUserToDeleteRows = False
        Me.DataGridViewDeclaras.AllowUserToOrderColumns = True
        Me.DataGridViewDeclaras.BackgroundColor = System.Drawing.Color.Azure
        Me.DataGridViewDeclaras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewDeclaras.Location = New System.Drawing.Point(21, 15)
        Me.DataGridViewDeclaras.MultiSelect = False
        Me.DataGridViewDeclaras.Name = "DataGridViewDeclaras"
        Me.DataGridViewDeclaras.ReadOnly = True
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewDeclaras.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewDeclaras.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewDeclaras.Size = New System.Drawing.Size(628, 155)
        Me.DataGridViewDeclaras.TabIndex = 20
        '
        'PanelGrabar
        '
        Me.PanelGrabar.Controls.Add(Me.CheckBoxExcepcion)
        Me.PanelGrabar.Controls.Add(Me.Label23)
        Me.PanelGrabar.Controls.Add(Me.Label19)
        Me.PanelGrabar.Controls.Add(Me.TextBoxOtrosConceptos)
        Me.PanelGrabar.Controls.Add(Me.ButtonGrabaAportes)
        Me.PanelGrabar.Controls.Add(Me.Label16)
        Me.PanelGrabar.Controls.Add(Me.TextBoxCuota)
        Me.PanelGrabar.Controls.Add(Me.Label15)
        Me.PanelGrabar.Controls.Add(Me.TextBoxAporte)
        Me.PanelGrabar.Controls.Add(Me.Label14)
        Me.PanelGrabar.Controls.Add(Me.Label13)
        Me.PanelGrabar.Controls.Add(Me.LabelCUILGenera)
        Me.PanelGrabar.Controls.Add(Me.TextBoxRemuneracion)
        Me.PanelGrabar.Location = New System.Drawing.Point(21, 183)
        Me.PanelGrabar.Name = "PanelGrabar"
        Me.PanelGrabar.Size = New System.Drawing.Size(647, 124)
        Me.PanelGrabar.TabIndex = 114
        Me.PanelGrabar.Visible = False
        '
        'CheckBoxExcepcion
        '
        Me.CheckBoxExcepcion.AutoSize = True
        Me.CheckBoxExcepcion.Location = New System.Drawing.Point(255, 14)
        Me.CheckBoxExcepcion.Name = "CheckBoxExcepcion"
        Me.CheckBoxExcepcion.Size = New System.Drawing.Size(76, 17)
        Me.CheckBoxExcepcion.TabIndex = 129
        Me.CheckBoxExcepcion.Text = "Excepción"
        Me.CheckBoxExcepcion.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(237, 21)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(0, 13)
        Me.Label23.TabIndex = 128
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(200, 101)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 13)
        Me.Label19.TabIndex = 124
        Me.Label19.Text = "Otros Conceptos"
        '
        'TextBoxOtrosConceptos
        '
        Me.TextBoxOtrosConceptos.Location = New System.Drawing.Point(297, 97)
        Me.TextBoxOtrosConceptos.Name = "TextBoxOtrosConceptos"
        Me.TextBoxOtrosConceptos.Size = New System.Drawing.Size(68, 20)
        Me.TextBoxOtrosConceptos.TabIndex = 123
        Me.TextBoxOtrosConceptos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ButtonGrabaAportes
        '
        Me.ButtonGrabaAportes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGrabaAportes.ImageIndex = 9
        Me.ButtonGrabaAportes.ImageList = Me.ImageList
        Me.ButtonGrabaAportes.Location = New System.Drawing.Point(530, 16)
        Me.ButtonGrabaAportes.Name = "ButtonGrabaAportes"
        Me.ButtonGrabaAportes.Size = New System.Drawing.Size(86, 45)
        Me.ButtonGrabaAportes.TabIndex = 122
        Me.ButtonGrabaAportes.Text = "Grabar"
        Me.ButtonGrabaAportes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGrabaAportes.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(367, 62)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 121
        Me.Label16.Text = "Cuota"
        '
        'TextBoxCuota
        '
        Me.TextBoxCuota.Location = New System.Drawing.Point(419, 59)
        Me.TextBoxCuota.Name = "TextBoxCuota"
        Me.TextBoxCuota.Size = New System.Drawing.Size(81, 20)
        Me.TextBoxCuota.TabIndex = 120
        Me.TextBoxCuota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(200, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 13)
        Me.Label15.TabIndex = 119
        Me.Label15.Text = "Aporte"
        '
        'TextBoxAporte
        '
        Me.TextBoxAporte.Location = New System.Drawing.Point(256, 59)
        Me.TextBoxAporte.Name = "TextBoxAporte"
        Me.TextBoxAporte.Size = New System.Drawing.Size(81, 20)
        Me.TextBoxAporte.TabIndex = 118
        Me.TextBoxAporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(28, 62)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 13)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Remuneración"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(31, 13)
        Me.Label13.TabIndex = 116
        Me.Label13.Text = "CUIL"
        '
        'LabelCUILGenera
        '
        Me.LabelCUILGenera.BackColor = System.Drawing.SystemColors.Window
        Me.LabelCUILGenera.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCUILGenera.Location = New System.Drawing.Point(80, 14)
        Me.LabelCUILGenera.Name = "LabelCUILGenera"
        Me.LabelCUILGenera.Size = New System.Drawing.Size(97, 20)
        Me.LabelCUILGenera.TabIndex = 115
        Me.LabelCUILGenera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxRemuneracion
        '
        Me.TextBoxRemuneracion.Location = New System.Drawing.Point(110, 59)
        Me.TextBoxRemuneracion.Name = "TextBoxRemuneracion"
        Me.TextBoxRemuneracion.Size = New System.Drawing.Size(68, 20)
        Me.TextBoxRemuneracion.TabIndex = 114
        Me.TextBoxRemuneracion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioButtonRectificativa
        '
        Me.RadioButtonRectificativa.AutoSize = True
        Me.RadioButtonRectificativa.Location = New System.Drawing.Point(293, 65)
        Me.RadioButtonRectificativa.Name = "RadioButtonRectificativa"
        Me.RadioButtonRectificativa.Size = New System.Drawing.Size(84, 17)
        Me.RadioButtonRectificativa.TabIndex = 116
        Me.RadioButtonRectificativa.TabStop = True
        Me.RadioButtonRectificativa.Text = "Rectificativa"
        Me.RadioButtonRectificativa.UseVisualStyleBackColor = True
        '
        'RadioButtonOriginal
        '
        Me.RadioButtonOriginal.AutoSize = True
        Me.RadioButtonOriginal.Checked = True
        Me.RadioButtonOriginal.Location = New System.Drawing.Point(197, 65)
        Me.RadioButtonOriginal.Name = "RadioButtonOriginal"
        Me.RadioButtonOriginal.Size = New System.Drawing.Size(60, 17)
        Me.RadioButtonOriginal.TabIndex = 115
        Me.RadioButtonOriginal.TabStop = True
        Me.RadioButtonOriginal.Text = "Original"
        Me.RadioButtonOriginal.UseVisualStyleBackColor = True
        '
        'MaskedTextBoxPeriodo
        '
        Me.MaskedTextBoxPeriodo.Location = New System.Drawing.Point(97, 63)
        Me.MaskedTextBoxPeriodo.Mask = "0000/00"
        Me.MaskedTextBoxPeriodo.Name = "MaskedTextBoxPeriodo"
        Me.MaskedTextBoxPeriodo.Size = New System.Drawing.Size(64, 20)
        Me.MaskedTextBoxPeriodo.TabIndex = 114
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(25, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 113
        Me.Label10.Text = "Periodo"
        '
        'ButtonCancelarGenera
        '
        Me.ButtonCancelarGenera.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonCancelarGenera.ImageIndex = 5
        Me.ButtonCancelarGenera.ImageList = Me.ImageList
        Me.ButtonCancelarGenera.Location = New System.Drawing.Point(502, 458)
        Me.ButtonCancelarGenera.Name = "ButtonCancelarGenera"
        Me.ButtonCancelarGenera.Size = New System.Drawing.Size(102, 55)
        Me.ButtonCancelarGenera.TabIndex = 111
        Me.ButtonCancelarGenera.Text = "Cancelar"
        Me.ButtonCancelarGenera.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonCancelarGenera.UseVisualStyleBackColor = True
        '
        'ButtonGeneraCierra
        '
        Me.ButtonGeneraCierra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGeneraCierra.ImageIndex = 5
        Me.ButtonGeneraCierra.ImageList = Me.ImageList
        Me.ButtonGeneraCierra.Location = New System.Drawing.Point(626, 458)
        Me.ButtonGeneraCierra.Name = "ButtonGeneraCierra"
        Me.ButtonGeneraCierra.Size = New System.Drawing.Size(102, 55)
        Me.ButtonGeneraCierra.TabIndex = 110
        Me.ButtonGeneraCierra.Text = "Cierra"
        Me.ButtonGeneraCierra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGeneraCierra.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(25, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 109
        Me.Label9.Text = "Empresa "
        '
        'LabelDescripcionGenera
        '
        Me.LabelDescripcionGenera.BackColor = System.Drawing.SystemColors.Window
        Me.LabelDescripcionGenera.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDescripcionGenera.Location = New System.Drawing.Point(209, 26)
        Me.LabelDescripcionGenera.Name = "LabelDescripcionGenera"
        Me.LabelDescripcionGenera.Size = New System.Drawing.Size(291, 20)
        Me.LabelDescripcionGenera.TabIndex = 108
        Me.LabelDescripcionGenera.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelCUITGenera
        '
        Me.LabelCUITGenera.BackColor = System.Drawing.SystemColors.Window
        Me.LabelCUITGenera.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCUITGenera.Location = New System.Drawing.Point(82, 26)
        Me.LabelCUITGenera.Name = "LabelCUITGenera"
        Me.LabelCUITGenera.Size = New System.Drawing.Size(97, 20)
        Me.LabelCUITGenera.TabIndex = 107
        Me.LabelCUITGenera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBoxEmpresasGenera
        '
        Me.ComboBoxEmpresasGenera.FormattingEnabled = True
        Me.ComboBoxEmpresasGenera.Location = New System.Drawing.Point(82, 26)
        Me.ComboBoxEmpresasGenera.Name = "ComboBoxEmpresasGenera"
        Me.ComboBoxEmpresasGenera.Size = New System.Drawing.Size(350, 21)
        Me.ComboBoxEmpresasGenera.TabIndex = 106
        '
        'ButtonAyuda
        '
        Me.ButtonAyuda.Image = CType(resources.GetObject("ButtonAyuda.Image"), System.Drawing.Image)
        Me.ButtonAyuda.Location = New System.Drawing.Point(926, 12)
        Me.ButtonAyuda.Name = "ButtonAyuda"
        Me.ButtonAyuda.Size = New System.Drawing.Size(45, 47)
        Me.ButtonAyuda.TabIndex = 127
        Me.ButtonAyuda.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAyuda.UseVisualStyleBackColor = True
        '
        'OpenFileDialogEmpleados
        '
        Me.OpenFileDialogEmpleados.FileName = "Empleados"
        '
        'GroupBoxEstudioContable
        '
        Me.GroupBoxEstudioContable.BackColor = System.Drawing.Color.Azure
        Me.GroupBoxEstudioContable.Controls.Add(Me.Label39)
        Me.GroupBoxEstudioContable.Controls.Add(Me.TextBoxMailConta)
        Me.GroupBoxEstudioContable.Controls.Add(Me.Label40)
        Me.GroupBoxEstudioContable.Controls.Add(Me.TextBoxTelefonoConta)
        Me.GroupBoxEstudioContable.Controls.Add(Me.ButtonContaCierra)
        Me.GroupBoxEstudioContable.Controls.Add(Me.ButtonModificaConta)
        Me.GroupBoxEstudioContable.Controls.Add(Me.Label41)
        Me.GroupBoxEstudioContable.Controls.Add(Me.Label42)
        Me.GroupBoxEstudioContable.Controls.Add(Me.Label43)
        Me.GroupBoxEstudioContable.Controls.Add(Me.TextBoxLocalidadConta)
        Me.GroupBoxEstudioContable.Controls.Add(Me.TextBoxDireccionConta)
        Me.GroupBoxEstudioContable.Controls.Add(Me.TextBoxRazonSocialConta)
        Me.GroupBoxEstudioContable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBoxEstudioContable.Location = New System.Drawing.Point(203, 180)
        Me.GroupBoxEstudioContable.Name = "GroupBoxEstudioContable"
        Me.GroupBoxEstudioContable.Size = New System.Drawing.Size(768, 540)
        Me.GroupBoxEstudioContable.TabIndex = 15
        Me.GroupBoxEstudioContable.TabStop = False
        Me.GroupBoxEstudioContable.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(94, 256)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(26, 13)
        Me.Label39.TabIndex = 21
        Me.Label39.Text = "Mail"
        '
        'TextBoxMailConta
        '
        Me.TextBoxMailConta.Location = New System.Drawing.Point(186, 252)
        Me.TextBoxMailConta.Name = "TextBoxMailConta"
        Me.TextBoxMailConta.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxMailConta.TabIndex = 8
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(94, 219)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(54, 13)
        Me.Label40.TabIndex = 19
        Me.Label40.Text = "Telefonos"
        '
        'TextBoxTelefonoConta
        '
        Me.TextBoxTelefonoConta.Location = New System.Drawing.Point(186, 215)
        Me.TextBoxTelefonoConta.Name = "TextBoxTelefonoConta"
        Me.TextBoxTelefonoConta.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxTelefonoConta.TabIndex = 7
        '
        'ButtonContaCierra
        '
        Me.ButtonContaCierra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonContaCierra.ImageIndex = 5
        Me.ButtonContaCierra.ImageList = Me.ImageList
        Me.ButtonContaCierra.Location = New System.Drawing.Point(380, 333)
        Me.ButtonContaCierra.Name = "ButtonContaCierra"
        Me.ButtonContaCierra.Size = New System.Drawing.Size(102, 55)
        Me.ButtonContaCierra.TabIndex = 17
        Me.ButtonContaCierra.Text = "Cierra"
        Me.ButtonContaCierra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonContaCierra.UseVisualStyleBackColor = True
        '
        'ButtonModificaConta
        '
        Me.ButtonModificaConta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonModificaConta.ImageIndex = 2
        Me.ButtonModificaConta.ImageList = Me.ImageList
        Me.ButtonModificaConta.Location = New System.Drawing.Point(222, 333)
        Me.ButtonModificaConta.Name = "ButtonModificaConta"
        Me.ButtonModificaConta.Size = New System.Drawing.Size(102, 55)
        Me.ButtonModificaConta.TabIndex = 13
        Me.ButtonModificaConta.Text = "Modificar"
        Me.ButtonModificaConta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonModificaConta.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(94, 177)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(53, 13)
        Me.Label41.TabIndex = 10
        Me.Label41.Text = "Localidad"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(94, 129)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(52, 13)
        Me.Label42.TabIndex = 9
        Me.Label42.Text = "Dirección"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(94, 86)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 13)
        Me.Label43.TabIndex = 8
        Me.Label43.Text = "Razón Social"
        '
        'TextBoxLocalidadConta
        '
        Me.TextBoxLocalidadConta.Location = New System.Drawing.Point(186, 173)
        Me.TextBoxLocalidadConta.MaxLength = 50
        Me.TextBoxLocalidadConta.Name = "TextBoxLocalidadConta"
        Me.TextBoxLocalidadConta.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxLocalidadConta.TabIndex = 6
        '
        'TextBoxDireccionConta
        '
        Me.TextBoxDireccionConta.Location = New System.Drawing.Point(186, 125)
        Me.TextBoxDireccionConta.MaxLength = 50
        Me.TextBoxDireccionConta.Name = "TextBoxDireccionConta"
        Me.TextBoxDireccionConta.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxDireccionConta.TabIndex = 5
        '
        'TextBoxRazonSocialConta
        '
        Me.TextBoxRazonSocialConta.Location = New System.Drawing.Point(186, 82)
        Me.TextBoxRazonSocialConta.MaxLength = 50
        Me.TextBoxRazonSocialConta.Name = "TextBoxRazonSocialConta"
        Me.TextBoxRazonSocialConta.Size = New System.Drawing.Size(291, 20)
        Me.TextBoxRazonSocialConta.TabIndex = 4
        '
        'UltraExplorerBar1
        '
        Me.UltraExplorerBar1.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl1)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl2)
        Me.UltraExplorerBar1.Controls.Add(Me.UltraExplorerBarContainerControl3)
        UltraExplorerBarGroup1.Container = Me.UltraExplorerBarContainerControl1
        UltraExplorerBarGroup1.Settings.ContainerHeight = 207
        UltraExplorerBarGroup1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup1.Text = "Datos"
        UltraExplorerBarGroup2.Container = Me.UltraExplorerBarContainerControl3
        UltraExplorerBarGroup2.Settings.ContainerHeight = 73
        UltraExplorerBarGroup2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup2.Text = "Descargas"
        UltraExplorerBarGroup2.Visible = False
        UltraExplorerBarGroup3.Container = Me.UltraExplorerBarContainerControl2
        UltraExplorerBarGroup3.Settings.ContainerHeight = 83
        UltraExplorerBarGroup3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.ControlContainer
        UltraExplorerBarGroup3.Text = "Procesos"
        Me.UltraExplorerBar1.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
        Me.UltraExplorerBar1.GroupSettings.ItemAreaOuterMargins.Left = 9
        Me.UltraExplorerBar1.GroupSettings.ItemAreaOuterMargins.Right = 9
        Me.UltraExplorerBar1.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.LargeImagesWithText
        Me.UltraExplorerBar1.ImageTransparentColor = System.Drawing.Color.Azure
        Me.UltraExplorerBar1.ItemSettings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        Me.UltraExplorerBar1.Location = New System.Drawing.Point(1, 2)
        Me.UltraExplorerBar1.Margins.Left = 18
        Me.UltraExplorerBar1.Margins.Right = 23
        Me.UltraExplorerBar1.Margins.Top = 23
        Me.UltraExplorerBar1.Name = "UltraExplorerBar1"
        Me.UltraExplorerBar1.Size = New System.Drawing.Size(196, 481)
        Me.UltraExplorerBar1.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.VisualStudio2005Toolbox
        Me.UltraExplorerBar1.TabIndex = 16
        Me.UltraExplorerBar1.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2010
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.CYSALOR_Mivavik_490
        Me.PictureBox2.Location = New System.Drawing.Point(347, 148)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(490, 279)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(289, 19)
        Me.ToolStripStatusLabel4.Spring = True
        '
        'FormPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Azure
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(984, 580)
        Me.Controls.Add(Me.ButtonAyuda)
        Me.Controls.Add(Me.GroupBoxGeneracion)
        Me.Controls.Add(Me.GroupBoxEmpleados)
        Me.Controls.Add(Me.UltraExplorerBar1)
        Me.Controls.Add(Me.GroupBoxEstudioContable)
        Me.Controls.Add(Me.GroupBoxEmpresa)
        Me.Controls.Add(Me.ButtonSalir)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aplicativo Recaudación"
        Me.UltraExplorerBarContainerControl1.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl3.ResumeLayout(False)
        Me.UltraExplorerBarContainerControl2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBoxEmpresa.ResumeLayout(False)
        Me.GroupBoxEmpresa.PerformLayout()
        Me.GroupBoxEmpleados.ResumeLayout(False)
        Me.GroupBoxEmpleados.PerformLayout()
        CType(Me.DataGridViewEmpleadosEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxGeneracion.ResumeLayout(False)
        Me.GroupBoxGeneracion.PerformLayout()
        Me.TabControlGenerar.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.PanelEsctruturaBejerman.ResumeLayout(False)
        Me.PanelEsctruturaBejerman.PerformLayout()
        Me.PanelCopiaPeriodo.ResumeLayout(False)
        Me.PanelCopiaPeriodo.PerformLayout()
        Me.PanelOpciones.ResumeLayout(False)
        CType(Me.DataGridViewDeclaras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrabar.ResumeLayout(False)
        Me.PanelGrabar.PerformLayout()
        Me.GroupBoxEstudioContable.ResumeLayout(False)
        Me.GroupBoxEstudioContable.PerformLayout()
        CType(Me.UltraExplorerBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExplorerBar1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
