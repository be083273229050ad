' Generates a PDF for one document, chosen by a type code in TextBox6, and offers barcode options.
' Load fills ComboBox1 with the Code128 subtype names, selects the CODE128 entry and the Code128
' radio button, then starts Timer1. On its first tick the timer stops itself and passes the text
' of TextBox1 to TextBox5 to the PDF routine matching the code, so generation runs after Load has
' returned rather than inside it.
Partial Public Class FrmGeneraPDF
    Inherits System.Windows.Forms.Form

    Friend WithEvents RbtDatamatrix As RadioButton
    Friend WithEvents RbtCode39 As RadioButton
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label72 As Label
    Friend WithEvents RbtCode128 As RadioButton
    Friend WithEvents RbtEan13 As RadioButton
    Friend WithEvents RbtCodabar As RadioButton
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox

    Private Sub FrmGeneraPDF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ComboBox1
        Dim names As String() = System.Enum.GetNames(GetType(BarCode.Code128SubTypes))
        Dim n As Integer
        For n = 0 To names.Length - 1
            ComboBox1.Items.Add(names(n))
        Next n
        ' FindString matches the first item that starts with "CODE128", ignoring case; if there is
        ' none it returns -1 and the combo is left with no selection.
        ComboBox1.SelectedIndex = ComboBox1.FindString("CODE128")
        RbtCode128.Checked = True
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabling the timer first makes this a one-shot event; without it the PDF would be
        ' regenerated on every interval.
        Timer1.Enabled = False
        ' TextBox6 holds the code of the document type; the retentions differ in the table they live in.
        Select Case TextBox6.Text
            ' Matching is exact and case-sensitive, and a code with no case here produces no PDF
            ' and no message.
            Case "FA"
                ' Every branch passes the same five text values in the same order.
                pdffactura(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
            Case "NC"
                pdfncredito(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
            Case "RE"
                pdfretencion(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, "INGRESOCAB")
            Case "RE1"
                pdfretencion(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, "LCOMPRACAB")
            Case "RE2"
                pdfretencion(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, "INGRESONVCAB")
            Case "GR"
                pdfguiaremision(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
            Case "LC"
                pdflcompra(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
            Case "ND"
                pdfndebito(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text)
        End Select
    End Sub
End Class
