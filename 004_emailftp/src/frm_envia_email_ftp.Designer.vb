<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_envia_email_ftp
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
        Me.lbl_estatico_aviso = New System.Windows.Forms.Label()
        Me.Timer_finaliza_programa = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_etiqueta_parametros = New System.Windows.Forms.Label()
        Me.lbl_parametros = New System.Windows.Forms.Label()
        Me.lbl_parametros_entrada = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_estatico_aviso
        '
        Me.lbl_estatico_aviso.AutoSize = True
        Me.lbl_estatico_aviso.Location = New System.Drawing.Point(22, 66)
        Me.lbl_estatico_aviso.Name = "lbl_estatico_aviso"
        Me.lbl_estatico_aviso.Size = New System.Drawing.Size(573, 13)
        Me.lbl_estatico_aviso.TabIndex = 0
        Me.lbl_estatico_aviso.Text = "Mediante parametros envia documentos electronicos a cliente mediante email y sube" & _
    " los archivos a la web empresarial..."
        '
        'Timer_finaliza_programa
        '
        Me.Timer_finaliza_programa.Interval = 120000
        '
        'lbl_etiqueta_parametros
        '
        Me.lbl_etiqueta_parametros.AutoSize = True
        Me.lbl_etiqueta_parametros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_parametros.Location = New System.Drawing.Point(22, 26)
        Me.lbl_etiqueta_parametros.Name = "lbl_etiqueta_parametros"
        Me.lbl_etiqueta_parametros.Size = New System.Drawing.Size(130, 13)
        Me.lbl_etiqueta_parametros.TabIndex = 1
        Me.lbl_etiqueta_parametros.Text = "Parametros actuales: "
        '
        'lbl_parametros
        '
        Me.lbl_parametros.AutoSize = True
        Me.lbl_parametros.Location = New System.Drawing.Point(158, 26)
        Me.lbl_parametros.Name = "lbl_parametros"
        Me.lbl_parametros.Size = New System.Drawing.Size(23, 13)
        Me.lbl_parametros.TabIndex = 2
        Me.lbl_parametros.Text = "s/p"
        '
        'lbl_parametros_entrada
        '
        Me.lbl_parametros_entrada.AutoSize = True
        Me.lbl_parametros_entrada.Location = New System.Drawing.Point(22, 111)
        Me.lbl_parametros_entrada.Name = "lbl_parametros_entrada"
        Me.lbl_parametros_entrada.Size = New System.Drawing.Size(63, 13)
        Me.lbl_parametros_entrada.TabIndex = 3
        Me.lbl_parametros_entrada.Text = "Parametros:"
        '
        'frm_envia_email_ftp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 155)
        Me.Controls.Add(Me.lbl_parametros_entrada)
        Me.Controls.Add(Me.lbl_parametros)
        Me.Controls.Add(Me.lbl_etiqueta_parametros)
        Me.Controls.Add(Me.lbl_estatico_aviso)
        Me.Name = "frm_envia_email_ftp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Envia Email al cliente y sube los documentos al FTP empresarial..."
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_estatico_aviso As System.Windows.Forms.Label
    Friend WithEvents Timer_finaliza_programa As System.Windows.Forms.Timer
    Friend WithEvents lbl_etiqueta_parametros As System.Windows.Forms.Label
    Friend WithEvents lbl_parametros As System.Windows.Forms.Label
    Friend WithEvents lbl_parametros_entrada As System.Windows.Forms.Label

End Class
