<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGeneraPDF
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.RbtCode128 = New System.Windows.Forms.RadioButton()
        Me.RbtDatamatrix = New System.Windows.Forms.RadioButton()
        Me.RbtCode39 = New System.Windows.Forms.RadioButton()
        Me.RbtEan13 = New System.Windows.Forms.RadioButton()
        Me.RbtCodabar = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1 a Label7 y TextBox1 a TextBox7: clave, numero, autorizacion, fecha, hora, tipo y reimpresion
        '
        Dim etiquetas() As System.Windows.Forms.Label = {Me.Label1, Me.Label2, Me.Label3, Me.Label4, Me.Label5, Me.Label6, Me.Label7}
        Dim textos() As String = {"Clave:", "Numero:", "Autorizacion:", "Fecha:", "Hora:", "Tipo:", "Reimpresion:"}
        Dim cajas() As System.Windows.Forms.TextBox = {Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.TextBox7}
        For i As Integer = 0 To 6
            etiquetas(i).AutoSize = True
            etiquetas(i).Location = New System.Drawing.Point(12, 15 + i * 26)
            etiquetas(i).Name = "Label" & (i + 1)
            etiquetas(i).Text = textos(i)
            cajas(i).Location = New System.Drawing.Point(100, 12 + i * 26)
            cajas(i).Name = "TextBox" & (i + 1)
            cajas(i).Size = New System.Drawing.Size(330, 20)
            cajas(i).TabIndex = i
        Next
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(12, 200)
        Me.Label72.Name = "Label72"
        Me.Label72.Text = "Subtipo:"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(100, 197)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(150, 21)
        '
        'RbtCode128, RbtDatamatrix, RbtCode39, RbtEan13, RbtCodabar
        '
        Me.RbtCode128.Location = New System.Drawing.Point(12, 226)
        Me.RbtCode128.Name = "RbtCode128"
        Me.RbtCode128.Text = "Code128"
        Me.RbtDatamatrix.Location = New System.Drawing.Point(100, 226)
        Me.RbtDatamatrix.Name = "RbtDatamatrix"
        Me.RbtDatamatrix.Text = "Datamatrix"
        Me.RbtCode39.Location = New System.Drawing.Point(200, 226)
        Me.RbtCode39.Name = "RbtCode39"
        Me.RbtCode39.Text = "Code39"
        Me.RbtEan13.Location = New System.Drawing.Point(300, 226)
        Me.RbtEan13.Name = "RbtEan13"
        Me.RbtEan13.Text = "Ean13"
        Me.RbtCodabar.Location = New System.Drawing.Point(12, 252)
        Me.RbtCodabar.Name = "RbtCodabar"
        Me.RbtCodabar.Text = "Codabar"
        '
        'CheckBox1: texto bajo las barras
        '
        Me.CheckBox1.Location = New System.Drawing.Point(100, 252)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Text = "Mostrar texto"
        '
        'MaskedTextBox1: rotacion; MaskedTextBox2: escala
        '
        Me.MaskedTextBox1.Location = New System.Drawing.Point(200, 252)
        Me.MaskedTextBox1.Mask = "999"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(40, 20)
        Me.MaskedTextBox2.Location = New System.Drawing.Point(250, 252)
        Me.MaskedTextBox2.Mask = "99"
        Me.MaskedTextBox2.Name = "MaskedTextBox2"
        Me.MaskedTextBox2.Size = New System.Drawing.Size(30, 20)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 280)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(418, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'FrmGeneraPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 352)
        Me.Controls.AddRange(etiquetas)
        Me.Controls.AddRange(cajas)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label72, Me.ComboBox1, Me.RbtCode128, Me.RbtDatamatrix, Me.RbtCode39, Me.RbtEan13, Me.RbtCodabar, Me.CheckBox1, Me.MaskedTextBox1, Me.MaskedTextBox2, Me.PictureBox1})
        Me.Name = "FrmGeneraPDF"
        Me.Text = "Generando PDF..."
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
