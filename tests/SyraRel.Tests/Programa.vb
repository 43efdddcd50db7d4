' Test helper: starts the program as a user does (My.Application with FormPrincipal, its default
' instance, as main form) on a UI thread of its own, in a fresh working folder, answers its
' message boxes and dialogs, and runs the test's steps on that thread.
Imports System.Reflection
Imports System.Threading
Imports System.Data.SqlServerCe

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Programa
    Implements IDisposable

    Private Const Oculto As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Public ReadOnly Carpeta As String
    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Public ReadOnly Mensajes As New List(Of String)
    ''' <summary>What to do with the next dialog of the program's own (a form shown modally).</summary>
    Public ReadOnly Dialogos As New Queue(Of Action(Of Form))
    Public Principal As SyraRel.FormPrincipal
    Private ReadOnly HiloUI As Thread
    Private ReadOnly Vigia As Thread
    Private ReadOnly Inicial As String = Directory.GetCurrentDirectory()
    Private Fin As Boolean


    ''' <summary>Whether Dispose deletes the working folder (by default, when this run made it).</summary>
    Public Borrar As Boolean

    Public Sub New(Optional ByVal servidor As String = "http://127.0.0.1|9", Optional ByVal carpeta As String = Nothing, Optional ByVal dialogo As Action(Of Form) = Nothing, Optional ByVal afip As String = "http://127.0.0.1:9")
        Borrar = carpeta Is Nothing
        Me.Carpeta = If(carpeta, Path.Combine(Path.GetTempPath(), "syrarel-" & Guid.NewGuid().ToString("N")))
        Directory.CreateDirectory(Me.Carpeta)
        Dim Ajustes As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ConectaCYSALOR-Bratemex.xml"))
        Ajustes = Text.RegularExpressions.Regex.Replace(Ajustes, "<servidor>[^<]*</servidor>", "<servidor>" & servidor & "</servidor>")
        Ajustes = Ajustes.Replace("http://127.0.0.1:8087", afip)
        File.WriteAllText(Path.Combine(Me.Carpeta, "ConectaCYSALOR-Bratemex.xml"), Ajustes)
        If dialogo IsNot Nothing Then Dialogos.Enqueue(dialogo)
        Directory.SetCurrentDirectory(Me.Carpeta)
        ' The PDFs the program opens go to xdg-open, which under Xvfb has no viewer: a mailcap
        ' rule of the test's own views them with "true".
        File.WriteAllText(Path.Combine(Me.Carpeta, "mailcap"), "application/pdf; true %s" & vbLf)
        Environment.SetEnvironmentVariable("MAILCAPS", Path.Combine(Me.Carpeta, "mailcap"))

        Dim Anteriores As Form() = Formularios()
        HiloUI = New Thread(Sub() SyraRel.My.MyApplication.Main(New String() {}))
        HiloUI.SetApartmentState(ApartmentState.STA)
        HiloUI.IsBackground = True
        HiloUI.Start()
        Vigia = New Thread(AddressOf Vigilar) With {.IsBackground = True}
        Vigia.Start()
        Principal = Esperar(Function() Formularios().OfType(Of SyraRel.FormPrincipal)().FirstOrDefault(Function(f) f.Visible And Not Anteriores.Contains(f)))
        ' The start-up check of the collection server is over once the status bar has changed, or
        ' the version check has disabled the panels (no message box holding the form then).
        Esperar(Function() Hacer(Function() Principal.ToolStripStatusLabel1.Text <> "Version Web Service" Or (Principal.Enabled And Not Principal.UltraExplorerBarContainerControl1.Enabled)))
        ' Under the test host the start-up folder is the SDK's: the files the program writes go to
        ' the working folder, as they go to the folder chosen in FormActualizaciones.
        Hacer(Sub() SyraRel.Utilidades.PathDescargar = Me.Carpeta)
    End Sub

    Private Shared Function Formularios() As Form()
        Try
            Return Enumerable.Range(0, Application.OpenForms.Count).Select(Function(i) Application.OpenForms(i)).ToArray()
        Catch ex As Exception
            Return New Form() {}
        End Try
    End Function

    ''' <summary>The dialogs handed to Dialogos that have closed since, as their VisibleChanged tells.</summary>
    Private ReadOnly Cerrados As New Concurrent.ConcurrentQueue(Of Form)

    ''' <summary>Answers message boxes with OK, noting their text, and hands other modal forms to Dialogos.</summary>
    Private Sub Vigilar()
        Dim Atendidos As New HashSet(Of Form)
        Dim Cerrado As Form = Nothing
        Do Until Fin
            Thread.Sleep(50)
            ' A dialog shown again (Mono keeps one form per file dialog) is answered again, even
            ' when it shows again before this loop has seen it closed.
            Atendidos.RemoveWhere(Function(a) Not a.Visible)
            Do While Cerrados.TryDequeue(Cerrado)
                Atendidos.Remove(Cerrado)
            Loop
            For Each f As Form In Formularios()
                Try
                    If Not f.Visible OrElse Not f.IsHandleCreated Then Continue For
                    If f.GetType().Name = "MessageBoxForm" Then
                        ' Its text is noted once; it is answered until it closes (an answer given
                        ' before its modal loop starts is lost).
                        If Atendidos.Add(f) Then
                            SyncLock Mensajes
                                Mensajes.Add(CStr(f.GetType().GetField("msgbox_text", Oculto).GetValue(f)))
                            End SyncLock
                        End If
                        f.BeginInvoke(Sub() f.DialogResult = DialogResult.OK)
                    ElseIf f.Modal AndAlso Dialogos.Count > 0 AndAlso Atendidos.Add(f) Then
                        Dim Accion As Action(Of Form) = Dialogos.Dequeue()
                        f.BeginInvoke(Sub()
                                          AddHandler f.VisibleChanged, AddressOf AlCerrarDialogo
                                          Accion(f)
                                      End Sub)
                    End If
                Catch ex As InvalidOperationException
                    ' The form closed meanwhile.
                End Try
            Next
        Loop
    End Sub

    Private Sub AlCerrarDialogo(ByVal sender As Object, ByVal e As EventArgs)
        Dim Dialogo As Form = CType(sender, Form)
        If Dialogo.Visible Then Exit Sub
        RemoveHandler Dialogo.VisibleChanged, AddressOf AlCerrarDialogo
        Cerrados.Enqueue(Dialogo)
    End Sub

    ''' <summary>Runs a step on the UI thread, as the user's action would, and returns its result.</summary>
    Public Function Hacer(Of T)(ByVal paso As Func(Of T)) As T
        Dim Pedido As IAsyncResult = Principal.BeginInvoke(paso)
        ' A step left waiting on a dialog nobody answers fails instead of hanging the run.
        If Not Pedido.AsyncWaitHandle.WaitOne(60000) Then Throw New TimeoutException("el paso no terminó")
        Return CType(Principal.EndInvoke(Pedido), T)
    End Function

    Public Sub Hacer(ByVal paso As Action)
        Hacer(Function()
                  paso()
                  Return True
              End Function)
    End Sub

    Public Shared Function Esperar(Of T)(ByVal condicion As Func(Of T), Optional ByVal segundos As Integer = 20) As T
        Dim Limite As Date = Now.AddSeconds(segundos)
        Do
            Dim Valor As T = condicion()
            If Valor IsNot Nothing AndAlso Not Valor.Equals(Nothing) AndAlso Not Valor.Equals(False) Then Return Valor
            If Now > Limite Then Throw New TimeoutException("no llegó a darse")
            Thread.Sleep(50)
        Loop
    End Function

    ''' <summary>The last message box answered.</summary>
    Public ReadOnly Property UltimoMensaje As String
        Get
            SyncLock Mensajes
                Return If(Mensajes.Count = 0, Nothing, Mensajes(Mensajes.Count - 1))
            End SyncLock
        End Get
    End Property

    ''' <summary>Raises a control's own event, as a key, a click or a change of focus does.</summary>
    Public Shared Sub Evento(ByVal control As Object, ByVal nombre As String, ByVal argumentos As EventArgs)
        control.GetType().GetMethod("On" & nombre, Oculto Or BindingFlags.Public, Nothing, New Type() {argumentos.GetType()}, Nothing).Invoke(control, New Object() {argumentos})
    End Sub

''' <summary>A click on a control, as the mouse raises it.</summary>
    Public Shared Sub Clic(ByVal control As Control)
        Evento(control, "Click", EventArgs.Empty)
    End Sub

    Public Shared Sub Tecla(ByVal control As Control, ByVal tecla As Char)
        Evento(control, "KeyPress", New KeyPressEventArgs(tecla))
    End Sub

    ''' <summary>Enter in a field: its KeyDown, then its KeyPress, as a real key raises them.</summary>
    Public Shared Sub Enter(ByVal control As Control)
        Evento(control, "KeyDown", New KeyEventArgs(Keys.Enter))
        Tecla(control, ChrW(13))
    End Sub

    ''' <summary>Types text into a field key by key, through its KeyPress filter.</summary>
    Public Shared Sub Teclear(ByVal control As TextBoxBase, ByVal texto As String)
        For Each c As Char In texto
            Dim e As New KeyPressEventArgs(c)
            Evento(control, "KeyPress", e)
            If Not e.Handled Then control.Text &= e.KeyChar
        Next
    End Sub

    ''' <summary>Clicks a grid's row, as the user does.</summary>
    Public Shared Sub ClicFila(ByVal grilla As DataGridView, ByVal fila As Integer)
        grilla.CurrentCell = grilla.Rows(fila).Cells(0)
        Evento(grilla, "CellClick", New DataGridViewCellEventArgs(0, fila))
    End Sub

    ''' <summary>Answers the next file dialog with this file, through the dialog's Open button.</summary>
    Public Sub ElegirArchivo(ByVal dialogo As FileDialog, ByVal archivo As String)
        Dialogos.Enqueue(Sub(f)
                             CType(GetType(FileDialog).GetField("fileNameComboBox", Oculto).GetValue(dialogo), Control).Text = archivo
                             GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Oculto).Invoke(dialogo, New Object() {Nothing, EventArgs.Empty})
                         End Sub)
    End Sub

    ''' <summary>The column Valor of the first row of a query on the program's own database.</summary>
    Public Function Dato(ByVal sql As String) As Object
        Return Hacer(Function()
                         Dim lector As SqlCeDataReader = New SqlCeCommand(sql, SyraRel.Utilidades.conn).ExecuteReader()
                         Dim Valor As Object = If(lector.Read(), lector.Item("Valor"), Nothing)
                         lector.Close()
                         Return Valor
                     End Function)
    End Function

    Public Sub Ejecutar(ByVal sql As String)
        Hacer(Sub() Call New SqlCeCommand(sql, SyraRel.Utilidades.conn).ExecuteNonQuery())
    End Sub

    ''' <summary>Whether the program has ended (its main form closed).</summary>
    Public ReadOnly Property Terminado As Boolean
        Get
            Return HiloUI.Join(10000)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Fin = True
        Vigia.Join()
        If HiloUI.IsAlive And Not Principal.IsDisposed Then
            Principal.BeginInvoke(Sub() Principal.Close())
            HiloUI.Join(10000)
        End If
        Directory.SetCurrentDirectory(Inicial)
        If Borrar Then
            Try
                Directory.Delete(Carpeta, True)
            Catch ex As IOException
            End Try
        End If
    End Sub
End Class
