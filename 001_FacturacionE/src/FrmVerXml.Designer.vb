<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVerXml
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
        Me.txt_xml = New System.Windows.Forms.TextBox()
        Me.btn_cerrar = New System.Windows.Forms.Button()
        Me.lbl_nombre_archivo = New System.Windows.Forms.Label()
        Me.WB = New System.Windows.Forms.WebBrowser()
        Me.btn_ver_envisor_web = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txt_xml
        '
        Me.txt_xml.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_xml.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_xml.Location = New System.Drawing.Point(12, 38)
        Me.txt_xml.Multiline = True
        Me.txt_xml.Name = "txt_xml"
        Me.txt_xml.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_xml.Size = New System.Drawing.Size(519, 337)
        Me.txt_xml.TabIndex = 0
        '
        'btn_cerrar
        '
        Me.btn_cerrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cerrar.Location = New System.Drawing.Point(417, 390)
        Me.btn_cerrar.Name = "btn_cerrar"
        Me.btn_cerrar.Size = New System.Drawing.Size(114, 25)
        Me.btn_cerrar.TabIndex = 1
        Me.btn_cerrar.Text = "Cerrar"
        Me.btn_cerrar.UseVisualStyleBackColor = True
        '
        'lbl_nombre_archivo
        '
        Me.lbl_nombre_archivo.AutoSize = True
        Me.lbl_nombre_archivo.Location = New System.Drawing.Point(12, 11)
        Me.lbl_nombre_archivo.Name = "lbl_nombre_archivo"
        Me.lbl_nombre_archivo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_nombre_archivo.TabIndex = 2
        Me.lbl_nombre_archivo.Text = "Archivo:"
        '
        'WB
        '
        Me.WB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WB.Location = New System.Drawing.Point(12, 38)
        Me.WB.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WB.Name = "WB"
        Me.WB.Size = New System.Drawing.Size(519, 337)
        Me.WB.TabIndex = 3
        Me.WB.Visible = False
        '
        'btn_ver_envisor_web
        '
        Me.btn_ver_envisor_web.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ver_envisor_web.Location = New System.Drawing.Point(12, 390)
        Me.btn_ver_envisor_web.Name = "btn_ver_envisor_web"
        Me.btn_ver_envisor_web.Size = New System.Drawing.Size(114, 25)
        Me.btn_ver_envisor_web.TabIndex = 4
        Me.btn_ver_envisor_web.Text = "Web"
        Me.btn_ver_envisor_web.UseVisualStyleBackColor = True
        '
        'FrmVerXml
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 427)
        Me.Controls.Add(Me.btn_ver_envisor_web)
        Me.Controls.Add(Me.WB)
        Me.Controls.Add(Me.lbl_nombre_archivo)
        Me.Controls.Add(Me.btn_cerrar)
        Me.Controls.Add(Me.txt_xml)
        Me.Name = "FrmVerXml"
        Me.Text = "Visor de archivos xml firmados..."
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txt_xml As TextBox
    Friend WithEvents btn_cerrar As Button
    Friend WithEvents lbl_nombre_archivo As Label
    Friend WithEvents WB As WebBrowser
    Friend WithEvents btn_ver_envisor_web As Button
End Class
