''' <summary>
''' Checks a remote service on load and reacts to its reply. The form sends the company label text,
''' the ODBC name, part of the signature expiry value and a random number to a web page. When the
''' page loads, its comma-separated reply fills five text boxes. Those values decide whether a
''' notice form or an error box appears, and an "inactivo" state starts a timer that ends the
''' program.
''' </summary>
Public Class FrmBloqueo

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim generador As New Random
        ' Next(100, 1000) returns 100 to 999, so each request URL differs.
        Dim aleatorio As Integer = generador.Next(100, 1000)
        Dim Strum, T As String
        T = lbl_empresa_ruc.Text
        ' Mid(..., 1, 20) sends at most the first 20 characters of the expiry value.
        Strum = "http://www.servicio-licencias.example/bloqueo/buscaempresa.php?empresa=" & T & "&odbc=" & G_Nombre_odbc & "&firma=" & Mid(G_Fecha_expiracion_firma, 1, 20) & "&alea=" & aleatorio

        navegador_respuesta.Navigate(New Uri(Strum))
    End Sub

    Private Sub navegador_respuesta_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles navegador_respuesta.DocumentCompleted
        Dim datos() As String, indice As Integer
        ' Fields past index 4 are ignored, and absent fields leave their boxes unchanged.
        datos = Split(navegador_respuesta.DocumentText, ",")
        Dim cantidad_de_datos = UBound(datos)
        For indice = 0 To cantidad_de_datos
            Select Case indice
                Case 0
                    txtempresa.Text = datos(indice)
                Case 1
                    txtmensaje.Text = datos(indice)
                Case 2
                    txtestado.Text = datos(indice)
                Case 3
                    txtaccion.Text = datos(indice)
                Case 4
                    txtcontador.Text = datos(indice)
            End Select
        Next indice
        ' Val returns 0 for a blank counter, so the message still shows; a counter of 2 gives
        ' "Visto: 2 de 3".
        If txtaccion.Text = "mensaje" And Val(txtcontador.Text) < 4 Then
            Frm_aviso.txt_mensaje.Text = txtmensaje.Text & "  Visto: " & txtcontador.Text & " de 3"
            Frm_aviso.Show()
        End If

        ' Shown only while the counter is below 2.
        If txtaccion.Text = "publicidad" And Val(txtcontador.Text) < 2 Then
            Frm_aviso.txt_mensaje.Text = txtmensaje.Text
            Frm_aviso.Show()
        End If

        If txtaccion.Text = "pagos" Then
            Frm_aviso.txt_mensaje.Text = txtmensaje.Text
            Frm_aviso.Show()
        End If

        If txtaccion.Text = "error" Then
            MsgBox("A ocurrido un error inesperado en tiempo de ejecución, por favor comuníquese con el proveedor del sistema...", MsgBoxStyle.Critical, "INFACOVNET")
        End If

        If txtestado.Text = "inactivo" Then
            Timer_finaliza.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' End stops the process at once, without form closing events.
    ''' </summary>
    Private Sub Timer_finaliza_Tick(sender As Object, e As EventArgs) Handles Timer_finaliza.Tick
        End
    End Sub
End Class
