Imports ZXing
Imports ZXing.Common

''' <summary>
''' Barcode images for the PDFs. The drawing is handed to ZXing.Net; each function returns the
''' bars as a Bitmap, with the text under them when MostrarTexto is set, turned by Rotacion degrees.
''' ConMargen keeps a quiet zone beside the bars and AltoGrande makes them 35 points high instead of 20.
''' </summary>
Public Module BarCode

    ''' <summary>
    ''' The member names matter: the form turns ComboBox1's text into one of these with Enum.Parse,
    ''' so renaming a member breaks that lookup. CODE128B makes Code128 force code set B.
    ''' </summary>
    Public Enum Code128SubTypes
        CODE128 = 0
        CODE128B = 1
    End Enum

    ''' <summary>
    ''' Chooses the branch of pdfndebito's barcode Select. Each member maps to one public function
    ''' below, and Ean13Nochecksum maps to the one that adds the check digit.
    ''' </summary>
    Public Enum eTiposCodigo
        Code128
        Datamatrix
        PDF417
        Codabar
        Code39
        Ean13
        Ean13Nochecksum
    End Enum

    ''' <summary>
    ''' Every public function ends here. These three flags fill in text, margin and height on the
    ''' options. The bars are then written, and for a non-zero angle they are copied onto a larger
    ''' white bitmap.
    ''' </summary>
    Private Function Dibujar(Valor As Object, Formato As BarcodeFormat, Opciones As EncodingOptions, MostrarTexto As Boolean, Rotacion As Single, ConMargen As Boolean, AltoGrande As Boolean) As System.Drawing.Bitmap
        Opciones.PureBarcode = Not MostrarTexto
        Opciones.Margin = If(ConMargen, 5, 0)
        Opciones.Height = If(AltoGrande, 35, 20)
        Dim escritor As New BarcodeWriter With {.Format = Formato, .Options = Opciones}
        ' CStr turns Nothing into an empty string. Content the chosen format cannot encode makes
        ' ZXing.Net's Write throw, and the exception reaches the caller.
        Dim barras As System.Drawing.Bitmap = escritor.Write(CStr(Valor))
        If Rotacion = 0 Then Return barras
        Dim radianes As Double = Rotacion * Math.PI / 180
        ' The turned image needs the bounding box of the rotated rectangle. For example, 300 by 35
        ' pixels at 45 degrees gives ceil(212.13 + 24.75) = 237 pixels for both width and height.
        Dim ancho As Integer = CInt(Math.Ceiling(Math.Abs(barras.Width * Math.Cos(radianes)) + Math.Abs(barras.Height * Math.Sin(radianes))))
        Dim alto As Integer = CInt(Math.Ceiling(Math.Abs(barras.Width * Math.Sin(radianes)) + Math.Abs(barras.Height * Math.Cos(radianes))))
        Dim girada As New System.Drawing.Bitmap(ancho, alto)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(girada)
            g.Clear(System.Drawing.Color.White)
            ' The origin moves to the centre before rotating, and the bars are drawn centred on
            ' it. This turns them about their middle, so they stay inside the enlarged bitmap.
            g.TranslateTransform(ancho / 2.0F, alto / 2.0F)
            g.RotateTransform(Rotacion)
            g.DrawImage(barras, -barras.Width / 2.0F, -barras.Height / 2.0F)
        End Using
        Return girada
    End Function

    Public Function Code128(Valor As Object, SubTipo As Code128SubTypes, MostrarTexto As Boolean, Rotacion As Single, ConMargen As Boolean, AltoGrande As Boolean) As System.Drawing.Bitmap
        Dim opciones As New OneD.Code128EncodingOptions With {.ForceCodesetB = (SubTipo = Code128SubTypes.CODE128B), .Width = 300}
        Return Dibujar(Valor, BarcodeFormat.CODE_128, opciones, MostrarTexto, Rotacion, ConMargen, AltoGrande)
    End Function

    Public Function DataMatrix(Valor As Object, Escala As Integer) As System.Drawing.Bitmap
        ' Width grows 40 pixels per step of Escala, so Escala 2 asks for 80. Text, rotation and
        ' the tall height are always off, and the margin is on.
        Return Dibujar(Valor, BarcodeFormat.DATA_MATRIX, New EncodingOptions With {.Width = 40 * Escala}, False, 0, True, False)
    End Function

    Public Function PDF417(Valor As Object, Escala As Integer) As System.Drawing.Bitmap
        Return Dibujar(Valor, BarcodeFormat.PDF_417, New EncodingOptions With {.Width = 200 * Escala}, False, 0, True, False)
    End Function

    Public Function CodeCodABAR(Valor As Object, MostrarTexto As Boolean, Rotacion As Single, ConMargen As Boolean, AltoGrande As Boolean) As System.Drawing.Bitmap
        Return Dibujar(Valor, BarcodeFormat.CODABAR, New EncodingOptions, MostrarTexto, Rotacion, ConMargen, AltoGrande)
    End Function

    Public Function Code39(Valor As Object, MostrarTexto As Boolean, Rotacion As Single, ConMargen As Boolean, AltoGrande As Boolean) As System.Drawing.Bitmap
        Return Dibujar(Valor, BarcodeFormat.CODE_39, New EncodingOptions, MostrarTexto, Rotacion, ConMargen, AltoGrande)
    End Function

    ''' <summary>Valor holds the 13 digits, its check digit included.</summary>
    Public Function CodeEAN13(Valor As Object, MostrarTexto As Boolean, Rotacion As Single, ConMargen As Boolean, AltoGrande As Boolean) As System.Drawing.Bitmap
        Return Dibujar(Valor, BarcodeFormat.EAN_13, New EncodingOptions, MostrarTexto, Rotacion, ConMargen, AltoGrande)
    End Function

    ''' <summary>Valor holds 12 digits; the 13th, the check digit, is worked out here.</summary>
    Public Function CodeEAN13AutoGenerateChecksum(Valor As Object, MostrarTexto As Boolean, Rotacion As Single, ConMargen As Boolean, AltoGrande As Boolean) As System.Drawing.Bitmap
        ' Only the first 12 characters are used. With a shorter value, Mid returns empty strings,
        ' which Val counts as 0.
        Dim digitos As String = Left(CStr(Valor), 12)
        Dim suma As Integer = 0
        For i As Integer = 1 To 12
            ' Odd positions weigh 1 and even ones 3. For 123456789012 the odd digits sum to 26 and
            ' the even ones to 22, which times 3 is 66, so suma is 92.
            suma += Val(Mid(digitos, i, 1)) * If(i Mod 2 = 0, 3, 1)
        Next
        ' The outer Mod 10 turns a remainder of 0 into check digit 0 instead of 10. For suma 92 it
        ' gives (10 - 2) Mod 10 = 8, which encodes 1234567890128.
        Return CodeEAN13(digitos & ((10 - suma Mod 10) Mod 10), MostrarTexto, Rotacion, ConMargen, AltoGrande)
    End Function
End Module
