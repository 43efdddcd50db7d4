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
            Directory.CreateDirectory(Destino)
            p.Dialogos.Enqueue(Sub(f) CType(f, SyraRel.FormActualizaciones).ButtonDescarga.PerformClick())
            p.Dialogos.Enqueue(Sub(f)
                                   Dim Dialogo = SyraRel.My.MyProject.Forms.FormActualizaciones.FolderBrowserDialogDescargas
                                   Dialogo.SelectedPath = Destino
                                   CType(GetType(FolderBrowserDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialogo), Button).PerformClick()
                               End Sub)
            ' Its explorer group is hidden: the form opens as ButtonDescargaActualizaciones opens it.
            p.Principal.BeginInvoke(Sub() SyraRel.My.MyProject.Forms.FormActualizaciones.ShowDialog())
            ' Then the program closes.
            Programa.Esperar(Function() p.Principal.IsDisposed)
            Assert.StartsWith("Los archivos DortaVo-Bratemex, Zuwerfen fueron descargados", p.UltimoMensaje)
            Assert.Contains("DortaVo-Bratemex.exe", File.ReadAllText(Path.Combine(Destino, "DortaVo-Bratemex.exe")))
            Assert.Contains("ZuwerfenBratemex.exe", File.ReadAllText(Path.Combine(Destino, "Zuwerfen.exe")))
        End Using
    End Sub

End Class
