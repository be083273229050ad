Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Printing
Imports System.Security.Cryptography

Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    Private Sub btn_guardar_parametros_Click(sender As Object, e As EventArgs) Handles btn_guardar_parametros.Click
        'Buscar si hay un agente de retención
        If Trim(Me.txt_texto_agente_retencion.Text) = "" Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "texto_agente_retencion", Me.txt_texto_agente_retencion.Text)
        Else
            If Len(Trim(Me.txt_texto_agente_retencion.Text)) < 8 OrElse Val(Mid(Me.txt_texto_agente_retencion.Text, Len(Trim(Me.txt_texto_agente_retencion.Text)) - 7, 10)) = 0 Then
                MsgBox("El formato debe ser el siguiente para agente de retención, los últimos ocho digitos deben ser el número de autorización ejemplo: Agente de retención según resolución NAC-DNCRASC20-00000001")
                Exit Sub
            End If
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "texto_agente_retencion", Me.txt_texto_agente_retencion.Text)
        End If

        If Trim(Me.txt_registros_por_pasada.Text) = "" Then
            Me.txt_registros_por_pasada.Text = "3"
        End If


        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Registros_por_pasada", Me.txt_registros_por_pasada.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Nombre_odbc", Me.cmb_nombre_odbc_empresa.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Clave_odbc", Me.txt_clave_odbc.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Nombre_sistema_infaco_relacionado", Me.txt_nombre_sistema_relacionado.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_empresa", Me.txt_directorio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_empresa", Me.txt_directorio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Estatus_facturacion", Me.cmb_facturacion_estatus.Text)
        If Val(Me.txt_segundos_de_espera.Text) < 30 Then
            Me.txt_segundos_de_espera.Text = "30"
        End If
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Segundos_de_espera", Me.txt_segundos_de_espera.Text)

        If Me.opt_pruebas.Checked = True Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Ambiente", "Pruebas")
        Else
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Ambiente", "Produccion")
        End If

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Obligado_contabilidad", Me.cmb_obligado_contabilidad.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Calificacion_artesanal", Me.txt_calificacion_artesanal.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Tipo_empresa", Me.cmb_tipo_empresa.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Carpeta_firma", Me.txt_directorio_firma.Text)
        revisar_fecha_expiracion_firma()
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Fecha_expiracion_firma", Me.txt_fecha_expiracion_firma.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Ftp_dominio", Me.txt_ftp_dominio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Usuario_ftp_dominio", Me.txt_usuario_ftp_dominio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Clave_ftp_dominio", Me.txt_clave_ftp_dominio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Web_descarga", Me.txt_web_descarga.Text)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Metodo_FTP", Me.cmb_metodo_ftp.Text)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Verificar_WEB", Me.txt_registros_a_presentar.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Email_empresa", Me.txt_email.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Puerto_email", Me.txt_puerto_email.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Host_email", Me.txt_host_email.Text)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Clave_email", Me.txt_clave_email.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "emails_reenvio_invisibles", Me.txt_emails_reenvio_invisibles.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_firmadas", Me.txt_directorio_firmadas.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_autorizadas", Me.txt_directorio_autorizadas.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_pdfs", Me.txt_directorio_pdfs.Text)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Acrobat_reader_ubicacion", Me.txt_acrobat_reader_ubicacion.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Logo_texto_ubicacion", Me.lbl_logo_en_texto.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "incluir_descripcion_pdf", Me.chk_incluir_descripcion_pdf.Checked)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Texto_debo_pagare", Me.txt_texto_debo_pagare.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Texto_email_retenciones", Me.txt_texto_email_envio_retenciones.Text)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "texto_informe_crediticio", Me.txt_texto_informe_crediticio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "incluir_descargo_informe_crediticio", Me.chk_incluir_descargo_informe_crediticio.Checked)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Margen_izq_ticketera", Me.txt_margen_izq_ticketera.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Fuente_ticketera", Me.cmb_fuente_ticketera.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Tamaño_fuente_ticketera", Me.cmb_tamaño_fuente_ticketera.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "imprimir_solo_texto_tck", Me.Chk_imprimir_solo_texto_tck.Checked)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Lineas_despues_impresion", Me.txt_lineas_despues_impresion.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Caracteres_en_descripcion", Me.txt_caracteres_en_descripcion.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Impresora_ticketera", Me.cmb_listado_impresoras.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Copias_ticketera", Me.txt_copias_ticketera.Text)
        If Me.chk_mostrar_mensaje_cada_impresion.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "mostrar_mensaje_cada_impresion", "SI")
        Else
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "mostrar_mensaje_cada_impresion", "NO")
        End If

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Reemplazar_web_descarga_por", Me.txt_reemplazar_webdescarga_por.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "campo_codigo_alterno", Me.txt_campo_codigo_alterno.Text)


        If Val(Me.txt_cortar_caracteres_descripcion_pdf.Text) > 0 Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "cortar_caracteres_descripcion_pdf", Val(Me.txt_cortar_caracteres_descripcion_pdf.Text))
        Else
            MsgBox("No puede ser 0 o menor el numero de caracteres a cortar, se dejara en 100 para poder continuar...")
            Me.txt_cortar_caracteres_descripcion_pdf.Text = "100"
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "cortar_caracteres_descripcion_pdf", Val(Me.txt_cortar_caracteres_descripcion_pdf.Text))
        End If

        If Me.chk_reducir_fuente_descripcion_pdf.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "reducir_fuente_descripcion_pdf", "SI")
        Else
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "reducir_fuente_descripcion_pdf", "NO")
        End If


        If Me.chk_incluir_unidades_en_descripcion.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "incluir_unidades_en_descripcion", "SI")
        Else
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "incluir_unidades_en_descripcion", "NO")
        End If

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "numero_decimales_en_precio", Me.cmb_numero_decimales_en_precio.Text)

        If Me.rb_formato_factura_sri.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "formato_factura", "SRI")
        End If
        If Me.rb_formato_factura_sri_tablas.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "formato_factura", "SRI_tablas")
        End If
        If Me.rb_formato_factura_alterno.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "formato_factura", "Alterno")
        End If

        If Me.cmb_facturacion_estatus.Text = "NO" Then
            MsgBox("Usted configuro el parametro Facturación Electrónica Activa: NO , con esta opcion cuando entre en modo ejecucion no se enviaran los documentos al SRI", vbCritical, "No activo...")
        Else
            MsgBox("Configuración guardada correctamente para " & Me.lbl_empresa_seleccionada.Text, vbInformation, "Parametros guardados...")
        End If

        cargar_configuracion_a_variables_globales()
        Try
            If File.Exists(G_Acrobat_reader_ubicacion.Trim()) = False Then
                MsgBox("No se pudo localizar la aplicación para ver pdfs en: " & G_Acrobat_reader_ubicacion)
            End If
        Catch err As Exception
            MsgBox("Error al ubicar " & G_Acrobat_reader_ubicacion & " Mensaje:" & err.Message)
        End Try
        If File.Exists(Me.lbl_directorio_firma_path.Text + "\certificado.p12") = False Then
            MsgBox("No se encuentra el archivo certificado.p12 en el directorio " + lbl_directorio_firma_path.Text, MsgBoxStyle.Information)
        End If

        If File.Exists(Me.lbl_directorio_firma_path.Text + "\clave.txt") = False Then
            MsgBox("No se encuentra el archivo clave.txt en el directorio " + lbl_directorio_firma_path.Text, MsgBoxStyle.Information)
        End If
        If E_nombre_comercial.Trim() = "" Then
            MsgBox("No esta configurado el nombre comercial en la base de datos...")
        Else
            SaveSetting("Facturacion-E", E_nombre_comercial.Replace(" ", "_"), "Texto_para_email", Me.txt_texto_email_personalizado.Text)
        End If
        Try
            If chk_ssl_envio_email.Checked Then
                SaveSetting("Facturacion-E", E_nombre_comercial.Replace(" ", "_"), "SSL_envio_email", "SI")
            Else
                SaveSetting("Facturacion-E", E_nombre_comercial.Replace(" ", "_"), "SSL_envio_email", "NO")
            End If
        Catch err As Exception
            MsgBox("Nombre comercial no disponible para guardad SSL, Error:" & err.Message)
        End Try
        'Guardamos el archivo de configuracion en la maquina para auditorias
        Dim mensaje1 As String
        mensaje1 = "Cadena_Conexion_SQL=Provider=MSDataShape;DSN=" & Me.cmb_nombre_odbc_empresa.Text & Me.txt_directorio.Text + ";uid=sa;pwd=" & vbCrLf
        mensaje1 = mensaje1 + "Cadena_Conexion_SQL_Raiz=Provider=MSDataShape;DSN=" & Me.cmb_nombre_odbc_empresa.Text & Me.txt_directorio.Text + ";uid=sa;pwd=" & vbCrLf
        mensaje1 = mensaje1 + "G_Nombre_odbc=" & Me.cmb_nombre_odbc_empresa.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Clave_odbc=" & Me.txt_clave_odbc.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Nombre_sistema_infaco=" & Me.txt_nombre_sistema_relacionado.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_empresa=" & Me.txt_directorio.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Estatus_facturacion=" & Me.cmb_facturacion_estatus.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Segundos_de_espera=" & Me.txt_segundos_de_espera.Text & vbCrLf
        If Me.opt_pruebas.Checked Then
            mensaje1 = mensaje1 + "G_Ambiente=Pruebas" & vbCrLf
            mensaje1 = mensaje1 + "Xml_ambiente_numero = 1" & vbCrLf
        Else
            mensaje1 = mensaje1 + "G_Ambiente=Produccion" & vbCrLf
            mensaje1 = mensaje1 + "Xml_ambiente_numero = 2" & vbCrLf
        End If

        mensaje1 = mensaje1 + "G_Obligado_contabilidad=" & Me.cmb_obligado_contabilidad.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Tipo_empresa=" & Me.cmb_tipo_empresa.Text & vbCrLf
        mensaje1 = mensaje1 + "G_texto_agente_retencion=" & Me.txt_texto_agente_retencion.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Carpeta_firma=" & Me.txt_directorio_firma.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Fecha_expiracion_firma=" & Me.txt_fecha_expiracion_firma.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Ftp_dominio=" & Me.txt_ftp_dominio.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Usuario_ftp_dominio=Kls_" & Me.txt_usuario_ftp_dominio.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Clave_ftp_dominio=g7#_" & Me.txt_clave_ftp_dominio.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Web_descarga=" & Me.txt_web_descarga.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Metodo_FTP=" & Me.cmb_metodo_ftp.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Email_empresa=" & Me.txt_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Puerto_email=" & Me.txt_puerto_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Host_email=" & Me.txt_host_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Clave_email=5D$_" & Me.txt_clave_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_emails_reenvio_invisibles=" & Me.txt_emails_reenvio_invisibles.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_firmadas=" & Me.txt_directorio_firmadas.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_autorizadas=" & Me.txt_directorio_autorizadas.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_pdfs=" & Me.txt_directorio_pdfs.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Acrobat_reader_ubicacion=" & Me.txt_acrobat_reader_ubicacion.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Logo_texto_ubicacion=" & Me.lbl_logo_en_texto.Text & vbCrLf

        mensaje1 = mensaje1 + "G_imprimir_descripcion_pdf=" & Me.chk_incluir_descripcion_pdf.Checked & vbCrLf
        mensaje1 = mensaje1 + "G_texto_debo_pagare=" & Me.txt_texto_debo_pagare.Text & vbCrLf
        mensaje1 = mensaje1 + "G_texto_email_retenciones=" & Me.txt_texto_email_envio_retenciones.Text & vbCrLf

        mensaje1 = mensaje1 + "G_margen_izq_ticketera=" & Me.txt_margen_izq_ticketera.Text & vbCrLf
        mensaje1 = mensaje1 + "G_fuente_ticketera=" & Me.cmb_fuente_ticketera.Text & vbCrLf
        mensaje1 = mensaje1 + "G_tamaño_fuente_ticketera=" & Me.cmb_tamaño_fuente_ticketera.Text & vbCrLf
        mensaje1 = mensaje1 + "G_imprimir_solo_texto_tck=" & Me.Chk_imprimir_solo_texto_tck.Checked & vbCrLf

        mensaje1 = mensaje1 + "G_lineas_despues_impresion=" & Me.txt_lineas_despues_impresion.Text & vbCrLf
        mensaje1 = mensaje1 + "G_caracteres_en_descripcion=" & Me.txt_caracteres_en_descripcion.Text & vbCrLf


        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\configuraciones")
        Dim escribir_configuracion = New StreamWriter("C:\ZalvoTix-E\configuraciones\" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Me.lbl_empresa_seleccionada.Text.Replace(" ", "_") + "D" + Me.txt_directorio.Text + ".conf")
        escribir_configuracion.WriteLine(mensaje1)
        escribir_configuracion.Flush()
        escribir_configuracion.Close()

        'Actualizar datos de empresa en la Base Datos
        Dim mensaje2 As String = ""
        mensaje2 = "E_ruc_empresa=" & E_ruc_empresa & "&E_nombre_empresa=" & E_nombre_empresa & "&E_nombre_comercial=" & E_nombre_comercial & " (V" & Me.lbl_version_actual.Text & " " & Me.lbl_realease.Text & ")&E_direccion_empresa=" & E_direccion_empresa & "&E_ciudad_empresa=" & E_ciudad_empresa & "&E_telefono_empresa=" & E_telefono_empresa & "&E_email_empresa=" & E_email_empresa

        Me.web_guarda_empresa.Navigate("http://www.vendor.example/clientes/reg.php?" & mensaje2)

    End Sub

    ''' <summary>
    ''' Reads the expiry date of certificado.p12 in lbl_directorio_firma_path with the password in
    ''' clave.txt there. Missing files or a wrong password leave the fields as they are.
    ''' </summary>
    Sub revisar_fecha_expiracion_firma()
        Try
            Dim clave_firma As String = File.ReadAllText(lbl_directorio_firma_path.Text & "\clave.txt").TrimEnd(ControlChars.Cr, ControlChars.Lf)
            Dim certificado As New X509Certificate2(lbl_directorio_firma_path.Text & "\certificado.p12", clave_firma)
            txt_fecha_expiracion_firma.Text = Format(certificado.NotAfter, "dd/MM/yyyy")
            If certificado.NotAfter < DateAdd(DateInterval.Day, 30, Date.Now()) Then
                lbl_indica_expiracion_firma.Visible = True
                lbl_indica_expiracion_firma.Text = "La firma esta próxima a expirar (" & txt_fecha_expiracion_firma.Text & ")"
            Else
                lbl_indica_expiracion_firma.Visible = False
            End If
        Catch ex As Exception
            MsgBox("No se pudo leer la fecha de expiracion de la firma en " & lbl_directorio_firma_path.Text & " Mensaje: " & ex.Message)
        End Try
    End Sub
End Class
