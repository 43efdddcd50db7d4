Imports System.Reflection

<Assembly: TestCollectionOrderer("SyraRel.Tests.ActualizacionesAlFinal", "SyraRel.Tests")>

''' <summary>
''' Under Mono, Application.Exit from a dialog (as FormActualizaciones does) leaves that thread's
''' message loop running with no forms, and it slows the programs started after it: it runs last.
''' </summary>
Public Class ActualizacionesAlFinal
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal colecciones As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return colecciones.OrderBy(Function(c) c.DisplayName.EndsWith(".ActualizacionesTests"))
    End Function
End Class

Public Class ActualizacionesTests

    <Fact>
    Public Sub BajaLosDosArchivosALaCarpetaElegida()
        Using p As New Programa()
            Dim Destino As String = Path.Combine(p.Carpeta, "descargas")
            ' A folder in the place of Zuwerfen.exe: that file can't be written.
            Directory.CreateDirectory(Path.Combine(Destino, "Zuwerfen.exe"))
            Dim Formulario = SyraRel.My.MyProject.Forms.FormActualizaciones
            Dim Elegir = Sub(f As Form)
                             Formulario.FolderBrowserDialogDescargas.SelectedPath = Destino
                             CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Formulario.FolderBrowserDialogDescargas), Button).PerformClick()
                         End Sub
            p.Dialogos.Enqueue(Sub(f) Formulario.ButtonDescarga.PerformClick())
            p.Dialogos.Enqueue(Elegir)
            ' Its explorer group is hidden: the form opens as ButtonDescargaActualizaciones opens it.
            p.Principal.BeginInvoke(Sub() Formulario.ShowDialog())
            ' The failure is told and the form stays open to try again.
            Programa.Esperar(Function() p.UltimoMensaje IsNot Nothing AndAlso p.Hacer(Function() Formulario.ButtonDescarga.Enabled))
            Assert.Contains("Zuwerfen.exe", p.UltimoMensaje)
            Assert.True(p.Hacer(Function() Formulario.Visible))
            Directory.Delete(Path.Combine(Destino, "Zuwerfen.exe"))
            p.Dialogos.Enqueue(Elegir)
            p.Hacer(Sub() Formulario.BeginInvoke(Sub() Formulario.ButtonDescarga.PerformClick()))
            ' Then the program closes.
            Programa.Esperar(Function() p.Principal.IsDisposed)
            Assert.StartsWith("Los archivos DortaVo-Bratemex, Zuwerfen fueron descargados", p.UltimoMensaje)
            Assert.Contains("DortaVo-Bratemex.exe", File.ReadAllText(Path.Combine(Destino, "DortaVo-Bratemex.exe")))
            Assert.Contains("ZuwerfenBratemex.exe", File.ReadAllText(Path.Combine(Destino, "Zuwerfen.exe")))
        End Using
    End Sub

End Class
