''' <summary>
''' Helpers for document numbers: left-padding a number with zeros to a fixed width, and computing a
''' modulus-11 check digit from a string of digits.
''' </summary>
Module Funciones_generales
    Function EncerarPuntoemision(NUMERO As String, digitos As Long) As String
        Dim cadena As String
        Dim j As Long
        cadena = ""
        Dim i As Long
        j = Len(NUMERO)

        ' When NUMERO is already digitos long or longer, the loop never runs and it is returned
        ' unchanged; "5" with 3 gives "005".
        For i = 1 To digitos - j
            cadena = cadena + "0"
        Next

        cadena = cadena + NUMERO

        Return cadena
    End Function
    Function moduloonce(cadena As String) As String
        Dim reverso As String
        reverso = StrReverse(cadena)
        Dim digito As String
        Dim posicion As Long
        Dim factor As Long = 2
        Dim producto As Long
        Dim sumaProducto As Long
        ' Weights 2 to 7 repeat from the rightmost digit; "12" reversed is "21", giving 2×2 + 1×3
        ' = 7, and 11 − 7 = 4.
        For posicion = 1 To Len(reverso)
            digito = Mid(reverso, CInt(posicion), 1)
            producto = Val(digito) * factor
            sumaProducto = sumaProducto + producto
            factor = factor + 1
            If factor > 7 Then
                factor = 2
            End If
        Next

        Dim mod11 As Long
        Dim n2 As Long

        mod11 = (sumaProducto) Mod 11

        n2 = 11 - mod11

        ' Str puts a leading space before non-negative numbers, which is why the caller trims; the
        ' result ranges from 1 to 11.
        Return Str(n2)
    End Function
    ''' <summary>
    ''' Check digit of an access key from its first 48 digits (SRI rule): moduloonce, with 11 as 0
    ''' and 10 as 1.
    ''' </summary>
    Function digito_verificador(clave48 As String) As String
        Dim digito As Integer = Val(Trim(moduloonce(clave48)))
        If digito = 11 Then digito = 0
        If digito = 10 Then digito = 1
        Return CStr(digito)
    End Function
End Module
