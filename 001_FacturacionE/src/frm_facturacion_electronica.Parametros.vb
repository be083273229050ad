Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Printing
Imports System.Security.Cryptography

Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is saved if the agent text fails the check below, because that check exits first.
    ''' Any other value that is empty or too small gets a default and is saved. SaveSetting stores
    ''' each value in the VB program settings area of the current user's registry, in a section
    ''' named after the selected company. Each company therefore keeps its own set of values. After
    ''' saving, the handler warns about missing files, writes a dated .conf copy and registers the
    ''' company on the web.
    ''' </summary>
    Private Sub btn_guardar_parametros_Click(sender As Object, e As EventArgs) Handles btn_guardar_parametros.Click
        'Buscar si hay un agente de retención
        If Trim(Me.txt_texto_agente_retencion.Text) = "" Then
            ' An empty agent text needs no format check and is saved as empty, which clears any
            ' text saved before.
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "texto_agente_retencion", Me.txt_texto_agente_retencion.Text)
        Else
            ' Mid starting at Len-7 returns the last eight characters, because the length of 10
            ' runs past the end of the string. For "...NAC-DNCRASC20-00000001" those characters
            ' are "00000001", Val gives 1, and the text is accepted. A text ending in "-ABCDEFGH"
            ' or in "00000000" gives 0 and is rejected, as is any trimmed text shorter than eight
            ' characters.
            If Len(Trim(Me.txt_texto_agente_retencion.Text)) < 8 OrElse Val(Mid(Me.txt_texto_agente_retencion.Text, Len(Trim(Me.txt_texto_agente_retencion.Text)) - 7, 10)) = 0 Then
                MsgBox("El formato debe ser el siguiente para agente de retención, los últimos ocho digitos deben ser el número de autorización ejemplo: Agente de retención según resolución NAC-DNCRASC20-00000001")
                Exit Sub
            End If
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "texto_agente_retencion", Me.txt_texto_agente_retencion.Text)
        End If

        ' Only an empty box gets the default of 3. Other text is saved as typed.
        If Trim(Me.txt_registros_por_pasada.Text) = "" Then
            Me.txt_registros_por_pasada.Text = "3"
        End If


        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Registros_por_pasada", Me.txt_registros_por_pasada.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Nombre_odbc", Me.cmb_nombre_odbc_empresa.Text)
        ' The registry keeps this password exactly as typed. Only the .conf copy written further
        ' down passes it through clave_protegida.
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Clave_odbc", Me.txt_clave_odbc.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Nombre_sistema_infaco_relacionado", Me.txt_nombre_sistema_relacionado.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_empresa", Me.txt_directorio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Directorio_empresa", Me.txt_directorio.Text)
        ' Val("") and Val("15") both fall below 30, so the box is set to "30" before it is saved.
        ' Any value of 30 or more is kept as typed.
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
        ' The certificate is read before the next save, so the expiry date stored is the
        ' certificate's NotAfter date rather than whatever was typed. If reading fails, the box
        ' keeps its current text and that text is what gets saved.
        revisar_fecha_expiracion_firma()
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Fecha_expiracion_firma", Me.txt_fecha_expiracion_firma.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Ftp_dominio", Me.txt_ftp_dominio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Usuario_ftp_dominio", Me.txt_usuario_ftp_dominio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Clave_ftp_dominio", Me.txt_clave_ftp_dominio.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Web_descarga", Me.txt_web_descarga.Text)

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Metodo_FTP", Me.cmb_metodo_ftp.Text)

        ' The Verificar_WEB setting takes its value from the same box that btn_presentar_Click
        ' uses as the number of documents to list.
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
        ' A Boolean passed to SaveSetting is stored as "True" or "False", while the flags further
        ' down store "SI" or "NO". Whatever reads these values back has to expect each form.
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
        ' This flag, and the two flags that follow, store "SI" or "NO" rather than a Boolean.
        If Me.chk_mostrar_mensaje_cada_impresion.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "mostrar_mensaje_cada_impresion", "SI")
        Else
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "mostrar_mensaje_cada_impresion", "NO")
        End If

        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "Reemplazar_web_descarga_por", Me.txt_reemplazar_webdescarga_por.Text)
        SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "campo_codigo_alterno", Me.txt_campo_codigo_alterno.Text)


        ' Only the number Val extracts is saved, so "120abc" is stored as 120. A result of 0 or
        ' less, which includes empty or non-numeric text, is replaced by 100 after the message.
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

        ' Each checked option overwrites formato_factura in turn. If none is checked, the
        ' previously saved format stays in the registry.
        If Me.rb_formato_factura_sri.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "formato_factura", "SRI")
        End If
        If Me.rb_formato_factura_sri_tablas.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "formato_factura", "SRI_tablas")
        End If
        If Me.rb_formato_factura_alterno.Checked Then
            SaveSetting("Facturacion-E", Me.lbl_empresa_seleccionada.Text, "formato_factura", "Alterno")
        End If

        ' Both messages are shown after the values have already been saved, so a NO status does
        ' not cancel the save.
        If Me.cmb_facturacion_estatus.Text = "NO" Then
            MsgBox("Usted configuro el parametro Facturación Electrónica Activa: NO , con esta opcion cuando entre en modo ejecucion no se enviaran los documentos al SRI", vbCritical, "No activo...")
        Else
            MsgBox("Configuración guardada correctamente para " & Me.lbl_empresa_seleccionada.Text, vbInformation, "Parametros guardados...")
        End If

        ' The viewer check below reads G_Acrobat_reader_ubicacion as it stands after this call,
        ' not the text box.
        cargar_configuracion_a_variables_globales()
        Try
            ' File.Exists returns False for an empty or invalid path rather than throwing. The Try
            ' catches anything else, such as a path setting left unset.
            If File.Exists(G_Acrobat_reader_ubicacion.Trim()) = False Then
                MsgBox("No se pudo localizar la aplicación para ver pdfs en: " & G_Acrobat_reader_ubicacion)
            End If
        Catch err As Exception
            MsgBox("Error al ubicar " & G_Acrobat_reader_ubicacion & " Mensaje:" & err.Message)
        End Try
        ' The signature files are looked for in lbl_directorio_firma_path, the same folder that
        ' revisar_fecha_expiracion_firma and btn_configura_firma_clave_Click use. They are not
        ' looked for in the txt_directorio_firma value saved above.
        If File.Exists(Me.lbl_directorio_firma_path.Text + "\certificado.p12") = False Then
            MsgBox("No se encuentra el archivo certificado.p12 en el directorio " + lbl_directorio_firma_path.Text, MsgBoxStyle.Information)
        End If

        If File.Exists(Me.lbl_directorio_firma_path.Text + "\clave.txt") = False Then
            MsgBox("No se encuentra el archivo clave.txt en el directorio " + lbl_directorio_firma_path.Text, MsgBoxStyle.Information)
        End If
        ' The email text and the SSL flag are saved under a section named from E_nombre_comercial,
        ' with spaces turned into underscores, not under the selected company label. For example,
        ' "Mi Tienda" becomes section "Mi_Tienda".
        If E_nombre_comercial.Trim() = "" Then
            MsgBox("No esta configurado el nombre comercial en la base de datos...")
        Else
            SaveSetting("Facturacion-E", E_nombre_comercial.Replace(" ", "_"), "Texto_para_email", Me.txt_texto_email_personalizado.Text)
        End If
        ' Any failure while building the section name or saving the SSL flag is reported and does
        ' not stop the rest of the save.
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
        ' Every line is written as Name=value so that btn_cargar_configuracion_de_archivo_Click
        ' can split it at the first "=". The loader has no entry for the two connection-string
        ' lines, so they are written here but never restored. The DSN is the ODBC name with the
        ' company directory appended, for example "Conta" and "01" give "DSN=Conta01".
        mensaje1 = "Cadena_Conexion_SQL=Provider=MSDataShape;DSN=" & Me.cmb_nombre_odbc_empresa.Text & Me.txt_directorio.Text + ";uid=sa;pwd=" & vbCrLf
        mensaje1 = mensaje1 + "Cadena_Conexion_SQL_Raiz=Provider=MSDataShape;DSN=" & Me.cmb_nombre_odbc_empresa.Text & Me.txt_directorio.Text + ";uid=sa;pwd=" & vbCrLf
        mensaje1 = mensaje1 + "G_Nombre_odbc=" & Me.cmb_nombre_odbc_empresa.Text & vbCrLf
        ' Each password in the file is passed through clave_protegida. The loader reverses this
        ' with clave_legible, which only works under the same Windows user account.
        mensaje1 = mensaje1 + "G_Clave_odbc=" & clave_protegida(Me.txt_clave_odbc.Text) & vbCrLf
        mensaje1 = mensaje1 + "G_Nombre_sistema_infaco=" & Me.txt_nombre_sistema_relacionado.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_empresa=" & Me.txt_directorio.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Estatus_facturacion=" & Me.cmb_facturacion_estatus.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Segundos_de_espera=" & Me.txt_segundos_de_espera.Text & vbCrLf
        ' The Xml_ambiente_numero lines have spaces around "=", so the loader reads the key as
        ' "Xml_ambiente_numero " and ignores it. The environment is restored from G_Ambiente
        ' instead.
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
        ' This line and the two other prefixed lines add a fixed prefix before the value. The
        ' loader's prefijos table strips the same three prefixes before decrypting, so any change
        ' here must be made there as well.
        mensaje1 = mensaje1 + "G_Usuario_ftp_dominio=Kls_" & Me.txt_usuario_ftp_dominio.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Clave_ftp_dominio=g7#_" & clave_protegida(Me.txt_clave_ftp_dominio.Text) & vbCrLf
        mensaje1 = mensaje1 + "G_Web_descarga=" & Me.txt_web_descarga.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Metodo_FTP=" & Me.cmb_metodo_ftp.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Email_empresa=" & Me.txt_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Puerto_email=" & Me.txt_puerto_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Host_email=" & Me.txt_host_email.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Clave_email=5D$_" & clave_protegida(Me.txt_clave_email.Text) & vbCrLf
        mensaje1 = mensaje1 + "G_emails_reenvio_invisibles=" & Me.txt_emails_reenvio_invisibles.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_firmadas=" & Me.txt_directorio_firmadas.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_autorizadas=" & Me.txt_directorio_autorizadas.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Directorio_pdfs=" & Me.txt_directorio_pdfs.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Acrobat_reader_ubicacion=" & Me.txt_acrobat_reader_ubicacion.Text & vbCrLf
        mensaje1 = mensaje1 + "G_Logo_texto_ubicacion=" & Me.lbl_logo_en_texto.Text & vbCrLf

        ' A Boolean concatenated into the string becomes "True" or "False", which is the form the
        ' loader's CBool calls expect.
        mensaje1 = mensaje1 + "G_imprimir_descripcion_pdf=" & Me.chk_incluir_descripcion_pdf.Checked & vbCrLf
        mensaje1 = mensaje1 + "G_texto_debo_pagare=" & Me.txt_texto_debo_pagare.Text & vbCrLf
        mensaje1 = mensaje1 + "G_texto_email_retenciones=" & Me.txt_texto_email_envio_retenciones.Text & vbCrLf

        mensaje1 = mensaje1 + "G_margen_izq_ticketera=" & Me.txt_margen_izq_ticketera.Text & vbCrLf
        mensaje1 = mensaje1 + "G_fuente_ticketera=" & Me.cmb_fuente_ticketera.Text & vbCrLf
        mensaje1 = mensaje1 + "G_tamaño_fuente_ticketera=" & Me.cmb_tamaño_fuente_ticketera.Text & vbCrLf
        mensaje1 = mensaje1 + "G_imprimir_solo_texto_tck=" & Me.Chk_imprimir_solo_texto_tck.Checked & vbCrLf

        mensaje1 = mensaje1 + "G_lineas_despues_impresion=" & Me.txt_lineas_despues_impresion.Text & vbCrLf
        mensaje1 = mensaje1 + "G_caracteres_en_descripcion=" & Me.txt_caracteres_en_descripcion.Text & vbCrLf


        ' CreateDirectory also creates any missing parent folders and does nothing if the folder
        ' already exists.
        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\configuraciones")
        ' For company "Mi Empresa" and directory "01", the name is
        ' year-month-day-Mi_EmpresaD01.conf, with month and day written without leading zeros. A
        ' second save on the same day for the same company and directory overwrites the earlier
        ' file.
        Dim escribir_configuracion = New StreamWriter("C:\ZalvoTix-E\configuraciones\" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Me.lbl_empresa_seleccionada.Text.Replace(" ", "_") + "D" + Me.txt_directorio.Text + ".conf")
        ' WriteLine adds a line break after the final vbCrLf, which leaves a blank last line. The
        ' loader skips that line because it contains no "=".
        escribir_configuracion.WriteLine(mensaje1)
        escribir_configuracion.Flush()
        escribir_configuracion.Close()

        'Actualizar datos de empresa en la Base Datos
        Me.web_guarda_empresa.Navigate("http://www.vendor.example/clientes/reg.php?" & datos_empresa_para_web())

    End Sub

    ''' <summary>
    ''' Reads the expiry date of certificado.p12 in lbl_directorio_firma_path with the password in
    ''' clave.txt there. Missing files or a wrong password leave the fields as they are.
    ''' </summary>
    Sub revisar_fecha_expiracion_firma()
        Try
            ' Trailing CR and LF characters are removed, so a clave.txt saved with a newline at
            ' the end still opens the certificate.
            Dim clave_firma As String = File.ReadAllText(lbl_directorio_firma_path.Text & "\clave.txt").TrimEnd(ControlChars.Cr, ControlChars.Lf)
            Dim certificado As New X509Certificate2(lbl_directorio_firma_path.Text & "\certificado.p12", clave_firma)
            ' The expiry date is written as dd/MM/yyyy. btn_guardar_parametros_Click stores this
            ' text as Fecha_expiracion_firma.
            txt_fecha_expiracion_firma.Text = Format(certificado.NotAfter, "dd/MM/yyyy")
            ' A certificate that expires within 30 days shows the warning label, for example one
            ' ending 20 days from now. A certificate that has already expired also falls below the
            ' limit and shows the same label.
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

    ''' <summary>
    ''' These are declarations of functions in the ODBC driver manager DLL, used only by
    ''' btn_busca_odbcs_Click to list the data source names configured on this machine.
    ''' </summary>
    Private Declare Function SQLAllocHandle Lib "odbc32.dll" (ByVal HandleType As Short, ByVal InputHandle As IntPtr, ByRef OutputHandle As IntPtr) As Short
    Private Declare Function SQLSetEnvAttr Lib "odbc32.dll" (ByVal EnvironmentHandle As IntPtr, ByVal Attribute As Integer, ByVal Value As IntPtr, ByVal StringLength As Integer) As Short
    ''' <summary>
    ''' Ansi makes the StringBuilder buffers receive single-byte names. The buffer lengths of 256
    ''' passed in the call must match the capacity the StringBuilders are created with.
    ''' </summary>
    Private Declare Ansi Function SQLDataSources Lib "odbc32.dll" (ByVal EnvironmentHandle As IntPtr, ByVal Direction As Short, ByVal ServerName As System.Text.StringBuilder, ByVal BufferLength1 As Short, ByRef NameLength1Ptr As Short, ByVal Description As System.Text.StringBuilder, ByVal BufferLength2 As Short, ByRef NameLength2Ptr As Short) As Short
    Private Declare Function SQLFreeHandle Lib "odbc32.dll" (ByVal HandleType As Short, ByVal Handle As IntPtr) As Short

    Private Sub btn_busca_odbcs_Click(sender As Object, e As EventArgs) Handles btn_busca_odbcs.Click
        ' The ODBC data sources of the machine: SQL_HANDLE_ENV 1, ODBC 3, SQL_FETCH_FIRST 2 and then SQL_FETCH_NEXT 1 until it gives no more.
        Dim entorno As IntPtr
        SQLAllocHandle(1, IntPtr.Zero, entorno)
        ' Attribute 200 sets the ODBC version of the environment. The driver manager requires it
        ' to be set before SQLDataSources can be called on the handle.
        SQLSetEnvAttr(entorno, 200, New IntPtr(3), 0)
        Dim nombre As New System.Text.StringBuilder(256), descripcion As New System.Text.StringBuilder(256)
        Dim largo_nombre, largo_descripcion As Short
        ' The list is cleared first, so pressing the button again does not add the same names
        ' twice.
        cmb_nombre_odbc_empresa.Items.Clear()
        Dim direccion As Short = 2
        ' A return of 0 means a name was returned. Any other return code, including the code for
        ' no more data, ends the loop. The same two buffers are overwritten on each pass.
        Do While SQLDataSources(entorno, direccion, nombre, 256, largo_nombre, descripcion, 256, largo_descripcion) = 0
            cmb_nombre_odbc_empresa.Items.Add(nombre.ToString())
            ' After the first call has fetched the first source, each later call fetches the next
            ' one.
            direccion = 1
        Loop
        SQLFreeHandle(1, entorno)
        If cmb_nombre_odbc_empresa.Items.Count = 0 Then MsgBox("No se encontraron origenes de datos ODBC en esta maquina...", vbInformation)
    End Sub

    Private Sub btn_access_Click(sender As Object, e As EventArgs) Handles btn_access.Click
        Try
            Dim prueba As New ADODB.Connection
            ' The test uses the password typed in the box rather than the saved one, so the
            ' connection can be checked before pressing save.
            prueba.Open("Provider=MSDataShape;DSN=" & cmb_nombre_odbc_empresa.Text & txt_directorio.Text & ";uid=sa;pwd=" & txt_clave_odbc.Text)
            prueba.Close()
            MsgBox("Acceso correcto a la base de datos " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text, vbInformation)
        Catch ex As Exception
            MsgBox("No se pudo acceder a la base de datos " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text & " Mensaje: " & ex.Message, vbCritical)
        End Try
    End Sub

    Private Sub btn_configura_firma_clave_Click(sender As Object, e As EventArgs) Handles btn_configura_firma_clave.Click
        dlg_archivo.Filter = "Firma electronica (*.p12)|*.p12"
        ' FileName is reset first, so cancelling the dialog leaves it empty and the handler stops.
        dlg_archivo.FileName = ""
        dlg_archivo.ShowDialog()
        If dlg_archivo.FileName = "" Then Exit Sub
        Dim clave_firma As String = InputBox("Ingrese la clave de la firma " & dlg_archivo.FileName, "Clave de la firma...")
        ' An empty password, or cancelling the InputBox, which also returns "", stops the handler
        ' before any file is copied.
        If clave_firma = "" Then Exit Sub
        My.Computer.FileSystem.CreateDirectory(lbl_directorio_firma_path.Text)
        ' The chosen file is always copied under the fixed name certificado.p12, overwriting any
        ' earlier certificate. clave.txt is overwritten next, so the two files always belong to
        ' the same signature.
        File.Copy(dlg_archivo.FileName, lbl_directorio_firma_path.Text & "\certificado.p12", True)
        File.WriteAllText(lbl_directorio_firma_path.Text & "\clave.txt", clave_firma)
        ' The new certificate is read back at once, so a wrong password is reported right away and
        ' the expiry fields show the new date.
        revisar_fecha_expiracion_firma()
    End Sub

    Private Sub btn_revisar_fecha_firma_Click(sender As Object, e As EventArgs) Handles btn_revisar_fecha_firma.Click
        revisar_fecha_expiracion_firma()
    End Sub

    Private Sub btn_cargar_configuracion_de_archivo_Click(sender As Object, e As EventArgs) Handles btn_cargar_configuracion_de_archivo.Click
        dlg_configuraciones.Filter = "Configuracion (*.conf)|*.conf"
        dlg_configuraciones.InitialDirectory = "C:\ZalvoTix-E\configuraciones"
        dlg_configuraciones.FileName = ""
        dlg_configuraciones.ShowDialog()
        ' Values are only placed in the form's controls. Nothing reaches the registry until the
        ' save button is pressed.
        If dlg_configuraciones.FileName = "" Then Exit Sub
        ' Each Name=value line goes back to the field it was written from by btn_guardar_parametros_Click.
        Dim campos As New Dictionary(Of String, Control) From {
            {"G_Nombre_odbc", cmb_nombre_odbc_empresa}, {"G_Clave_odbc", txt_clave_odbc}, {"G_Nombre_sistema_infaco", txt_nombre_sistema_relacionado},
            {"G_Directorio_empresa", txt_directorio}, {"G_Estatus_facturacion", cmb_facturacion_estatus}, {"G_Segundos_de_espera", txt_segundos_de_espera},
            {"G_Obligado_contabilidad", cmb_obligado_contabilidad}, {"G_Tipo_empresa", cmb_tipo_empresa}, {"G_texto_agente_retencion", txt_texto_agente_retencion},
            {"G_Carpeta_firma", txt_directorio_firma}, {"G_Fecha_expiracion_firma", txt_fecha_expiracion_firma}, {"G_Ftp_dominio", txt_ftp_dominio},
            {"G_Usuario_ftp_dominio", txt_usuario_ftp_dominio}, {"G_Clave_ftp_dominio", txt_clave_ftp_dominio}, {"G_Web_descarga", txt_web_descarga},
            {"G_Metodo_FTP", cmb_metodo_ftp}, {"G_Email_empresa", txt_email}, {"G_Puerto_email", txt_puerto_email}, {"G_Host_email", txt_host_email},
            {"G_Clave_email", txt_clave_email}, {"G_emails_reenvio_invisibles", txt_emails_reenvio_invisibles}, {"G_Directorio_firmadas", txt_directorio_firmadas},
            {"G_Directorio_autorizadas", txt_directorio_autorizadas}, {"G_Directorio_pdfs", txt_directorio_pdfs}, {"G_Acrobat_reader_ubicacion", txt_acrobat_reader_ubicacion},
            {"G_Logo_texto_ubicacion", lbl_logo_en_texto}, {"G_texto_debo_pagare", txt_texto_debo_pagare}, {"G_texto_email_retenciones", txt_texto_email_envio_retenciones},
            {"G_margen_izq_ticketera", txt_margen_izq_ticketera}, {"G_fuente_ticketera", cmb_fuente_ticketera}, {"G_tamaño_fuente_ticketera", cmb_tamaño_fuente_ticketera},
            {"G_lineas_despues_impresion", txt_lineas_despues_impresion}, {"G_caracteres_en_descripcion", txt_caracteres_en_descripcion}}
        ' These are the fixed prefixes that btn_guardar_parametros_Click adds in front of these
        ' three values.
        Dim prefijos As New Dictionary(Of String, String) From {{"G_Usuario_ftp_dominio", "Kls_"}, {"G_Clave_ftp_dominio", "g7#_"}, {"G_Clave_email", "5D$_"}}
        For Each linea As String In File.ReadAllLines(dlg_configuraciones.FileName)
            Dim igual As Integer = linea.IndexOf("=")
            ' A result of -1 means the line has no "=", and 0 means the line starts with "=". Both
            ' are skipped, which also covers blank lines.
            If igual < 1 Then Continue For
            Dim nombre As String = linea.Substring(0, igual)
            Dim valor As String = linea.Substring(igual + 1)
            ' The prefix is removed before decrypting, because the encrypted Base64 text begins
            ' only after it. A value without the prefix is used as it is.
            If prefijos.ContainsKey(nombre) AndAlso valor.StartsWith(prefijos(nombre)) Then valor = valor.Substring(prefijos(nombre).Length)
            ' If decrypting fails, clave_legible returns the text unchanged, so a file written by
            ' another Windows user puts its Base64 text into the password box.
            If {"G_Clave_odbc", "G_Clave_ftp_dominio", "G_Clave_email"}.Contains(nombre) Then valor = clave_legible(valor)
            ' Names not in the table, such as G_Ambiente or the connection strings, are skipped
            ' here. The lines below handle the names that map to option buttons and check boxes.
            If campos.ContainsKey(nombre) Then campos(nombre).Text = valor
            ' Both assignments after the colon belong to the single-line If. Any value other than
            ' "Pruebas" selects production.
            If nombre = "G_Ambiente" Then opt_pruebas.Checked = (valor = "Pruebas") : opt_produccion.Checked = (valor <> "Pruebas")
            ' The value is expected to be "True" or "False", the text the save writes for a
            ' Boolean.
            If nombre = "G_imprimir_descripcion_pdf" Then chk_incluir_descripcion_pdf.Checked = CBool(valor)
            If nombre = "G_imprimir_solo_texto_tck" Then Chk_imprimir_solo_texto_tck.Checked = CBool(valor)
        Next
        MsgBox("Se cargo la configuracion de " & dlg_configuraciones.FileName & ", revise los datos y presione el boton guardar...", vbInformation)
    End Sub

    ''' <summary>A password as the configuration file keeps it: encrypted for this Windows user (DPAPI), in Base64.</summary>
    Private Function clave_protegida(clave As String) As String
        ' ProtectedData with CurrentUser scope ties the encrypted bytes to the current Windows
        ' user account. Base64 makes them fit on a single Name=value line.
        Return Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(clave), Nothing, DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>The password of a configuration file; a file written in clear text before gives its text as it is.</summary>
    Private Function clave_legible(valor As String) As String
        Try
            ' Two cases reach the Catch: text that is not Base64, and bytes protected under
            ' another user. In both, the value comes back unchanged.
            Return System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(valor), Nothing, DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return valor
        End Try
    End Function

    Private Sub btn_cargar_ejemplo_Click(sender As Object, e As EventArgs) Handles btn_cargar_ejemplo.Click
        ' This sample text ends in eight digits, so it passes the check in
        ' btn_guardar_parametros_Click.
        txt_texto_agente_retencion.Text = "Agente de retención según resolución NAC-DNCRASC20-00000001"
    End Sub

    Private Sub btn_borrar_ejemplo_Click(sender As Object, e As EventArgs) Handles btn_borrar_ejemplo.Click
        ' An empty agent text is accepted by the save and clears the saved value.
        txt_texto_agente_retencion.Text = ""
    End Sub

    Private Sub btn_iniciar_con_windows_Click(sender As Object, e As EventArgs) Handles btn_iniciar_con_windows.Click
        ' The last argument True makes Shell wait until the program ends, so the message below
        ' appears only after it has finished. The company name is passed with spaces turned into
        ' underscores.
        Call Shell("C:\ZalvoTix-E\actualiza_registro.exe " & lbl_empresa_seleccionada.Text.Replace(" ", "_"), AppWinStyle.NormalFocus, True)
        MsgBox("Facturacion-E iniciara con Windows en modo ejecucion para " & lbl_empresa_seleccionada.Text, vbInformation)
    End Sub

    Private Sub btn_copiar_cadena_Click(sender As Object, e As EventArgs) Handles btn_copiar_cadena.Click
        ' SelectedIndex is -1 when no company is selected in the list.
        If lst_empresas.SelectedIndex = -1 Then
            MsgBox("Primero seleccione una Empresa...")
            Exit Sub
        End If
        ' The clipboard receives the quoted program path followed by the selected company name as
        ' it appears in the list.
        Clipboard.SetText("""C:\ZalvoTix-E\FE\Facturacion-E.exe"" " & lst_empresas.SelectedItem)
    End Sub

    ''' <summary>Uploads a file to ftp://Ftp_dominio/carpeta/ with the FTP user of the configuration.</summary>
    Private Sub subir_ftp(archivo As String, carpeta As String)
        ' The remote name is the last segment of the local path, so a local clientes.bak uploaded
        ' with carpeta "respaldos" lands as respaldos/clientes.bak on the configured domain. False
        ' hides the progress dialog, and 5000 is the connection timeout in milliseconds. A failure
        ' throws to the caller.
        My.Computer.Network.UploadFile(archivo, "ftp://" & txt_ftp_dominio.Text.Trim & "/" & carpeta & "/" & Path.GetFileName(archivo.Replace("\", "/")), txt_usuario_ftp_dominio.Text.Trim, txt_clave_ftp_dominio.Text.Trim, False, 5000)
    End Sub

    Private Sub btn_respaldar_nube_Click(sender As Object, e As EventArgs) Handles btn_respaldar_nube.Click
        Try
            respaldar_nube()
            MsgBox("Respaldos subidos a ftp://" & txt_ftp_dominio.Text & "/respaldos/", vbInformation)
        Catch ex As Exception
            MsgBox("No se pudo respaldar en la nube: " & ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>Writes the customers and suppliers backups and uploads the backups and configurations.</summary>
    Sub respaldar_nube()
        ' The two table backups are made before the folders are listed, so the new files are among
        ' those uploaded.
        respaldar_tabla("clientes")
        respaldar_tabla("proveedores")
        ' Any exception, including a missing folder or a failed upload, stops the remaining
        ' uploads and reaches the message in btn_respaldar_nube_Click.
        For Each carpeta As String In {"C:\ZalvoTix-E\respaldos", "C:\ZalvoTix-E\configuraciones"}
            For Each archivo As String In Directory.GetFiles(carpeta)
                subir_ftp(archivo, "respaldos")
            Next
        Next
    End Sub

    Private Sub btn_probar_salida_ftp_Click(sender As Object, e As EventArgs) Handles btn_probar_salida_ftp.Click
        Try
            ' If the log folder is missing, WriteAllText throws and the Catch reports it as an FTP
            ' error. The test file goes to the same misfacturas folder that revisar_en_web reads
            ' PDFs from.
            File.WriteAllText("C:\ZalvoTix-E\log\prueba-ftp.txt", "Prueba de salida FTP de " & lbl_empresa_seleccionada.Text & " " & Now)
            subir_ftp("C:\ZalvoTix-E\log\prueba-ftp.txt", "misfacturas")
            MsgBox("Salida FTP correcta a ftp://" & txt_ftp_dominio.Text & "/misfacturas/", vbInformation)
        Catch ex As Exception
            MsgBox("Error en la salida FTP: " & ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>The company's data as the query of reg.php on the vendor site, each value encoded for the address.</summary>
    Private Function datos_empresa_para_web() As String
        ' Uri.EscapeDataString encodes spaces, "&" and "=" in the company data, so no value can
        ' break the query into extra parameters. The commercial name carries the version and
        ' release labels in parentheses.
        Return "E_ruc_empresa=" & Uri.EscapeDataString(E_ruc_empresa) & "&E_nombre_empresa=" & Uri.EscapeDataString(E_nombre_empresa) & "&E_nombre_comercial=" & Uri.EscapeDataString(E_nombre_comercial & " (V" & Me.lbl_version_actual.Text & " " & Me.lbl_realease.Text & ")") & "&E_direccion_empresa=" & Uri.EscapeDataString(E_direccion_empresa) & "&E_ciudad_empresa=" & Uri.EscapeDataString(E_ciudad_empresa) & "&E_telefono_empresa=" & Uri.EscapeDataString(E_telefono_empresa) & "&E_email_empresa=" & Uri.EscapeDataString(E_email_empresa)
    End Function

    Private Sub btn_activar_web_general_Click(sender As Object, e As EventArgs) Handles btn_activar_web_general.Click
        ' The download address is filled in before registering. It is saved only when the save
        ' button is pressed.
        txt_web_descarga.Text = "www.vendor.example/clientes"
        Me.web_guarda_empresa.Navigate("http://www.vendor.example/clientes/reg.php?" & datos_empresa_para_web())
    End Sub

    Private Sub btn_presentar_Click(sender As Object, e As EventArgs) Handles btn_presentar.Click
        Dim cnxn As New ADODB.Connection
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Cadena_Conexion_SQL is a global set outside this form, so the configuration has to be
        ' loaded before this button is used.
        cnxn.Open(Cadena_Conexion_SQL)
        Dim rs As New ADODB.Recordset
        ' Math.Max makes the count at least 1, so an empty or non-numeric box lists one document,
        ' and "25" lists 25. Documents are listed newest first.
        rs.Open("select top " & Math.Max(1, Val(txt_registros_a_presentar.Text)) & " Tipo_documento, Numero_documento, Clave_acceso from documentos_electronicos where Xml_autorizado='SI' order by Fecha_registro desc", cnxn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        DGV_listado_para_revisar.Rows.Clear()
        DGV_listado_para_revisar.ColumnCount = 4
        ' With the new-row placeholder switched off, Rows.Count equals the number of documents.
        ' Both the total label and the end test in WebBrowserRevision_DocumentCompleted depend on
        ' this.
        DGV_listado_para_revisar.AllowUserToAddRows = False
        DGV_listado_para_revisar.Columns(0).Name = "Tipo de documento"
        DGV_listado_para_revisar.Columns(1).Name = "Numero de documento"
        DGV_listado_para_revisar.Columns(2).Name = "Clave de acceso"
        DGV_listado_para_revisar.Columns(3).Name = "En la web"
        Do While Not rs.EOF
            ' The access key is trimmed, because revisar_en_web builds the PDF file name from it
            ' and padding spaces would end up in the address.
            DGV_listado_para_revisar.Rows.Add(rs.Fields("Tipo_documento").Value, rs.Fields("Numero_documento").Value, Trim(rs.Fields("Clave_acceso").Value), "")
            rs.MoveNext()
        Loop
        lbl_conteo_total.Text = DGV_listado_para_revisar.Rows.Count
        lbl_conteo_actual.Text = "0"
        rs.Close()
        cnxn.Close()
    End Sub

    ''' <summary>Row of DGV_listado_para_revisar whose PDF WebBrowserRevision is loading.</summary>
    Private fila_revision As Integer

    Private Sub revisar_en_web(fila As Integer)
        fila_revision = fila
        ' The PDF is looked for in the misfacturas folder of the download site, named after the
        ' access key in column 2.
        WebBrowserRevision.Navigate("http://" & txt_web_descarga.Text.Trim & "/misfacturas/" & DGV_listado_para_revisar.Rows(fila).Cells(2).Value & ".pdf")
    End Sub

    Private Sub btn_revisar_todos_Click(sender As Object, e As EventArgs) Handles btn_revisar_todos.Click
        If DGV_listado_para_revisar.Rows.Count = 0 Then
            MsgBox("Primero presione Presentar para listar los documentos autorizados...", vbInformation)
            Exit Sub
        End If
        ' Only the first row is started here. Each later row is started from the DocumentCompleted
        ' handler once the previous page has loaded.
        revisar_en_web(0)
    End Sub

    Private Sub WebBrowserRevision_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowserRevision.DocumentCompleted
        ' A missing file comes back as the server's "not found" page instead of the PDF.
        Dim texto As String = If(WebBrowserRevision.DocumentText, "")
        ' A row counts as found unless the page text contains "404" or "Not Found" anywhere, in
        ' any letter case.
        Dim encontrado As Boolean = texto.IndexOf("404", StringComparison.Ordinal) < 0 AndAlso texto.IndexOf("Not Found", StringComparison.OrdinalIgnoreCase) < 0
        DGV_listado_para_revisar.Rows(fila_revision).Cells(3).Value = If(encontrado, "Encontrado", "No encontrado")
        lbl_conteo_actual.Text = fila_revision + 1
        ' The rows form a chain: with 3 rows, finishing row 0 sets the count to 1 and loads row 1,
        ' and finishing row 2 sets it to 3 and stops.
        If fila_revision + 1 < DGV_listado_para_revisar.Rows.Count Then revisar_en_web(fila_revision + 1)
    End Sub

    Private Sub btn_prueba_envio_Click(sender As Object, e As EventArgs) Handles btn_prueba_envio.Click
        Try
            ' The test uses the unsaved box values, so the email settings can be tried before
            ' pressing save. The message is sent from the company address to itself.
            Dim cliente As New System.Net.Mail.SmtpClient(txt_host_email.Text.Trim, Val(txt_puerto_email.Text))
            cliente.Credentials = New Net.NetworkCredential(txt_email.Text.Trim, txt_clave_email.Text)
            ' With EnableSsl, SmtpClient upgrades the connection with STARTTLS, which is the
            ' method the preset port 587 buttons expect.
            cliente.EnableSsl = chk_ssl_envio_email.Checked
            cliente.Send(txt_email.Text.Trim, txt_email.Text.Trim, "Prueba de envio de Facturacion-E", "Prueba de envio de email de " & lbl_empresa_seleccionada.Text & " " & Now)
            MsgBox("Email de prueba enviado a " & txt_email.Text, vbInformation)
        Catch ex As Exception
            MsgBox("Error en el envio de email: " & ex.Message, vbCritical)
        End Try
    End Sub

    Private Sub btn_ejemplo_conf_office365_Click(sender As Object, e As EventArgs) Handles btn_ejemplo_conf_office365.Click
        ' Only host, port and SSL are preset. The address and password are left for the user to
        ' enter.
        txt_host_email.Text = "smtp.office365.com"
        txt_puerto_email.Text = "587"
        chk_ssl_envio_email.Checked = True
    End Sub

    Private Sub btn_ejemplo_conf_marcaria_Click(sender As Object, e As EventArgs) Handles btn_ejemplo_conf_marcaria.Click
        ' This preset fills the same three fields with another provider's host.
        txt_host_email.Text = "mail.marcaria.com"
        txt_puerto_email.Text = "587"
        chk_ssl_envio_email.Checked = True
    End Sub

    Private Sub btn_busar_chrome_Click(sender As Object, e As EventArgs) Handles btn_busar_chrome.Click
        ' Three usual install locations are tried in order: the machine-wide 64-bit folder, the
        ' 32-bit folder, then the per-user folder under LOCALAPPDATA. The first match becomes the
        ' program used to open PDFs and is stored only when the save button is pressed.
        For Each chrome As String In {"C:\Program Files\Google\Chrome\Application\chrome.exe", "C:\Program Files (x86)\Google\Chrome\Application\chrome.exe", Environ("LOCALAPPDATA") & "\Google\Chrome\Application\chrome.exe"}
            If File.Exists(chrome) Then
                txt_acrobat_reader_ubicacion.Text = chrome
                Exit Sub
            End If
        Next
        MsgBox("No se encontro Google Chrome en esta maquina...", vbInformation)
    End Sub

    Private Sub tab_configura_pdf_Click(sender As Object, e As EventArgs) Handles tab_configura_pdf.Click

    End Sub
End Class
