<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_Imprime_Ticketera
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.label_lbl_factura = New System.Windows.Forms.Label()
        Me.lbl_factura = New System.Windows.Forms.Label()
        Me.PD = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'label_lbl_factura
        '
        Me.label_lbl_factura.AutoSize = True
        Me.label_lbl_factura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_lbl_factura.Location = New System.Drawing.Point(30, 56)
        Me.label_lbl_factura.Name = "label_lbl_factura"
        Me.label_lbl_factura.Size = New System.Drawing.Size(54, 13)
        Me.label_lbl_factura.TabIndex = 0
        Me.label_lbl_factura.Text = "Factura:"
        '
        'lbl_factura
        '
        Me.lbl_factura.AutoSize = True
        Me.lbl_factura.Location = New System.Drawing.Point(82, 56)
        Me.lbl_factura.Name = "lbl_factura"
        Me.lbl_factura.Size = New System.Drawing.Size(97, 13)
        Me.lbl_factura.TabIndex = 1
        Me.lbl_factura.Text = "001-001-00000123"
        '
        'PD
        '
        '
        'PrintDocument1
        '
        '
        'Frm_Imprime_Ticketera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 150)
        Me.Controls.Add(Me.lbl_factura)
        Me.Controls.Add(Me.label_lbl_factura)
        Me.Name = "Frm_Imprime_Ticketera"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impresión de factura en ticketera..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents label_lbl_factura As Label
    Friend WithEvents lbl_factura As Label
    Friend WithEvents PD As Printing.PrintDocument
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
End Class
