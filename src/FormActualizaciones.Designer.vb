<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormActualizaciones
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonDescarga = New System.Windows.Forms.Button()
        Me.FolderBrowserDialogDescargas = New System.Windows.Forms.FolderBrowserDialog()
        Me.LabelAplicativo = New System.Windows.Forms.Label()
        Me.ButtonCopiaURLAplicativo = New System.Windows.Forms.Button()
        Me.LabelLanzador = New System.Windows.Forms.Label()
        Me.ButtonCopiaURLZuwerfen = New System.Windows.Forms.Button()
        Me.ButtonAyuda = New System.Windows.Forms.Button()
        Me.LabelPathDescarga = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonDescarga
        '
        Me.ButtonDescarga.Location = New System.Drawing.Point(78, 54)
        Me.ButtonDescarga.Name = "ButtonDescarga"
        Me.ButtonDescarga.Size = New System.Drawing.Size(88, 40)
        Me.ButtonDescarga.TabIndex = 0
        Me.ButtonDescarga.Text = "Descargar"
        Me.ButtonDescarga.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialogDescargas
        '
        '
        'LabelAplicativo
        '
        Me.LabelAplicativo.AutoSize = True
        Me.LabelAplicativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAplicativo.ForeColor = System.Drawing.Color.Blue
        Me.LabelAplicativo.Location = New System.Drawing.Point(75, 154)
        Me.LabelAplicativo.Name = "LabelAplicativo"
        Me.LabelAplicativo.Size = New System.Drawing.Size(133, 13)
        Me.LabelAplicativo.TabIndex = 2
        Me.LabelAplicativo.Text = "DortaVo-Bratemex"
        '
        'ButtonCopiaURLAplicativo
        '
        Me.ButtonCopiaURLAplicativo.Location = New System.Drawing.Point(231, 147)
        Me.ButtonCopiaURLAplicativo.Name = "ButtonCopiaURLAplicativo"
        Me.ButtonCopiaURLAplicativo.Size = New System.Drawing.Size(141, 27)
        Me.ButtonCopiaURLAplicativo.TabIndex = 3
        Me.ButtonCopiaURLAplicativo.Text = "Copiar Enlace Descarga"
        Me.ButtonCopiaURLAplicativo.UseVisualStyleBackColor = True
        '
        'LabelLanzador
        '
        Me.LabelLanzador.AutoSize = True
        Me.LabelLanzador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLanzador.ForeColor = System.Drawing.Color.Blue
        Me.LabelLanzador.Location = New System.Drawing.Point(75, 203)
        Me.LabelLanzador.Name = "LabelLanzador"
        Me.LabelLanzador.Size = New System.Drawing.Size(119, 13)
        Me.LabelLanzador.TabIndex = 4
        Me.LabelLanzador.Text = "Lanzador Aplicativo"
        '
        'ButtonCopiaURLZuwerfen
        '
        Me.ButtonCopiaURLZuwerfen.Location = New System.Drawing.Point(231, 196)
        Me.ButtonCopiaURLZuwerfen.Name = "ButtonCopiaURLZuwerfen"
        Me.ButtonCopiaURLZuwerfen.Size = New System.Drawing.Size(141, 27)
        Me.ButtonCopiaURLZuwerfen.TabIndex = 5
        Me.ButtonCopiaURLZuwerfen.Text = "Copiar Enlace Descarga"
        Me.ButtonCopiaURLZuwerfen.UseVisualStyleBackColor = True
        '
        'ButtonAyuda
        '
        Me.ButtonAyuda.Location = New System.Drawing.Point(497, 54)
        Me.ButtonAyuda.Name = "ButtonAyuda"
        Me.ButtonAyuda.Size = New System.Drawing.Size(121, 45)
        Me.ButtonAyuda.TabIndex = 6
        Me.ButtonAyuda.Text = "Ayuda"
        Me.ButtonAyuda.UseVisualStyleBackColor = True
        '
        'LabelPathDescarga
        '
        Me.LabelPathDescarga.AutoSize = True
        Me.LabelPathDescarga.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPathDescarga.ForeColor = System.Drawing.Color.Green
        Me.LabelPathDescarga.Location = New System.Drawing.Point(236, 248)
        Me.LabelPathDescarga.Name = "LabelPathDescarga"
        Me.LabelPathDescarga.Size = New System.Drawing.Size(45, 13)
        Me.LabelPathDescarga.TabIndex = 7
        Me.LabelPathDescarga.Text = "Label1"
        '
        'FormActualizaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 323)
        Me.Controls.Add(Me.LabelPathDescarga)
        Me.Controls.Add(Me.ButtonAyuda)
        Me.Controls.Add(Me.ButtonCopiaURLZuwerfen)
        Me.Controls.Add(Me.LabelLanzador)
        Me.Controls.Add(Me.ButtonCopiaURLAplicativo)
        Me.Controls.Add(Me.LabelAplicativo)
        Me.Controls.Add(Me.ButtonDescarga)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormActualizaciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formas de Actualizar el aplicativo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonDescarga As Button
    Friend WithEvents FolderBrowserDialogDescargas As FolderBrowserDialog
    Friend WithEvents LabelAplicativo As Label
    Friend WithEvents ButtonCopiaURLAplicativo As Button
    Friend WithEvents LabelLanzador As Label
    Friend WithEvents ButtonCopiaURLZuwerfen As Button
    Friend WithEvents ButtonAyuda As Button
    Friend WithEvents LabelPathDescarga As Label
End Class
