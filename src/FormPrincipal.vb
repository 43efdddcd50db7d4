' Declares the state of the main Windows Forms window as one part of a partial class. The state
' covers SQL Server Compact data-access handles, Boolean flags, numeric totals and rates, dates,
' Excel interop references, a web-service result, and the WithEvents references to the form's
' controls. Every member of the class shares these fields. The form keeps no other state between
' calls, so any order of operations depends on which of these fields have been set.
Imports System
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Data.SqlServerCe
Imports System.Drawing.Drawing2D
Imports Infragistics.Win
Imports System.Deployment.Application


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These four data-access fields are form-level rather than local, so each holds at most one
    ''' command, reader, result set or transaction at a time, and every member of the partial class
    ''' sees the same one.
    ''' </summary>
    Private cmd As SqlCeCommand
    Private rdr As SqlCeDataReader
    Private rs As SqlCeResultSet
    Private myTrans As SqlCeTransaction
    ''' <summary>
    ''' In a class body, Dim declares a Private field, so these fields are as hidden from outside
    ''' code as the Private ones above.
    ''' </summary>
    Dim IdEmpresa As String
    Dim Tanda As Double
    ''' <summary>
    ''' Boolean fields start as False until a member sets them, so any test on these four flags sees
    ''' False before the first assignment.
    ''' </summary>
    Dim IniciaGroupEmpresa As Boolean
    Dim IniciaGroupEmpleado As Boolean
    Dim IniciaGroupGenerar As Boolean
    Dim IniciaGroupConta As Boolean
    ''' <summary>
    ''' Int64 fields start at 0, so a zero here cannot be told apart from a value that was never
    ''' assigned.
    ''' </summary>
    Dim IdEmpleado As Int64
    Dim IdDeclara As Int64
    Dim msg As String
    Dim title As String
    Dim style As MsgBoxStyle
    Dim TasaInteres As Double
    Dim InfoEnvio As String
    Dim UltimoEnvio As Integer
    Dim TextDomicilio As String
    Dim TextLocalidad As String
    ''' <summary>
    ''' These running sums are Double, so adding currency amounts can leave binary rounding residue;
    ''' they start at 0.0 and keep their values between calls until reset.
    ''' </summary>
    Dim NumTotalAporte As Double
    Dim NumTotalCuotas As Double
    Dim NumTotalOtros As Double
    Dim NumTotalIntereses As Double
    Dim NumTotalDeposito As Double
    Dim CargandoGrillaDeclara As Boolean
    Dim CargandoVencimientos As Boolean
    Dim TotalRemuneracionAfiliados As Double
    Dim TotalRemuneracionEmpleados As Double
    ''' <summary>
    ''' Date fields default to Date.MinValue, so each of these four reads as that minimum until it
    ''' is assigned.
    ''' </summary>
    Dim Vencimiento1 As Date
    Dim Vencimiento2 As Date
    Dim Vencimiento3 As Date
    Dim Vencimiento4 As Date
    Dim UltimoPeriodo As Integer
    Dim Xml_webserver As String
    Dim Xml_port As String
    Dim XmlCodigo As String
    ''' <summary>
    ''' Dir_Array is Public and typed Object, so outside code can replace it with any value, and
    ''' using it as an array needs a cast or late binding.
    ''' </summary>
    Public Dir_Array As Object
    Dim VersionID As String
    Dim CambiaSegundoVenc As Boolean
    Dim SelecSegundoVencimiento As Boolean
    Dim SelecPrimerVencimiento As Boolean
    Dim VencimientoOriginal As Date
    ''' <summary>
    ''' These four Excel objects form a chain from the application through a workbook and worksheet
    ''' to a range. They are COM references, so the Excel process stays alive until they are
    ''' released and the application is told to quit.
    ''' </summary>
    Dim objXLApp As Microsoft.Office.Interop.Excel.Application
    Dim objXLWb As Microsoft.Office.Interop.Excel.Workbook
    Dim objXLWs As Microsoft.Office.Interop.Excel.Worksheet
    Dim objRange As Microsoft.Office.Interop.Excel.Range
    Dim SheetBejerman As String
    Dim ColumnasBejerman As Integer
    ''' <summary>
    ''' CalculaPorcentaje, TextoNuevoMensaje and FechaNuevoMensaje are Public, so code outside the
    ''' form can read or set them. FechaNuevoMensaje is a String, not a Date, so no date checking
    ''' applies to it.
    ''' </summary>
    Public CalculaPorcentaje As Boolean
    Dim FilasBejerman As Integer
    Dim UltimoMensaje As Integer
    Dim MostrarMensaje As String
    Dim NuevoMensaje As Integer
    Public TextoNuevoMensaje As String
    Public FechaNuevoMensaje As String
    Dim PuntoMensaje As Integer
    Dim AntPuntoMensaje As Integer
    Dim myFileVersionInfo As FileVersionInfo
    Dim CUITVerificado As Boolean
    ''' <summary>
    ''' PersonaAFIP holds a personaReturn object from the ServiciosPadron5 reference and is Nothing
    ''' until assigned.
    ''' </summary>
    Dim PersonaAFIP As ServiciosPadron5.personaReturn
    Dim DatosConta As Boolean
    Dim LabVencimiento As Boolean
    Dim AnteriorFechaSegundoVenc As Date
    Dim AporteCtrl As Double
    Dim CuotaCtrl As Double

    ''' <summary>
    ''' This is the designer's container for components that are not controls.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind to them, and assigning a new control
    ''' to one of these fields moves those handlers onto the new control.
    ''' </summary>
    Friend WithEvents RadioButtonRectificativa As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents TabControlGenerar As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ButtonImportarEmpleados As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialogEmpleados As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LabelCantidadEmpleados As System.Windows.Forms.Label
    Friend WithEvents LabelCantidadAfiliados As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBoxCuitAlta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxCUILAlta As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DateTimePickerIngresoEmpleado As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerSegundoVencimiento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LabelFechaVencimiento As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonSegundoVencimiento As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPrimerVencimiento As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridViewDeclaras As System.Windows.Forms.DataGridView
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LabelAfiliadosDeclara As System.Windows.Forms.Label
    Friend WithEvents LabelEmpleadosDeclara As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LabeTotalDeposito As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LabelTotalIntereses As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LabelTotalOtros As System.Windows.Forms.Label
    Friend WithEvents Labe22 As System.Windows.Forms.Label
    Friend WithEvents LabelTotalCuota As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LabelTotalAporte As System.Windows.Forms.Label
    Friend WithEvents ButtonGeneraDeclara As System.Windows.Forms.Button
    Friend WithEvents PanelGrabar As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBoxOtrosConceptos As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGrabaAportes As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCuota As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAporte As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LabelCUILGenera As System.Windows.Forms.Label
    Friend WithEvents TextBoxRemuneracion As System.Windows.Forms.TextBox
    Friend WithEvents PanelOpciones As System.Windows.Forms.Panel
    Friend WithEvents ButtonGrabar As System.Windows.Forms.Button
    Friend WithEvents ButtonImportarAportes As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ButtonCopiar As System.Windows.Forms.Button
    Friend WithEvents ButtonHollistor As System.Windows.Forms.Button
    Friend WithEvents ButtonBejerman As System.Windows.Forms.Button
    ''' <summary>
    ''' This panel is the last control reference; the designer-generated initialisation creates and
    ''' assigns every WithEvents field.
    ''' </summary>
    Friend WithEvents PanelCopiaPeriodo As System.Windows.Forms.Panel
End Class
