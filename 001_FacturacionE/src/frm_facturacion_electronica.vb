' Loads one company's electronic invoicing settings from the per-user Visual Basic registry store
' into this form's controls, and offers a check for control characters in text. Every value is
' read under application "Facturacion-E" with the company label's current text as the section, so
' that label must hold the company before loading starts. Loading also sets the shared G_Ambiente
' and Xml_ambiente_numero, then calls cargar_configuracion_a_variables_globales. Only after that
' does it read the email text and SSL flag, under a section taken from E_nombre_comercial rather
' than from the label.
Imports System.IO
Imports System.Data.Odbc
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because the loader below writes straight into the
    ''' designer's controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each GetSetting call returns the stored string, or the given default when the key is absent.
    ''' A company with no saved keys therefore gets every default shown here, and nothing is written
    ''' back by this method.
    ''' </summary>
    Sub cargar_configuracion_empresa()
        txt_texto_agente_retencion.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "texto_agente_retencion", "")
        ' With no stored value the form offers three records per pass.
        txt_registros_por_pasada.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Registros_por_pasada", "3")
        cmb_nombre_odbc_empresa.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Nombre_odbc", "")
        txt_clave_odbc.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Clave_odbc", "")
        txt_nombre_sistema_relacionado.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Nombre_sistema_infaco_relacionado", lbl_empresa_seleccionada.Text)
        txt_directorio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Directorio_empresa", "")
        txt_directorio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Directorio_empresa", "")
        cmb_facturacion_estatus.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Estatus_facturacion", "SI")
        txt_segundos_de_espera.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Segundos_de_espera", "30")
        ' Only the exact text "Pruebas" selects the test environment, giving Xml_ambiente_numero
        ' 1. Any other value, including a missing key, selects production with 2.
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Ambiente", "Produccion") = "Pruebas" Then
            opt_pruebas.Checked = True
            G_Ambiente = "Pruebas"
            Xml_ambiente_numero = 1
        Else
            opt_produccion.Checked = True
            G_Ambiente = "Produccion"
            Xml_ambiente_numero = 2
        End If
        cmb_obligado_contabilidad.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Obligado_contabilidad", "")
        txt_calificacion_artesanal.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Calificacion_artesanal", "")
        cmb_tipo_empresa.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Tipo_empresa", "")
        txt_directorio_firma.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Carpeta_firma", "C:\ZalvoTix-E")
        ' With no stored key the default is today's date in dd/MM/yyyy form, so the 30-day check
        ' below always shows the warning for a company that never saved one.
        txt_fecha_expiracion_firma.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Fecha_expiracion_firma", Format(Date.Now, "dd/MM/yyyy"))
        Try
            If Trim(txt_fecha_expiracion_firma.Text) <> "" Then
                ' The warning appears when the expiry is earlier than now plus 30 days, which
                ' includes dates already past. A date 10 days ahead shows it and one 45 days ahead
                ' hides it. Text that DateValue cannot parse throws, leaving the label's
                ' visibility unchanged and showing the message instead.
                If DateValue(txt_fecha_expiracion_firma.Text) < DateAdd(DateInterval.Day, 30, Date.Now()) Then
                    lbl_indica_expiracion_firma.Visible = True
                    lbl_indica_expiracion_firma.Text = "La firma esta próxima a expirar (" & txt_fecha_expiracion_firma.Text & ")"
                Else
                    lbl_indica_expiracion_firma.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Fecha incorrecta en la fecha de expiracion de la firma, por favor coloque la fecha correcta y presione el boton guardar o actualizar...")
        End Try
        txt_ftp_dominio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Ftp_dominio", "")
        txt_usuario_ftp_dominio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Usuario_ftp_dominio", "")
        txt_clave_ftp_dominio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Clave_ftp_dominio", "")
        txt_web_descarga.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Web_descarga", "")
        cmb_metodo_ftp.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Metodo_FTP", "B") 'B='no borrar archivos / S='borrar archivos
        txt_registros_a_presentar.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Verificar_WEB", "20") 'numero de registros a verificar su estatus en el ftp...
        txt_email.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Email_empresa", "facturas@cydatec.com")
        txt_puerto_email.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Puerto_email", "587")
        txt_host_email.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Host_email", "smtp.office365.com")
        txt_clave_email.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Clave_email", "")
        txt_emails_reenvio_invisibles.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "emails_reenvio_invisibles", "")
        ' The default folders are built from the company label. For example, company "ABC" gives
        ' C:\ZalvoTix-E\Docs\ABC\firmados, ...\autorizados and ...\pdfs.
        txt_directorio_firmadas.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Directorio_firmadas", "C:\ZalvoTix-E\Docs\" & lbl_empresa_seleccionada.Text & "\firmados")
        txt_directorio_autorizadas.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Directorio_autorizadas", "C:\ZalvoTix-E\Docs\" & lbl_empresa_seleccionada.Text & "\autorizados")
        txt_directorio_pdfs.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Directorio_pdfs", "C:\ZalvoTix-E\Docs\" & lbl_empresa_seleccionada.Text & "\pdfs")
        txt_acrobat_reader_ubicacion.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Acrobat_reader_ubicacion", "") 'C:\Program Files (x86)\Adobe\Reader 11.0\Reader\AcroRead32.exe
        lbl_logo_en_texto.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Logo_texto_ubicacion", "")

        ' The Boolean default is passed as its text "True", and CBool turns the stored
        ' "True"/"False" text back into the check state.
        chk_incluir_descripcion_pdf.Checked = CBool(GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "incluir_descripcion_pdf", True))
        txt_cortar_caracteres_descripcion_pdf.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "cortar_caracteres_descripcion_pdf", "100")
        ' This flag is stored as "SI"/"NO" text, and only an exact "SI" checks the box.
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "reducir_fuente_descripcion_pdf", "NO") = "SI" Then
            chk_reducir_fuente_descripcion_pdf.Checked = True
        Else
            chk_reducir_fuente_descripcion_pdf.Checked = False
        End If
        txt_texto_debo_pagare.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Texto_debo_pagare", "")
        txt_texto_email_envio_retenciones.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Texto_email_retenciones", "")
        txt_texto_informe_crediticio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "texto_informe_crediticio", "Autorizo(amos) expresa e irrevocablemente a (Empresa) para que obtenga cuantas veces sean necesarias, de cualquier fuente información, incluidos los buros de crédito, mi información de riesgos crediticios, de igual forma (Empresa) queda expresamente autorizado para que pueda transferir o entregar dicha información a los buros de crédito y/o a la central de riesgos si fuere pertinente.")
        chk_incluir_descargo_informe_crediticio.Checked = CBool(GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "incluir_descargo_informe_crediticio", False))
        txt_campo_codigo_alterno.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "campo_codigo_alterno", "")
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "incluir_unidades_en_descripcion", "SI") = "SI" Then
            chk_incluir_unidades_en_descripcion.Checked = True
        Else
            chk_incluir_unidades_en_descripcion.Checked = False
        End If
        cmb_numero_decimales_en_precio.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "numero_decimales_en_precio", "2")
        ' The same key is read three times with three different defaults. A stored value checks
        ' only its matching button. When the key is missing, all three tests pass in turn, so if
        ' the buttons share a container the last one, SRI_tablas, ends up checked.
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "formato_factura", "Alterno") = "Alterno" Then
            rb_formato_factura_alterno.Checked = True
        End If
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "formato_factura", "SRI") = "SRI" Then
            rb_formato_factura_sri.Checked = True
        End If
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "formato_factura", "SRI_tablas") = "SRI_tablas" Then
            rb_formato_factura_sri_tablas.Checked = True
        End If
        txt_margen_izq_ticketera.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Margen_izq_ticketera", "0")
        cmb_fuente_ticketera.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Fuente_ticketera", "Arial")
        cmb_tamaño_fuente_ticketera.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Tamaño_fuente_ticketera", "8")
        ' Stored as Boolean text and converted with CBool, like the other True/False flags in this
        ' method.
        Chk_imprimir_solo_texto_tck.Checked = CBool(GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "imprimir_solo_texto_tck", False))
        txt_lineas_despues_impresion.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Lineas_despues_impresion", "1")
        txt_caracteres_en_descripcion.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Caracteres_en_descripcion", "40")
        cmb_listado_impresoras.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Impresora_ticketera", "")
        txt_copias_ticketera.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Copias_ticketera", "1")
        ' This is another "SI"/"NO" flag, where anything but "SI" clears the box.
        If GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "mostrar_mensaje_cada_impresion", "SI") = "SI" Then
            chk_mostrar_mensaje_cada_impresion.Checked = True
        Else
            chk_mostrar_mensaje_cada_impresion.Checked = False
        End If
        txt_reemplazar_webdescarga_por.Text = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Reemplazar_web_descarga_por", "")
        ' These labels copy the ODBC name and company directory only after both controls have been
        ' loaded.
        lbl_nombre_odbc_empresa.Text = cmb_nombre_odbc_empresa.Text
        lbl_directorio_empresa.Text = txt_directorio.Text
        Try
            ' An empty logo path skips loading entirely. A missing file or unreadable image is
            ' caught, pic_logo keeps whatever it showed before, and a message is displayed.
            If lbl_logo_en_texto.Text.Trim <> "" Then
                ' The picture is copied off the file, which is closed even when it holds no image.
                Using input = New System.IO.FileStream(lbl_logo_en_texto.Text, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    pic_logo.Image = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(input))
                End Using
            End If
        Catch ex As Exception
            MsgBox("No se encontro archivo de logo...")
        End Try
        ' The key is named "Advertir", but it drives the exit-without-warning check box.
        Chk_salir_sin_advertir.Checked = CBool(GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Advertir", False))
        ' This runs only after every control is filled, so the call sees the complete loaded
        ' configuration.
        cargar_configuracion_a_variables_globales()
        'CARGAR TEXTO PERSONALIZADO DEL ENVIO DE EMAIL.
        Try
            ' This section is the commercial name with spaces turned into underscores, for example
            ' "Mi Tienda" becomes "Mi_Tienda". The text is therefore shared by whatever label
            ' selects that name. Any exception here, such as a Nothing name, is swallowed, leaving
            ' the email text and SSL box unchanged.
            txt_texto_email_personalizado.Text = GetSetting("Facturacion-E", E_nombre_comercial.Replace(" ", "_"), "Texto_para_email", "")
            ' Only an exact "SI" turns on SSL for sending email.
            If GetSetting("Facturacion-E", E_nombre_comercial.Replace(" ", "_"), "SSL_envio_email", "NO") = "SI" Then
                chk_ssl_envio_email.Checked = True
            Else
                chk_ssl_envio_email.Checked = False
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Scans cadena from the first character and stops at the first one Char.IsControl accepts,
    ''' returning True. For example, "AB" followed by a tab returns True at position 3. An empty
    ''' string or Nothing gives Len 0, so the loop never runs and the result is False.
    ''' </summary>
    Function verifica_caracteres_de_control(cadena As String) As Boolean
        Dim encontro_caracter_de_control As Boolean = False
        Dim t As Integer
        For t = 1 To Len(cadena)
            ' Mid is 1-based and returns a one-character String, which is narrowed to a Char for
            ' Char.IsControl. Tabs, carriage returns and line feeds all count as control
            ' characters.
            If Char.IsControl(Mid(cadena, t, 1)) Then
                encontro_caracter_de_control = True
                Exit For
            End If
        Next
        If encontro_caracter_de_control Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
