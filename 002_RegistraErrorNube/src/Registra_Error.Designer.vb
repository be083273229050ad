<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Registra_Error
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
        Me.Timer_finaliza = New System.Windows.Forms.Timer(Me.components)
        Me.Web_Browser = New System.Windows.Forms.WebBrowser()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer_finaliza
        '
        Me.Timer_finaliza.Interval = 10000
        '
        'Web_Browser
        '
        Me.Web_Browser.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Web_Browser.Location = New System.Drawing.Point(132, 72)
        Me.Web_Browser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Web_Browser.Name = "Web_Browser"
        Me.Web_Browser.Size = New System.Drawing.Size(327, 29)
        Me.Web_Browser.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(85, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(429, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Se envio una copia del archivo con el error a www.centro-errores.example para su análi" & _
            "sis..."
        '
        'Registra_Error
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 144)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Web_Browser)
        Me.Name = "Registra_Error"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registra error en la nube (Centro de conocimiento)..."
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer_finaliza As System.Windows.Forms.Timer
    Friend WithEvents Web_Browser As System.Windows.Forms.WebBrowser
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
