''' <summary>
''' Lets the user pick a folder and download two executables, copy their download links to the
''' clipboard, or open a help PDF. The download handler disables its button while it works. It
''' stores the chosen folder in PathDescargar, which the help button also reads. It closes the
''' application only when both downloads report success.
''' </summary>
Public Class FormActualizaciones

    Private Sub ButtonDescarga_Click(sender As Object, e As EventArgs) Handles ButtonDescarga.Click

        ButtonDescarga.Enabled = False

        Dim ret As DialogResult

        Try
            With FolderBrowserDialogDescargas
                .Reset()
                .Description = " Seleccionar una carpeta "
                .SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                .ShowNewFolderButton = False
                ret = .ShowDialog()
                If ret = DialogResult.OK Then
                    PathDescargar = .SelectedPath
                Else
                    ButtonDescarga.Enabled = True
                    ' Cancelling re-enables the button and leaves PathDescargar as it was.
                    Exit Sub
                End If
                .Dispose()
            End With
        Catch ex As Exception
            ' After a dialog error the message is shown and the downloads still run.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Lets the form repaint after the dialog closes, before the downloads begin.
        Application.DoEvents()

        ' A download that fails has shown its error: the program stays open to try again.
        Dim Bajados As Boolean = BajarArchivo("DortaVo-Bratemex.exe")
        ' Non-short-circuit And makes BajarZuwerfen run even when the first download failed.
        Bajados = BajarZuwerfen(PathDescargar) And Bajados

        ButtonDescarga.Enabled = True
        If Not Bajados Then Exit Sub

        msg = "Los archivos DortaVo-Bratemex, Zuwerfen fueron descargados, el aplicativo se cerrará, luego copie los mismos a la carpeta  " & vbCrLf & vbLf & Application.StartupPath
        style = MsgBoxStyle.OkOnly
        title = "Fueron descargados 3 archivos"

        MsgBox(msg, style, title)
        Application.Exit()

    End Sub

    Private Sub ButtonCopiaURLAplicativo_Click(sender As Object, e As EventArgs) Handles ButtonCopiaURLAplicativo.Click
        Clipboard.Clear()
        Clipboard.SetText("https://descargas.example/archivos/App/DortaVo-Bratemex.exe")
    End Sub

    Private Sub ButtonCopiaURLZuwerfen_Click(sender As Object, e As EventArgs) Handles ButtonCopiaURLZuwerfen.Click
        Clipboard.Clear()
        Clipboard.SetText("https://descargas.example/archivos/App/Zuwerfen.exe")
    End Sub

    Private Sub ButtonAyuda_Click(sender As Object, e As EventArgs) Handles ButtonAyuda.Click
        ' Looks for the PDF in the folder last chosen in the download dialog.
        AbrirDocumento(PathDescargar & "\Ayuda Gualeguay.pdf")
    End Sub

    Private Sub FormActualizaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LabelPathDescarga.Text = Application.StartupPath
    End Sub
End Class
