' Runs the main form's startup and resets its company, declaration, employee and accounting-firm
' panels. On load it stops if another copy is already running. It then reads the server list and
' connection settings from an XML settings file, connects to the local SQL Server Compact
' database, brings its tables, columns and seed rows up to date, and loads the stored options from
' Dominios. TimerWebService then asks the servers for the current message and minimum version,
' blocks the panels when the program is too old, and otherwise shows the message and records it as
' read. The Prepara methods rebind the company combos to fresh result sets, and every method
' reuses the shared cmd, rdr and rs fields.
Imports System.Reflection.Assembly
Imports System.net.Sockets
Imports System.Xml

Imports System.Data.OleDb

Imports System.Data.Common

Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs

Imports System.Data.SqlServerCe

Partial Public Class FormPrincipal
    Inherits System.Windows.Forms.Form


#Region "variables a utilizar"

    ''' <summary>
    ''' Set to True during load and cleared only after TimerWebService_Tick passes the
    ''' minimum-version check.
    ''' </summary>
    Dim IniciaPrograma As Boolean = True
    Dim CantidadAfiliados As Integer = 0
    Dim PorcDescuentoPagoElect As Decimal

    'Variables utilizadas en GroupBox Empresas
    ''' <summary>
    ''' These limits match the checks in PreparaGroupBoxConta, which also requires at least 7 phone
    ''' digits.
    ''' </summary>
    Dim MensajeErrorEstudioContable As String = "Los datos del estudio contable tiene un error verifique que " & _
      vbCrLf & " - Razón Social al menos 8 caracteres" & _
      vbCrLf & " - Domicilio al menos 8 caracteres" & _
      vbCrLf & " - Localidad al menos 4 caracteres" & _
      vbCrLf & " - Teléfono tenga datos numericos" & _
      vbCrLf & " - Mail tenga una cuenta de correo valida"

    ''' <summary>
    ''' Closes the shared connection that every query in this class uses.
    ''' </summary>
    Private Sub FormPrincipal_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        conn.Close()
    End Sub

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub FormPrincipal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Takes the folder of the running executable, not the current directory.
        PathDescargar = Windows.Forms.Application.StartupPath

        ' chequear que solo haya un proceso ejecutandose
        If UBound(System.Diagnostics.Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            ' GetProcessesByName also returns the current process, so UBound above 0 means at
            ' least two copies. With one other copy the array has two entries and UBound is 1, so
            ' the newer copy ends itself before touching the database.
            System.Diagnostics.Process.GetCurrentProcess.Kill()
            Exit Sub
        End If

        ' Dir_Array must be filled before TimerWebService is enabled at the end of this handler,
        ' because its tick walks that array.
        VerificarDatosConexion()

        SelecPrimerVencimiento = False
        SelecSegundoVencimiento = False

        ' This is the file version of the executable, used for VersionID and the title. The
        ' minimum-version check in the tick compares My.Application.Info.Version instead.
        Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Windows.Forms.Application.ExecutablePath)
        VersionID = myFileVersionInfo.FileVersion
        Me.Text = Me.Text & " Ver : " & myFileVersionInfo.FileVersion
        IniciaPrograma = True

        ' Fills the proxy, credentials, service URL and certificate password values from the
        ' settings file. A read failure only goes to the console, so load goes on with whatever
        ' those values already held.
        LeerConexion()

        ConectarBaseDatos()

        ' Without a connection the schema check, the timers and the stored options are all skipped
        ' and the form closes.
        If Conectado Then

            ' Must run before CargarValores, which reads Dominios rows that this call inserts when
            ' they are missing.
            VerificarEstructuraBase()

            CargarValores()

            ' TimerBar animates the bar while the server is contacted. The server work happens in
            ' TimerWebService's tick rather than here, and that tick disables its own timer.
            TimerBar.Enabled = True
            ' One step plus DoEvents lets the status strip repaint before the handler returns.
            ToolStripProgressBar.Value += 1
            Windows.Forms.Application.DoEvents()
            TimerWebService.Enabled = True
        Else
            Close()
        End If


    End Sub

    ''' <summary>
    ''' Walks every element two levels below the root and matches it by name, whatever its parent
    ''' element is called.
    ''' </summary>
    Private Sub LeerConexion()
        Try
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load("ConectaCYSALOR-Bratemex.xml")

            Dim nodes As XmlNodeList = doc.SelectNodes("/ConectionData/name")

            Dim PadreMayorNode As XmlNode = doc.DocumentElement

            For Each PadreMayor In PadreMayorNode.ChildNodes

                For Each node As XmlNode In PadreMayor.ChildNodes

                    ' Unknown names are skipped, and when a name appears more than once the last
                    ' one read wins.
                    Select Case node.Name

                        Case "proxy"
                            Xml_proxy = node.InnerText

                        Case "Credentials_usr"
                            Xml_Credentials_usr = node.InnerText

                        Case "Credentials_pass"
                            Xml_Credentials_pass = node.InnerText

                        Case "wsaa"
                            UrlWsaa = node.InnerText

                        Case "padron"
                            UrlPadron = node.InnerText

                        Case "certificado_pass"
                            ClaveCertificado = node.InnerText

                        Case "Ftp_usr"
                            Xml_Ftp_usr = node.InnerText

                        Case "Ftp_pass"
                            Xml_Ftp_pass = node.InnerText

                    End Select

                Next

            Next
        Catch xmlEx As Exception
            ' A missing or malformed file only reaches the console, so none of these values
            ' changes and no error is shown to the user.
            Console.Write(xmlEx.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Fills Dir_Array with the servers to try, each "host|port", from the same settings file that
    ''' LeerConexion reads. Without the file the list stays empty and no server is tried.
    ''' </summary>
    Private Sub VerificarDatosConexion()
        ' Each entry is trimmed and must have the form "host|port". For example, "server|8080"
        ' becomes the request "server:8080/mensajesApp" in the tick.
        Dim Servidores As New List(Of String)
        Try
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load("ConectaCYSALOR-Bratemex.xml")
            For Each node As XmlNode In doc.SelectNodes("/ConectionData/servidores/servidor")
                Servidores.Add(Trim(node.InnerText))
            Next
        Catch xmlEx As Exception
            Console.Write(xmlEx.ToString())
        End Try
        ' This assignment runs even after a failed load. In that case the array is empty, UBound
        ' gives -1 and the tick's server loop does not run.
        Dir_Array = Servidores.ToArray()
    End Sub

    ''' <summary>
    ''' Makes sure the database holds every table and column the queries use, and the Dominios rows
    ''' the program reads. Each one is probed with a query and created in the Catch when it is missing.
    ''' </summary>
    Private Sub VerificarEstructuraBase()
        ' Each row holds a table name and its columns separated by "|", each written as "name
        ' TYPE" so it can go straight into CREATE or ALTER.
        Dim Tablas As String(,) = {
            {"Empresas", "IdEmpresa INT|CUIT NVARCHAR(13)|Descripcion NVARCHAR(50)|Domicilio NVARCHAR(100)|Localidad NVARCHAR(100)|Activa NCHAR(1)|Verificada NCHAR(1)"},
            {"Empleados", "IdEmpleado INT|Empresa INT|CUIL NVARCHAR(13)|NombreApellido NVARCHAR(50)|FechaIngreso DATETIME|Afiliado NCHAR(1)|Activo NCHAR(1)|Sexo NCHAR(1)|Domicilio NVARCHAR(100)|Localidad NVARCHAR(100)|Categoria INT"},
            {"Categorias", "IdCategoria INT|Descripcion NVARCHAR(50)"},
            {"Declaras", "IdDeclara INT IDENTITY(1,1) PRIMARY KEY|Periodo INT|Tipo NCHAR(1)|Empresa INT|Empleado INT|Remuneracion NUMERIC(12,2)|Aporte NUMERIC(12,2)|Cuota NUMERIC(12,2)|Intereses NUMERIC(12,2)|Otros NUMERIC(12,2)"},
            {"Envios", "Empresa INT|Periodo INT|Tipo NCHAR(1)|SegundoVencimiento DATETIME|Orden INT"},
            {"Dominios", "IdDominio NVARCHAR(10)|DatoTexto NVARCHAR(100)|DatoNumerico NUMERIC(12,2)"}}
        Dim T As Integer
        Dim Columna As Object

        ' A query with "WHERE 1 = 0" returns no rows but fails when the table is missing, and that
        ' failure triggers the CREATE. For example, Categorias becomes "CREATE TABLE Categorias
        ' (IdCategoria INT, Descripcion NVARCHAR(50))".
        For T = 0 To UBound(Tablas)
            Try
                cmd = New SqlCeCommand("SELECT * FROM " & Tablas(T, 0) & " WHERE 1 = 0", conn)
                cmd.ExecuteReader().Close()
            Catch ex As Exception
                cmd = New SqlCeCommand("CREATE TABLE " & Tablas(T, 0) & " (" & Replace(Tablas(T, 1), "|", ", ") & ")", conn)
                cmd.ExecuteNonQuery()
            End Try
            ' Each column is probed by the first word of its definition, for example "Orden" from
            ' "Orden INT". A missing column is added with its full definition. Columns are only
            ' ever added here, never changed or removed.
            For Each Columna In Split(Tablas(T, 1), "|")
                Try
                    cmd = New SqlCeCommand("SELECT " & Split(Columna, " ")(0) & " FROM " & Tablas(T, 0) & " WHERE 1 = 0", conn)
                    cmd.ExecuteReader().Close()
                Catch ex As Exception
                    ' An exception from this ALTER is not caught here, so it ends the load
                    ' handler.
                    cmd = New SqlCeCommand("ALTER TABLE " & Tablas(T, 0) & " ADD " & Columna, conn)
                    cmd.ExecuteNonQuery()
                End Try
            Next
        Next

        ' The firm data start empty; ULTREM holds the last message read, PORAUT the percentage
        ' option and TASINT the monthly interest rate for a late payment.
        Dim Dominios As Object(,) = {{"CONAPE", DBNull.Value, DBNull.Value}, {"CONDOM", DBNull.Value, DBNull.Value},
                                     {"CONLOC", DBNull.Value, DBNull.Value}, {"CONTEL", DBNull.Value, DBNull.Value},
                                     {"CONMAIL", DBNull.Value, DBNull.Value}, {"ULTREM", "S", 0}, {"PORAUT", "N", DBNull.Value},
                                     {"TASINT", DBNull.Value, 3}}
        ' A key is inserted only when its row is missing, so values the user has changed survive a
        ' restart. DBNull entries are stored as NULL.
        For T = 0 To UBound(Dominios)
            cmd = New SqlCeCommand("SELECT IdDominio FROM Dominios WHERE IdDominio = @IdDominio", conn)
            cmd.Parameters.AddWithValue("@IdDominio", Dominios(T, 0))
            rdr = cmd.ExecuteReader()
            If Not rdr.Read() Then
                cmd = New SqlCeCommand("INSERT INTO Dominios (IdDominio, DatoTexto, DatoNumerico) VALUES (@IdDominio, @DatoTexto, @DatoNumerico)", conn)
                cmd.Parameters.AddWithValue("@IdDominio", Dominios(T, 0))
                cmd.Parameters.AddWithValue("@DatoTexto", Dominios(T, 1))
                cmd.Parameters.AddWithValue("@DatoNumerico", Dominios(T, 2))
                cmd.ExecuteNonQuery()
            End If
            ' The reader is closed on every pass, whether or not an insert ran.
            rdr.Close()
        Next

        ' A few categories, so that an employee can be saved.
        cmd = New SqlCeCommand("SELECT Count(*) AS Cantidad FROM Categorias", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        If rdr.Item("Cantidad") = 0 Then
            ' Ids come from T + 1, so ADMINISTRATIVO is 1 and VENDEDOR is 4. The list is inserted
            ' only when the table is empty, so it is never duplicated.
            Dim Categorias As String() = {"ADMINISTRATIVO", "CAJERO", "MAESTRANZA", "VENDEDOR"}
            For T = 0 To UBound(Categorias)
                cmd = New SqlCeCommand("INSERT INTO Categorias (IdCategoria, Descripcion) VALUES (@IdCategoria, @Descripcion)", conn)
                cmd.Parameters.AddWithValue("@IdCategoria", T + 1)
                cmd.Parameters.AddWithValue("@Descripcion", Categorias(T))
                cmd.ExecuteNonQuery()
            Next
        End If
        rdr.Close()
    End Sub

    ''' <summary>
    ''' Loads the values the program reads from Dominios: the percentage option, the last message
    ''' read and whether to show it again, and the monthly interest rate.
    ''' </summary>
    Private Sub CargarValores()
        ' Each query expects its Dominios row to exist, which VerificarEstructuraBase guarantees.
        ' The "& ''" turns a NULL into an empty string, so a NULL PORAUT counts as "not S".
        cmd = New SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio = 'PORAUT'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        CalculaPorcentaje = (rdr.Item("DatoTexto") & "" = "S")

        cmd = New SqlCeCommand("SELECT DatoNumerico, DatoTexto FROM Dominios WHERE IdDominio = 'ULTREM'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        ' A NULL id becomes 0, and the seeded row already holds 0 with "S". On a fresh database
        ' any server message with another id is therefore shown at least once.
        UltimoMensaje = IIf(IsDBNull(rdr.Item("DatoNumerico")), 0, rdr.Item("DatoNumerico"))
        MostrarMensaje = rdr.Item("DatoTexto") & ""

        cmd = New SqlCeCommand("SELECT DatoNumerico FROM Dominios WHERE IdDominio = 'TASINT'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        ' The seeded rate is 3, which the label shows as "3.00". A NULL becomes 0.
        TasaInteres = IIf(IsDBNull(rdr.Item("DatoNumerico")), 0, rdr.Item("DatoNumerico"))
        LabelTasa.Text = Format(TasaInteres, "0.00")
    End Sub

    ''' <summary>
    ''' The timer is disabled first, so this runs once for each time it is enabled. Servers are
    ''' searched only while Xml_webserver is empty. The first one whose reply starts with "webmsj"
    ''' is kept in Xml_webserver and Xml_port and is not searched for again.
    ''' </summary>
    Private Sub TimerWebService_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerWebService.Tick
        Dim P As Integer
        Dim Respuesta As String
        Dim Campos As Object
        Dim VersionMinima As String = ""
        Dim TextoMsj As String = ""
        Dim TextoMsjBase As String = ""
        Dim Xml_webserver_vector As Object

        TimerWebService.Enabled = False
        If Xml_webserver = "" Then
            For P = 0 To UBound(Dir_Array)
                Xml_webserver_vector = Split(Dir_Array(P), "|")
                Respuesta = WRequest(Xml_webserver_vector(0) & ":" & Xml_webserver_vector(1) & "/mensajesApp", "GET", "")
                ' Any reply whose first six characters differ moves on to the next server.
                If Mid(Respuesta, 1, 6) = "webmsj" Then

                    ' The reply is pipe-separated: field 1 is the status text, 2 the minimum
                    ' version, 3 the value shown after "Ult Ver" and stored as FechaNuevoMensaje,
                    ' 4 the message id, 5 the message text and 6 the text that replaces "<>".
                    Campos = Split(Respuesta, "|")

                    TextoMsjBase = Campos(1) & " / Ult Ver : " & Campos(3)
                    VersionMinima = Campos(2)
                    FechaNuevoMensaje = Campos(3)
                    NuevoMensaje = Campos(4)
                    TextoNuevoMensaje = Campos(5)
                    TextoMsj = Campos(6)
                    'Si funciona acá ya está conectada y debe reemplazar el webserver
                    Xml_webserver = Xml_webserver_vector(0)
                    Xml_port = Xml_webserver_vector(1)
                    Exit For
                End If

            Next
        End If

        ' With no answering server the timer stays off. There is no retry, and both the version
        ' check and the message are skipped.
        If Xml_webserver = "" Then
            ToolStripStatusLabel1.Text = "No se pudo conectar con ningún servidor"
            Exit Sub
        End If

        ' For example, a message "Pagar antes del <>" with field 6 "día 15" becomes "Pagar antes
        ' del día 15".
        TextoNuevoMensaje = Replace(TextoNuevoMensaje, "<>", TextoMsj)

        ' Version compares component by component, so 1.2.10 is newer than 1.2.9. When the program
        ' is older, both containers are disabled and the exit skips the accounting-firm check and
        ' the message.
        If My.Application.Info.Version < New Version(Trim(VersionMinima)) Then
            'Pone en gray todos los campos a fin de obligar a actualizar la versión
            msg = "Debe actualizar la versión, no tiene la mínima requerida " & Trim(VersionMinima) & " para operar " & vbCrLf & "De Aceptar en esta ventana y haga click en el botón actualizaciones."
            style = MsgBoxStyle.OkOnly
            title = "Chequeo de versión mínima"
            MsgBox(msg, style, title)
            UltraExplorerBarContainerControl1.Enabled = False
            UltraExplorerBarContainerControl2.Enabled = False

            Exit Sub

        Else
            ' When DatosConta is still False after VerificarConta, the firm-data button is clicked
            ' in code so its panel opens.
            VerificarConta()

            If Not DatosConta Then
                ButtonDatosConta.PerformClick()
            End If

            ' The status text replaces the progress bar, and TimerBar stops stepping it.
            ToolStripProgressBar.Visible = False
            ToolStripStatusLabel1.Text = TextoMsjBase
            TimerBar.Enabled = False

            IniciaPrograma = False

            ' The same id is shown again only while MostrarMensaje is "S", and a new id is always
            ' shown. For example, with 4 stored and 5 received, message 5 is shown and saved. If
            ' "No mostrar" is checked, the next start finds 5 = 5 with "N" and skips it.
            If UltimoMensaje = NuevoMensaje Then
                If MostrarMensaje = "S" Then
                    FormMensajes.ShowDialog()
                End If

            Else
                FormMensajes.ShowDialog()
                'Marca dejando Leido el que ya esta
                myTrans = conn.BeginTransaction()

                ' Storing the new id in the ULTREM row marks the message as read, so it is not
                ' forced on the next start; it shows again unless "No mostrar nuevamente" was checked.
                cmd = New SqlServerCe.SqlCeCommand("UPDATE Dominios SET DatoNumerico = @DatoNumerico, DatoTexto = @DatoTexto WHERE IdDominio = 'ULTREM'", conn)
                cmd.Parameters.AddWithValue("@DatoNumerico", NuevoMensaje)
                cmd.Parameters.AddWithValue("@DatoTexto", IIf(FormMensajes.CheckBoxNoMostrar.Checked, "N", "S"))
                cmd.Transaction = myTrans
                cmd.ExecuteNonQuery()

                ' CommitMode.Immediate writes the change to the database file as part of the
                ' commit.
                myTrans.Commit(CommitMode.Immediate)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Resets to 1 as soon as the bar reaches Maximum, so the next step never goes past the limit
    ''' and the bar keeps looping.
    ''' </summary>
    Private Sub TimerBar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerBar.Tick

        ToolStripProgressBar.Value += 1
        If ToolStripProgressBar.Value = ToolStripProgressBar.Maximum Then
            ToolStripProgressBar.Value = 1
        End If

    End Sub

    ''' <summary>
    ''' Switches the company panel from browsing to entering a new company: the combo is hidden, and
    ''' the CUIT box, Grabar and Cancelar are shown.
    ''' </summary>
    Private Sub ButtonNuevaEmpresa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonNuevaEmpresa.Click

        ComboBoxEmpresasEmpresas.Visible = False

        CheckBoxActivaEmpresa.Checked = True
        MaskedTextBoxCuitAlta.Visible = True
        MaskedTextBoxCuitAlta.Focus()

        ButtonGrabarEmpresa.Visible = True
        ButtonModificarEmpresa.Visible = False
        ButtonCancelarEmpresa.Visible = True
        ButtonNuevaEmpresa.Visible = False

    End Sub

    ''' <summary>
    ''' The new id is the current maximum plus one, for example 6 when ids 1, 2 and 5 exist, or 1
    ''' for an empty table. Activa is always stored as 'S' here, and Verificada follows
    ''' CUITVerificado.
    ''' </summary>
    Private Sub ButtonGrabarEmpresa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonGrabarEmpresa.Click
        Dim Valido As Boolean

        Valido = ValidarDatosEmpresas()

        If Valido Then
            cmd = New SqlServerCe.SqlCeCommand("SELECT max(IdEmpresa) AS MaxEmpresa FROM Empresas", conn)
            rdr = cmd.ExecuteReader()

            rdr.Read()

            If IsDBNull(rdr.Item("MaxEmpresa")) Then
                IdEmpresa = 1
            Else
                IdEmpresa = rdr.Item("MaxEmpresa") + 1
            End If
            rdr.Close()

            'Inserta en la BD la nueva empresas
            myTrans = conn.BeginTransaction()

            cmd = New SqlServerCe.SqlCeCommand("INSERT INTO Empresas " _
            & "(" _
            & " IdEmpresa, " _
            & " CUIT, " _
            & " Descripcion, " _
            & " Domicilio, " _
            & " Localidad, " _
            & " Activa, " _
            & " Verificada " _
            & ")" _
            & " VALUES " _
            & "(" _
            & " " & IdEmpresa & "," _
            & " @CUIT ," _
            & " @Descripcion," _
            & " @Domicilio," _
            & " @Localidad," _
            & " 'S'," _
            & " '" & IIf(CUITVerificado, "S", "N") & "'" _
            & ")" _
            , conn)
            cmd.Parameters.AddWithValue("@CUIT", MaskedTextBoxCuitAlta.Text)
            ' Only the first 50 characters are kept, which matches Descripcion NVARCHAR(50).
            cmd.Parameters.AddWithValue("@Descripcion", Mid(TextBoxDescripcion.Text, 1, 50))
            cmd.Parameters.AddWithValue("@Domicilio", TextBoxDomicilio.Text)
            cmd.Parameters.AddWithValue("@Localidad", TextBoxLocalidad.Text)
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()

            myTrans.Commit(CommitMode.Immediate)

            ButtonGrabarEmpresa.Visible = False
            ' Rebinding the combo raises SelectedValueChanged. The flag makes that handler skip
            ' loading a company while the panel resets.
            IniciaGroupEmpresa = True
            PreparaGroupBoxEmpresa()
            IniciaGroupEmpresa = False


        End If

    End Sub

    ''' <summary>
    ''' The checks run in screen order and stop at the first failure, which is reported and given
    ''' focus. MaskFull requires every required position of the CUIT mask to be filled. The other
    ''' fields are only checked for being empty.
    ''' </summary>
    Private Function ValidarDatosEmpresas() As Boolean

        ValidarDatosEmpresas = True

        If Not MaskedTextBoxCuitAlta.MaskFull Then
            msg = "Ingrese el CUIT de la empresa"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            MaskedTextBoxCuitAlta.Focus()
            ValidarDatosEmpresas = False
            Exit Function
        End If

        If TextBoxDescripcion.Text = "" Then
            msg = "El nombre de la empresa no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            TextBoxDescripcion.Focus()
            ValidarDatosEmpresas = False
            Exit Function
        End If

        If TextBoxDomicilio.Text = "" Then
            msg = "El domicilio de la empresa no puede ser nulo"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            TextBoxDomicilio.Focus()
            ValidarDatosEmpresas = False
            Exit Function
        End If

        If TextBoxLocalidad.Text = "" Then
            msg = "La localidad de la empresa no puede ser nula"
            style = MsgBoxStyle.OkOnly
            title = "Validación de datos"
            MsgBox(msg, style, title)
            TextBoxLocalidad.Focus()
            ValidarDatosEmpresas = False
            Exit Function
        End If

    End Function

    Private Sub PreparaGroupBoxEmpresa()

        ' The combo shows "CUIT - name" and returns IdEmpresa; no item selected leaves nothing
        ' displayed after the bind.
        cmd = New SqlServerCe.SqlCeCommand("SELECT CUIT + ' - ' + Descripcion AS DescriEmpresa, IdEmpresa FROM Empresas ORDER BY Descripcion", conn)
        rs = cmd.ExecuteResultSet(ResultSetOptions.Updatable)

        ComboBoxEmpresasEmpresas.DataSource = rs.ResultSetView
        ComboBoxEmpresasEmpresas.DisplayMember = "DescriEmpresa"
        ComboBoxEmpresasEmpresas.ValueMember = "IdEmpresa"
        ComboBoxEmpresasEmpresas.SelectedIndex = -1

        ' Returns the panel to browsing mode: only the combo and Nueva are left visible, and the
        ' CUIT box is emptied and hidden.
        MaskedTextBoxCuitAlta.Text = ""
        MaskedTextBoxCuitAlta.Visible = False
        MaskedTextBoxCuitAlta.Enabled = True

        TextBoxDescripcion.Text = ""
        TextBoxDomicilio.Text = ""
        TextBoxLocalidad.Text = ""
        LabelFechaPagoElectronico.Text = ""

        ComboBoxEmpresasEmpresas.Visible = True
        ButtonNuevaEmpresa.Visible = True
        ButtonGrabarEmpresa.Visible = False
        ButtonModificarEmpresa.Visible = False
        ButtonCancelarEmpresa.Visible = False
    End Sub

    ''' <summary>
    ''' Lists only companies with Activa = 'S'. The period and second due date stay disabled and
    ''' every total is cleared. The percentage check box copies the PORAUT option loaded at start.
    ''' </summary>
    Private Sub PreparaGroupBoxGenerar()

        CambiaSegundoVenc = False
        ComboBoxEmpresasGenera.Visible = True
        cmd = New SqlServerCe.SqlCeCommand("SELECT CUIT + ' - ' + Descripcion AS DescriEmpresa, IdEmpresa FROM Empresas WHERE Activa = 'S' ORDER BY Descripcion", conn)
        rs = cmd.ExecuteResultSet(ResultSetOptions.Updatable)

        ComboBoxEmpresasGenera.DataSource = rs.ResultSetView
        ComboBoxEmpresasGenera.DisplayMember = "DescriEmpresa"
        ComboBoxEmpresasGenera.ValueMember = "IdEmpresa"
        ComboBoxEmpresasGenera.SelectedIndex = -1
        ComboBoxEmpresasGenera.Visible = True

        MaskedTextBoxPeriodo.Text = ""
        MaskedTextBoxPeriodo.Enabled = False
        DateTimePickerSegundoVencimiento.Enabled = False
        LabelFechaPagoElectronico.Text = ""
        LabelFechaVencimiento.Text = ""
        LabelAfiliadosDeclara.Text = ""
        LabelEmpleadosDeclara.Text = ""
        LabelTotalAporte.Text = ""
        LabelTotalCuota.Text = ""
        LabelTotalIntereses.Text = ""
        LabelTotalOtros.Text = ""
        LabeTotalDeposito.Text = ""

        LabelCUITGenera.Visible = False
        LabelDescripcionGenera.Visible = False

        DataGridViewDeclaras.DataSource = Nothing
        TextBoxRemuneracion.Text = ""
        TextBoxAporte.Text = ""
        TextBoxCuota.Text = ""
        TextBoxOtrosConceptos.Text = ""
        LabelCUILGenera.Text = ""

        PanelGrabar.Visible = False
        PanelOpciones.Visible = True
        ButtonGeneraDeclara.Enabled = False

        TabControlGenerar.Enabled = False
        If CalculaPorcentaje Then
            CheckBoxCalculaPorcentaje.Checked = True
        Else
            CheckBoxCalculaPorcentaje.Checked = False
        End If
        ' Each reset starts on the first tab with the first due date and the "original" option
        ' selected.
        TabControlGenerar.SelectedTab = TabPage1
        RadioButtonPrimerVencimiento.Checked = True
        RadioButtonOriginal.Checked = True
        PanelEsctruturaBejerman.Visible = False

        PanelCopiaPeriodo.Visible = False

    End Sub


    ''' <summary>
    ''' Lists only active companies and binds the categories sorted by description. The Sexo items
    ''' are cleared before "F" and "M" are added, so repeated calls do not duplicate them.
    ''' </summary>
    Private Sub PreparaGroupBoxEmpleado()

        ComboBoxEmpresasEmpleados.Visible = True
        cmd = New SqlServerCe.SqlCeCommand("SELECT CUIT + ' - ' + Descripcion AS DescriEmpresa, IdEmpresa FROM Empresas WHERE Activa = 'S' ORDER BY Descripcion", conn)
        rs = cmd.ExecuteResultSet(ResultSetOptions.Updatable)

        ComboBoxEmpresasEmpleados.DataSource = rs.ResultSetView
        ComboBoxEmpresasEmpleados.DisplayMember = "DescriEmpresa"
        ComboBoxEmpresasEmpleados.ValueMember = "IdEmpresa"
        ComboBoxEmpresasEmpleados.SelectedIndex = -1

        ComboBoxEmpresasEmpleados.Visible = True
        LabelCUITEmpleados.Visible = False
        LabelDescripcionEmpleados.Visible = False
        DataGridViewEmpleadosEmpresa.DataSource = Nothing

        LabelCantidadEmpleados.Text = "Empleados"
        LabelCantidadAfiliados.Text = "Afiliados"

        cmd = New SqlServerCe.SqlCeCommand("SELECT Descripcion AS DescriCategoria, IdCategoria FROM Categorias ORDER BY Descripcion", conn)
        rs = cmd.ExecuteResultSet(ResultSetOptions.Updatable)

        ComboBoxCategorias.DataSource = rs.ResultSetView
        ComboBoxCategorias.DisplayMember = "DescriCategoria"
        ComboBoxCategorias.ValueMember = "IdCategoria"

        ComboBoxSexo.Items.Clear()
        ComboBoxSexo.Items.Add("F")
        ComboBoxSexo.Items.Add("M")


        ' The seeded categories start at id 1, so 0 matches none of them.
        ComboBoxCategorias.SelectedValue = 0
        MaskedTextBoxCUILAlta.Text = ""
        TextBoxNombreApellido.Text = ""
        TextBoxDomicilioEmpleado.Text = ""
        TextBoxLocalidadEmpleado.Text = ""
        DateTimePickerIngresoEmpleado.Text = ""
        CheckBoxActivo.Checked = False
        CheckBoxAfiliado.Checked = False

        ' All employee buttons are hidden here.
        ButtonNuevoEmpleado.Visible = False
        ButtonImportarEmpleados.Visible = False
        ButtonModificarEmpleado.Visible = False
        ButtonGrabarEmpleado.Visible = False
        ButtonCancelarEmpleados.Visible = False
    End Sub

    ''' <summary>
    ''' Reloads the employee grid through CargarGrillaEmpleados, empties the entry fields and leaves
    ''' only Nuevo visible among the entry buttons.
    ''' </summary>
    Private Sub PreparaGroupBoxEmpleadoLocal()

        ButtonNuevoEmpleado.Visible = True
        ButtonModificarEmpleado.Visible = False
        ButtonGrabarEmpleado.Visible = False

        CargarGrillaEmpleados()

        MaskedTextBoxCUILAlta.Text = ""
        TextBoxNombreApellido.Text = ""
        TextBoxDomicilioEmpleado.Text = ""
        TextBoxLocalidadEmpleado.Text = ""
        ComboBoxCategorias.SelectedValue = 0
        ComboBoxSexo.Text = ""
        DateTimePickerIngresoEmpleado.Text = ""
        CheckBoxActivo.Checked = False
        CheckBoxAfiliado.Checked = False
    End Sub

    ''' <summary>
    ''' Reads each of the five CON rows from Dominios, turning NULL into an empty text, and marks in
    ''' pale violet red each field below the limits in MensajeErrorEstudioContable. This method only
    ''' sets that colour and never restores the normal one.
    ''' </summary>
    Private Sub PreparaGroupBoxConta()

        cmd = New SqlServerCe.SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONAPE'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            TextBoxRazonSocialConta.Text = ""
        Else
            TextBoxRazonSocialConta.Text = rdr.Item("DatoTexto")
        End If
        rdr.Close()

        If Len(TextBoxRazonSocialConta.Text) < 8 Then
            TextBoxRazonSocialConta.BackColor = Color.PaleVioletRed
        End If

        cmd = New SqlServerCe.SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONDOM'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            TextBoxDireccionConta.Text = ""
        Else
            TextBoxDireccionConta.Text = rdr.Item("DatoTexto")
        End If
        rdr.Close()

        If Len(TextBoxDireccionConta.Text) < 8 Then
            TextBoxDireccionConta.BackColor = Color.PaleVioletRed
        End If

        cmd = New SqlServerCe.SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONLOC'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            TextBoxLocalidadConta.Text = ""
        Else
            TextBoxLocalidadConta.Text = rdr.Item("DatoTexto")
        End If
        rdr.Close()

        If Len(TextBoxLocalidadConta.Text) < 4 Then
            TextBoxLocalidadConta.BackColor = Color.PaleVioletRed
        End If

        cmd = New SqlServerCe.SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONTEL'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            TextBoxTelefonoConta.Text = ""
        Else
            TextBoxTelefonoConta.Text = rdr.Item("DatoTexto")
        End If
        rdr.Close()

        Dim TelefSinEspacio As String
        ' Spaces and dashes are removed before the check. For example, "11 4567-8901" becomes
        ' "1145678901", which has 10 digits and is numeric, so it is not marked. "555-12" leaves 5
        ' digits and is marked.
        TelefSinEspacio = Replace(Replace(TextBoxTelefonoConta.Text, " ", ""), "-", "")
        If Len(TelefSinEspacio) < 7 Then
            TextBoxTelefonoConta.BackColor = Color.PaleVioletRed
        Else
            If Not IsNumeric(TelefSinEspacio) Then
                TextBoxTelefonoConta.BackColor = Color.PaleVioletRed
            End If
        End If

        cmd = New SqlServerCe.SqlCeCommand("SELECT DatoTexto FROM Dominios WHERE IdDominio ='CONMAIL'", conn)
        rdr = cmd.ExecuteReader()
        rdr.Read()
        If IsDBNull(rdr.Item("DatoTexto")) Then
            TextBoxMailConta.Text = ""
        Else
            TextBoxMailConta.Text = rdr.Item("DatoTexto")
        End If
        rdr.Close()

        ' An empty mail is marked without calling validar_Mail.
        If Len(TextBoxMailConta.Text) > 0 Then
            If Not validar_Mail(TextBoxMailConta.Text) Then
                TextBoxMailConta.BackColor = Color.PaleVioletRed
            End If
        Else
            TextBoxMailConta.BackColor = Color.PaleVioletRed
        End If


    End Sub

    Private Sub ComboBoxEmpresasEmpresas_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxEmpresasEmpresas.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Ignored while IniciaGroupEmpresa is set. Otherwise the selected company is loaded for
    ''' editing.
    ''' </summary>
    Private Sub ComboBoxEmpresasEmpresas_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxEmpresasEmpresas.SelectedValueChanged

        If Not IniciaGroupEmpresa Then

            ButtonNuevaEmpresa.Visible = False

            ' The IdEmpresa bound as ValueMember is placed straight into the WHERE clause.
            cmd = New SqlServerCe.SqlCeCommand("SELECT * FROM Empresas WHERE IdEmpresa = " & ComboBoxEmpresasEmpresas.SelectedValue, conn)
            Dim rdrEmpresa As SqlCeDataReader = cmd.ExecuteReader()
            If rdrEmpresa.Read() Then
                IdEmpresa = ComboBoxEmpresasEmpresas.SelectedValue
                MaskedTextBoxCuitAlta.Text = rdrEmpresa.Item("CUIT")
                ' Modificar stores CUITVerificado: the company's own flag, until its CUIT is checked again.
                CUITVerificado = (rdrEmpresa.Item("Verificada") = "S")
                ' Only unverified companies go through VerificarCUIT with "V". A False result just
                ' shows a message, and the company still loads.
                If rdrEmpresa.Item("Verificada") = "N" Then
                    'Realiza el procedimiento de afip
                    If Not VerificarCUIT(MaskedTextBoxCuitAlta.Text, "V") Then
                        MsgBox("Verifique el CUIT, no es correcto")
                    End If
                End If

                MaskedTextBoxCuitAlta.Visible = True
                TextBoxDescripcion.Text = rdrEmpresa.Item("Descripcion")
                TextBoxDomicilio.Text = rdrEmpresa.Item("Domicilio")
                TextBoxLocalidad.Text = rdrEmpresa.Item("Localidad")
                If rdrEmpresa.Item("Activa") = "S" Then
                    CheckBoxActivaEmpresa.Checked = True
                Else
                    CheckBoxActivaEmpresa.Checked = False
                End If
                ComboBoxEmpresasEmpresas.Visible = False
                TextBoxDescripcion.Focus()
                ButtonModificarEmpresa.Visible = True
                ButtonCancelarEmpresa.Visible = True

            End If
            ' When no row matches, only the Nueva button has changed.
            rdrEmpresa.Close()

        End If

    End Sub

End Class
