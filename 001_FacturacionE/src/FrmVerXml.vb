''' <summary>
''' Toggles WB between shown and hidden for the file named in lbl_nombre_archivo, using the toggle
''' button's caption as the mode flag.
''' </summary>
Public Class FrmVerXml
    Private Sub btn_cerrar_Click(sender As Object, e As EventArgs) Handles btn_cerrar.Click
        Me.Close()
    End Sub

    Private Sub btn_ver_envisor_web_Click(sender As Object, e As EventArgs) Handles btn_ver_envisor_web.Click
        ' Caption "Web" means WB is hidden, so this click loads the file and shows it.
        If btn_ver_envisor_web.Text = "Web" Then
            ' Throws unless the label holds an absolute path or URI.
            Dim url As New Uri(lbl_nombre_archivo.Text)
            WB.Url = url
            WB.Visible = True
            btn_ver_envisor_web.Text = "Texto"
        Else
            WB.Visible = False
            btn_ver_envisor_web.Text = "Web"
        End If
    End Sub

    Private Sub FrmVerXml_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
