<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMensajes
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMensajes))
        Me.CheckBoxNoMostrar = New System.Windows.Forms.CheckBox()
        Me.TextBoxMensaje = New System.Windows.Forms.TextBox()
        Me.ButtonGeneraCierra = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TextBoxFechaMensaje = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'CheckBoxNoMostrar
        '
        Me.CheckBoxNoMostrar.AutoSize = True
        Me.CheckBoxNoMostrar.Location = New System.Drawing.Point(141, 226)
        Me.CheckBoxNoMostrar.Name = "CheckBoxNoMostrar"
        Me.CheckBoxNoMostrar.Size = New System.Drawing.Size(139, 17)
        Me.CheckBoxNoMostrar.TabIndex = 0
        Me.CheckBoxNoMostrar.Text = "No mostrar nuevamente"
        Me.CheckBoxNoMostrar.UseVisualStyleBackColor = True
        '
        'TextBoxMensaje
        '
        Me.TextBoxMensaje.BackColor = System.Drawing.Color.White
        Me.TextBoxMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMensaje.Location = New System.Drawing.Point(12, 19)
        Me.TextBoxMensaje.Multiline = True
        Me.TextBoxMensaje.Name = "TextBoxMensaje"
        Me.TextBoxMensaje.ReadOnly = True
        Me.TextBoxMensaje.Size = New System.Drawing.Size(518, 176)
        Me.TextBoxMensaje.TabIndex = 1
        '
        'ButtonGeneraCierra
        '
        Me.ButtonGeneraCierra.ImageIndex = 5
        Me.ButtonGeneraCierra.ImageList = Me.ImageList
        Me.ButtonGeneraCierra.Location = New System.Drawing.Point(354, 206)
        Me.ButtonGeneraCierra.Name = "ButtonGeneraCierra"
        Me.ButtonGeneraCierra.Size = New System.Drawing.Size(102, 55)
        Me.ButtonGeneraCierra.TabIndex = 111
        Me.ButtonGeneraCierra.Text = "Cierra"
        Me.ButtonGeneraCierra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonGeneraCierra.UseVisualStyleBackColor = True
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
        'TextBoxFechaMensaje
        '
        Me.TextBoxFechaMensaje.BackColor = System.Drawing.Color.White
        Me.TextBoxFechaMensaje.Location = New System.Drawing.Point(17, 204)
        Me.TextBoxFechaMensaje.Name = "TextBoxFechaMensaje"
        Me.TextBoxFechaMensaje.ReadOnly = True
        Me.TextBoxFechaMensaje.Size = New System.Drawing.Size(79, 20)
        Me.TextBoxFechaMensaje.TabIndex = 112
        Me.TextBoxFechaMensaje.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FormMensajes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(542, 276)
        Me.Controls.Add(Me.TextBoxFechaMensaje)
        Me.Controls.Add(Me.ButtonGeneraCierra)
        Me.Controls.Add(Me.TextBoxMensaje)
        Me.Controls.Add(Me.CheckBoxNoMostrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormMensajes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mensajes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CheckBoxNoMostrar As CheckBox
    Friend WithEvents TextBoxMensaje As TextBox
    Friend WithEvents ButtonGeneraCierra As Button
    Friend WithEvents ImageList As ImageList
    Friend WithEvents TextBoxFechaMensaje As TextBox
End Class
