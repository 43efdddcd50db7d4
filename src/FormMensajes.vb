Imports System.Data.SqlServerCe
Public Class FormMensajes

    Private myTrans As SqlCeTransaction
    Private cmd As SqlCeCommand

    Private Sub FormMensajes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Color.PaleTurquoise
        ' ">>" in the stored text marks a line break: "A>>B" becomes "A", CR LF LF, "B".
        Me.TextBoxMensaje.Text = Replace(FormPrincipal.TextoNuevoMensaje, ">>", vbCrLf & vbLf)
        Me.TextBoxFechaMensaje.Text = FormPrincipal.FechaNuevoMensaje
    End Sub

    Private Sub CheckBoxNoMostrar_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNoMostrar.CheckedChanged
        ' Runs on every change of the box: checked writes 'N', unchecked 'S' again. CommitMode.Immediate
        ' writes the change to the database file at once.
        myTrans = conn.BeginTransaction()
        cmd = New SqlCeCommand("UPDATE Dominios SET DatoTexto = @DatoTexto WHERE IdDominio = 'ULTREM'", conn)
        cmd.Parameters.AddWithValue("@DatoTexto", IIf(CheckBoxNoMostrar.Checked, "N", "S"))
        cmd.Transaction = myTrans
        cmd.ExecuteNonQuery()
        myTrans.Commit(CommitMode.Immediate)
    End Sub

    Private Sub ButtonGeneraCierra_Click(sender As Object, e As EventArgs) Handles ButtonGeneraCierra.Click
        Me.Close()
    End Sub

End Class
