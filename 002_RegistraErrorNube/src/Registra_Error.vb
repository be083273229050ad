Imports System.Security.Cryptography
Public Class Registra_Error
    Private Sub Timer_finaliza_Tick(sender As Object, e As EventArgs) Handles Timer_finaliza.Tick
        Try
            End
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Registra_Error_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Visible = False
        ' After 10000 ms the tick ends the whole application.
        Timer_finaliza.Enabled = True
    End Sub
    Function buscar_texto_entre_dos_cadenas(ByVal cadena As String, _
                                            ByVal cadena_ini As String, _
                                            ByVal cadena_fin As String) As String
        Dim inicio, final As Integer
        ' IndexOf counts from 0 and Mid from 1, hence the +1. For "a[xy]b" with "[" and "]",
        ' inicio is 3, final is 4, returning "xy". The end is looked for after the start.
        inicio = (cadena.IndexOf(cadena_ini) + Len(cadena_ini) + 1)
        final = (cadena.IndexOf(cadena_fin, inicio - 1))
        Return Mid(cadena, inicio, final - inicio + 1)
    End Function

End Class
