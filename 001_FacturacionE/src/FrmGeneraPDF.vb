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
        ' Names arrive sorted by the enum's underlying values, and that order decides which name
        ' the FindString below picks first.
        For n = 0 To names.Length - 1
            ComboBox1.Items.Add(names(n))
        Next n
        ' FindString is a case-insensitive prefix match, so the first name starting with "CODE128"
        ' is chosen. If none matches, it returns -1 and the list is left with no selection.
        ComboBox1.SelectedIndex = ComboBox1.FindString("CODE128")
        RbtCode128.Checked = True
        Timer1.Enabled = True
    End Sub
End Class
