<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBloqueo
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
        Me.navegador_respuesta = New System.Windows.Forms.WebBrowser()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_empresa_ruc = New System.Windows.Forms.Label()
        Me.txtempresa = New System.Windows.Forms.TextBox()
        Me.txtmensaje = New System.Windows.Forms.TextBox()
        Me.txtestado = New System.Windows.Forms.TextBox()
        Me.txtaccion = New System.Windows.Forms.TextBox()
        Me.txtcontador = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Timer_finaliza = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'navegador_respuesta
        '
        Me.navegador_respuesta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.navegador_respuesta.Location = New System.Drawing.Point(99, 207)
        Me.navegador_respuesta.MinimumSize = New System.Drawing.Size(20, 20)
        Me.navegador_respuesta.Name = "navegador_respuesta"
        Me.navegador_respuesta.Size = New System.Drawing.Size(353, 49)
        Me.navegador_respuesta.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Empresa RUC:"
        '
        'lbl_empresa_ruc
        '
        Me.lbl_empresa_ruc.AutoSize = True
        Me.lbl_empresa_ruc.Location = New System.Drawing.Point(104, 21)
        Me.lbl_empresa_ruc.Name = "lbl_empresa_ruc"
        Me.lbl_empresa_ruc.Size = New System.Drawing.Size(0, 13)
        Me.lbl_empresa_ruc.TabIndex = 2
        '
        'txtempresa
        '
        Me.txtempresa.Location = New System.Drawing.Point(118, 48)
        Me.txtempresa.Name = "txtempresa"
        Me.txtempresa.Size = New System.Drawing.Size(193, 20)
        Me.txtempresa.TabIndex = 3
        '
        'txtmensaje
        '
        Me.txtmensaje.Location = New System.Drawing.Point(118, 74)
        Me.txtmensaje.Name = "txtmensaje"
        Me.txtmensaje.Size = New System.Drawing.Size(334, 20)
        Me.txtmensaje.TabIndex = 4
        '
        'txtestado
        '
        Me.txtestado.Location = New System.Drawing.Point(118, 100)
        Me.txtestado.Name = "txtestado"
        Me.txtestado.Size = New System.Drawing.Size(193, 20)
        Me.txtestado.TabIndex = 5
        '
        'txtaccion
        '
        Me.txtaccion.Location = New System.Drawing.Point(118, 126)
        Me.txtaccion.Name = "txtaccion"
        Me.txtaccion.Size = New System.Drawing.Size(193, 20)
        Me.txtaccion.TabIndex = 6
        '
        'txtcontador
        '
        Me.txtcontador.Location = New System.Drawing.Point(118, 152)
        Me.txtcontador.Name = "txtcontador"
        Me.txtcontador.Size = New System.Drawing.Size(193, 20)
        Me.txtcontador.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "RUC"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Mensaje"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Estado"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Accion"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(35, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Contador"
        '
        'Timer_finaliza
        '
        Me.Timer_finaliza.Interval = 10000
        '
        'FrmBloqueo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(477, 277)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtcontador)
        Me.Controls.Add(Me.txtaccion)
        Me.Controls.Add(Me.txtestado)
        Me.Controls.Add(Me.txtmensaje)
        Me.Controls.Add(Me.txtempresa)
        Me.Controls.Add(Me.lbl_empresa_ruc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.navegador_respuesta)
        Me.Name = "FrmBloqueo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Iniciando"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents navegador_respuesta As WebBrowser
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_empresa_ruc As Label
    Friend WithEvents txtempresa As TextBox
    Friend WithEvents txtmensaje As TextBox
    Friend WithEvents txtestado As TextBox
    Friend WithEvents txtaccion As TextBox
    Friend WithEvents txtcontador As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Timer_finaliza As Timer
End Class
