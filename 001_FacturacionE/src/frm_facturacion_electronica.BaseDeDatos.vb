' Copies the form's configuration controls into shared global variables, then reads the company
' record and its VAT field from the database, adding required columns and a table along the way.
' Every database routine here opens its own ADODB connection from Cadena_Conexion_SQL, so
' cargar_configuracion_a_variables_globales must run before any of them. When the form closes, the
' exit-warning setting is saved and unauthorized electronic documents are reset. The reset first
' marks authorized documents as emailed and uploaded, so only unauthorized ones go through the
' pipeline again. The remaining handlers are maintenance tools: control-character scans,
' tab-separated table backups, table export and comparison against another database, a version
' check, and a weekly cloud backup.
Imports System.IO
Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every global from the controls, then loads the company unless the connection string
    ''' shows that nothing is configured yet. A configuration error reaches the user only as a
    ''' message box, and the globals stay set even when the load fails.
    ''' </summary>
    Public Sub cargar_configuracion_a_variables_globales()
        ' The DSN name and directory text are joined with nothing between them, so DSN "EMP" with
        ' directory "01" gives DSN=EMP01, while the root string below keeps DSN=EMP.
        Cadena_Conexion_SQL = "Provider=MSDataShape;DSN=" & cmb_nombre_odbc_empresa.Text & "" & txt_directorio.Text & ";uid=sa;pwd=" & txt_clave_odbc.Text
        Cadena_Conexion_SQL_Raiz = "Provider=MSDataShape;DSN=" & cmb_nombre_odbc_empresa.Text & ";uid=sa;pwd=" & txt_clave_odbc.Text
        G_Nombre_odbc = cmb_nombre_odbc_empresa.Text
        G_Clave_odbc = txt_clave_odbc.Text
        G_Nombre_sistema_infaco = txt_nombre_sistema_relacionado.Text

        G_Directorio_empresa = txt_directorio.Text
        ' The signature folder is the fixed folder plus system name, the letter D and the
        ' directory, so system "INF" and directory "01" end in INFD01.
        lbl_directorio_firma_path.Text = "C:\ZalvoTix-E\firma\" & G_Nombre_sistema_infaco & "D" & G_Directorio_empresa
        G_Estatus_facturacion = cmb_facturacion_estatus.Text
        G_Segundos_de_espera = txt_segundos_de_espera.Text
        ' The test option stores ambiente number 1 and anything else stores 2, kept beside the
        ' text name in Xml_ambiente_numero.
        If opt_pruebas.Checked = True Then
            G_Ambiente = "Pruebas"
            Xml_ambiente_numero = 1
        Else
            G_Ambiente = "Produccion"
            Xml_ambiente_numero = 2
        End If
        G_Obligado_contabilidad = cmb_obligado_contabilidad.Text
        G_numero_artesanal = txt_calificacion_artesanal.Text
        G_Tipo_empresa = cmb_tipo_empresa.Text
        G_texto_agente_retencion = txt_texto_agente_retencion.Text
        G_Carpeta_firma = txt_directorio_firma.Text
        G_Fecha_expiracion_firma = txt_fecha_expiracion_firma.Text
        G_Ftp_dominio = txt_ftp_dominio.Text
        G_Usuario_ftp_dominio = txt_usuario_ftp_dominio.Text
        G_Clave_ftp_dominio = txt_clave_ftp_dominio.Text    'Clave de acceso para ftp
        G_Web_descarga = txt_web_descarga.Text
        G_Metodo_FTP = cmb_metodo_ftp.Text
        G_Email_empresa = txt_email.Text
        G_Puerto_email = txt_puerto_email.Text
        G_Host_email = txt_host_email.Text
        G_Clave_email = txt_clave_email.Text
        G_Directorio_firmadas = txt_directorio_firmadas.Text
        G_Directorio_autorizadas = txt_directorio_autorizadas.Text
        G_Directorio_pdfs = txt_directorio_pdfs.Text
        G_Acrobat_reader_ubicacion = txt_acrobat_reader_ubicacion.Text
        G_Logo_texto_ubicacion = lbl_logo_en_texto.Text
        G_imprimir_descripcion_pdf = chk_incluir_descripcion_pdf.Checked
        G_emails_reenvio_invisibles = txt_emails_reenvio_invisibles.Text

        G_texto_debo_pagare = txt_texto_debo_pagare.Text
        G_texto_email_retenciones = txt_texto_email_envio_retenciones.Text
        G_texto_informe_crediticio = txt_texto_informe_crediticio.Text
        G_incluir_descargo_informe_crediticio = chk_incluir_descargo_informe_crediticio.Checked
        G_campo_codigo_alterno = txt_campo_codigo_alterno.Text
        ' Val reads only the leading number, so "12abc" gives 12 and text with no number gives 0.
        G_cortar_caracteres_descripcion_pdf = Val(txt_cortar_caracteres_descripcion_pdf.Text)
        If chk_reducir_fuente_descripcion_pdf.Checked = True Then
            G_reducir_fuente_descripcion_pdf = True
        Else
            G_reducir_fuente_descripcion_pdf = False
        End If


        If chk_incluir_unidades_en_descripcion.Checked = True Then
            G_incluir_unidades_en_descripcion = "SI"
        Else
            G_incluir_unidades_en_descripcion = "NO"
        End If
        G_numero_decimales_en_precio = cmb_numero_decimales_en_precio.Text
        ' The three options are checked in turn. If none is checked, G_formato_factura keeps
        ' whatever value it already had.
        If rb_formato_factura_sri.Checked = True Then
            G_formato_factura = "SRI"
        End If
        If rb_formato_factura_sri_tablas.Checked = True Then
            G_formato_factura = "SRI_tablas"
        End If
        If rb_formato_factura_alterno.Checked = True Then
            G_formato_factura = "Alterno"
        End If

        G_margen_izq_ticketera = txt_margen_izq_ticketera.Text
        G_fuente_ticketera = cmb_fuente_ticketera.Text
        G_tamaño_fuente_ticketera = cmb_tamaño_fuente_ticketera.Text
        G_imprimir_solo_texto_tck = Chk_imprimir_solo_texto_tck.Checked
        G_lineas_despues_impresion = txt_lineas_despues_impresion.Text
        G_caracteres_en_descripcion = txt_caracteres_en_descripcion.Text

        G_Impresora_ticketera = cmb_listado_impresoras.Text
        G_Copias_ticketera = txt_copias_ticketera.Text

        If chk_mostrar_mensaje_cada_impresion.Checked = True Then
            G_mostrar_mensaje_cada_impresion = "SI"
        Else
            G_mostrar_mensaje_cada_impresion = "NO"
        End If
        G_reemplazar_webdescarga_por = txt_reemplazar_webdescarga_por.Text

        ' The string has exactly this form only when the DSN name, directory and password are all
        ' empty; that case is treated as a new company, and no database access happens.
        If Cadena_Conexion_SQL = "Provider=MSDataShape;DSN=;uid=sa;pwd=" Then
            MsgBox("Nota: Al ser la primera vez que ingresa a la configura de la nueva empresa, asegurese de llenar toda la información requerida antes de guardarla... " & " Linea de llamada" & cmb_nombre_odbc_empresa.Text)
        Else

            lst_variables_globales.Items.Clear()
            Try
                Dim Conexion As New ADODB.Connection
                Dim cadena_empresa As String
                Conexion.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' With a directory, the root DSN is used and the row whose directorio matches is
                ' selected; doubling quotes turns O'X into O''X. Without a directory, the company
                ' DSN is used and the first row of empresas is taken.
                If G_Directorio_empresa <> "" Then
                    Conexion.Open(Cadena_Conexion_SQL_Raiz)
                    cadena_empresa = "select * from empresas where directorio='" & Replace(G_Directorio_empresa, "'", "''") & "'"
                Else
                    Conexion.Open(Cadena_Conexion_SQL)
                    cadena_empresa = "select * from empresas"
                End If
                ' crear_campos runs on every load, before any read, and opens its own connection,
                ' so the columns exist before the document tables are used.
                crear_campos()
                Dim Registro As New ADODB.Recordset
                Registro.Open(cadena_empresa, Conexion)
                ' The client-side cursor set above makes RecordCount a real count here. Only the
                ' first row returned is read.
                If Registro.RecordCount > 0 Then

                    ' These checks only warn. The assignments below still run for a null field,
                    ' which reads as empty text, and email is not checked at all.
                    If IsDBNull(Registro.Fields("ruc").Value) Then
                        MsgBox("Ruc nulo")
                    End If
                    If IsDBNull(Registro.Fields("nombre").Value) Then
                        MsgBox("Nombre nulo")
                    End If
                    If IsDBNull(Registro.Fields("nombrecomercial").Value) Then
                        MsgBox("Nombre comercial nulo")
                    End If
                    If IsDBNull(Registro.Fields("direccion").Value) Then
                        MsgBox("Direccion nulo")
                    End If
                    If IsDBNull(Registro.Fields("ciudad").Value) Then
                        MsgBox("Ciudad nulo")
                    End If
                    If IsDBNull(Registro.Fields("fax").Value) Then
                        MsgBox("Fax nulo")
                    End If
                    If IsDBNull(Registro.Fields("telefono").Value) Then
                        MsgBox("Telefono nulo")
                    End If

                    E_ruc_empresa = Registro.Fields("ruc").Value & ""
                    E_nombre_empresa = Registro.Fields("nombre").Value & ""
                    E_nombre_comercial = Registro.Fields("nombrecomercial").Value & ""
                    E_direccion_empresa = Registro.Fields("direccion").Value & ""
                    E_ciudad_empresa = Registro.Fields("ciudad").Value & ""
                    E_fax_empresa = Registro.Fields("fax").Value & ""
                    E_telefono_empresa = Registro.Fields("telefono").Value & ""
                    E_email_empresa = Registro.Fields("email").Value & ""
                    ' The values are trimmed so that padded fixed-width columns do not carry
                    ' trailing spaces into the caption, the list or FrmBloqueo.
                    E_ruc_empresa = Trim$(E_ruc_empresa)
                    E_nombre_empresa = Trim$(E_nombre_empresa)
                    E_nombre_comercial = Trim$(E_nombre_comercial)
                    E_direccion_empresa = Trim$(E_direccion_empresa)
                    E_ciudad_empresa = Trim$(E_ciudad_empresa)
                    E_fax_empresa = Trim$(E_fax_empresa)
                    E_telefono_empresa = Trim$(E_telefono_empresa)
                    E_email_empresa = Trim$(E_email_empresa)
                Else
                    E_ruc_empresa = ""
                    E_nombre_empresa = ""
                    E_nombre_comercial = ""
                    E_direccion_empresa = ""
                    E_ciudad_empresa = ""
                    E_fax_empresa = ""
                    E_telefono_empresa = ""
                    ' The message shows the root string even when the query ran over the company
                    ' connection.
                    MsgBox("No se cargaron los datos de la tabla empresas con la cadena de conexion:" & Cadena_Conexion_SQL_Raiz)


                End If
                Registro.Close()
                Conexion.Close()
                Text = Text & " :: " & UCase$(E_nombre_empresa) & "(" & UCase$(E_nombre_comercial) & ")"
                lbl_empresa_nombre_comercial.Text = UCase$(E_nombre_empresa) & "(" & UCase$(E_nombre_comercial) & ")"
                'configuracion, campo fiva
                Conexion = New ADODB.Connection
                Conexion.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Conexion.Open(Cadena_Conexion_SQL)
                Registro.Open("select fiva from configuracion", Conexion)
                If Registro.RecordCount > 0 Then
                    E_iva_empresa = Registro.Fields("fiva").Value
                Else
                    MsgBox("No se pudo acceder al campo fiva de de la tabla configuracion con la cadena: " & Cadena_Conexion_SQL)
                End If
                Registro.Close()
                Conexion.Close()

                ' The diagnostic list was cleared before the Try, so it shows only the values of
                ' this load.
                lst_variables_globales.Items.Add("Cadena_Conexion_SQL: " & Cadena_Conexion_SQL)
                lst_variables_globales.Items.Add("Cadena_Conexion_SQL_Raiz: " & Cadena_Conexion_SQL_Raiz)
                lst_variables_globales.Items.Add("G_Directorio_empresa: " & G_Directorio_empresa)
                lst_variables_globales.Items.Add("SQL: " & cadena_empresa)
                lst_variables_globales.Items.Add("E_ruc_empresa: " & E_ruc_empresa)
                ' Setting the label and then calling Show and Hide makes FrmBloqueo load, so its
                ' Load event runs without the form staying on screen. This happens only when a RUC
                ' was read.
                If Trim$(E_ruc_empresa) <> "" Then
                    FrmBloqueo.lbl_empresa_ruc.Text = E_ruc_empresa
                    FrmBloqueo.Show()
                    FrmBloqueo.Hide()
                End If
                lst_variables_globales.Items.Add("E_nombre_empresa: " & E_nombre_empresa)
                lst_variables_globales.Items.Add("E_nombre_comercial: " & E_nombre_comercial)
                lst_variables_globales.Items.Add("E_direccion_empresa: " & E_direccion_empresa)
                lst_variables_globales.Items.Add("E_ciudad_empresa: " & E_ciudad_empresa)
                lst_variables_globales.Items.Add("E_fax_empresa: " & E_fax_empresa)
                lst_variables_globales.Items.Add("E_telefono_empresa: " & E_telefono_empresa)

            Catch ex As Exception
                ' Any failure while connecting, creating fields or reading lands here, so some
                ' globals may already hold the new values while the E_ company fields keep the old
                ' ones.
                MsgBox("Error en la carga de los datos de la empresa" & " Mensaje: " & ex.Message & vbCrLf & " Cadena:" & Cadena_Conexion_SQL_Raiz & vbCrLf)
                Dim continuar As Integer
                ' End stops the program at once, and FormClosing does not run.
                continuar = MsgBox("¿Desea terminar la ejecucion del programa para que la inicie manualmente cuando SQL server este activo o se haya solucionado el error de carga de datos de la empresa?...", MsgBoxStyle.YesNo Or MsgBoxStyle.Information)
                If continuar = MsgBoxResult.Yes Then
                    End
                End If
                ' Answering No returns to the caller with the company data not loaded.
                Exit Sub
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Each DDL statement has its own Try, so a column or table that already exists raises an error
    ''' that is ignored, and the next statement still runs. A failure to open the connection is not
    ''' caught here and reaches the caller.
    ''' </summary>
    Public Sub crear_campos()
        Dim Conexion_campos As New ADODB.Connection
        Conexion_campos.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Conexion_campos.Open(Cadena_Conexion_SQL)
        '------------------------------------ crear campos imrpescindible
        Try
            Conexion_campos.Execute("alter table Documentos_Electronicos add detalle_autorizacion nvarchar(400)")
        Catch ex As Exception

        End Try
        Try
            Conexion_campos.Execute("alter table EGRESODET add ordenitem int")
        Catch ex As Exception

        End Try

        Try
            Conexion_campos.Execute("create table sociostransporte(puntoemision nvarchar(20),contribuyente nvarchar(50),  ruc nvarchar(20), razonsocial nvarchar(200), placa nvarchar(10),telefono nvarchar(50)) ")
        Catch ex As Exception

        End Try
        Conexion_campos.Close()
    End Sub


    ''' <summary>
    ''' The checkbox is saved under a key per company and read back at once, so the Select sees the
    ''' value just saved. The stored text "True" or "False" is converted when it is compared with
    ''' the Boolean cases.
    ''' </summary>
    Private Sub frm_facturacion_electronica_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Advertir", Chk_salir_sin_advertir.Checked)
        Select Case GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Advertir", CStr(False))
            Case True
                ' A non-empty global_parametro_clave_acceso_a_generar_pdf lets the form close
                ' without asking and without resetting documents.
                If global_parametro_clave_acceso_a_generar_pdf <> "" Then
                    e.Cancel = False
                Else
                    Dim continuar As Integer
                    continuar = MsgBox("¿Esta seguro de finalizar el sistema...? , Si este sistema no esta activo no podra enviar los documentos electrónicos al SRI...", MsgBoxStyle.YesNo)
                    If continuar = MsgBoxResult.Yes Then
                        reiniciar_documentos_electronicos()
                        e.Cancel = False
                    ElseIf continuar = MsgBoxResult.No Then
                        e.Cancel = True
                        Me.WindowState = FormWindowState.Minimized
                    End If
                End If
            ' With the checkbox cleared, the documents are reset and the form closes without a
            ' prompt.
            Case False
                reiniciar_documentos_electronicos()
        End Select

    End Sub

    ''' <summary>
    ''' "s/d" on the label means no company is selected, and then there is nothing to reset.
    ''' </summary>
    Public Sub reiniciar_documentos_electronicos()
        If lbl_empresa_seleccionada.Text = "s/d" Then
            Exit Sub
        End If

        Try
            ' The order matters: authorized rows get their email and FTP flags set to SI first,
            ' and then the update below sets every stage flag to NO and blanks the SRI fields only
            ' on rows still unauthorized, so those rows restart the whole pipeline.
            colocar_en_si_enviados_email()
            colocar_en_si_subidos_ftp()
            Dim Conexion_reinicio_documento As New ADODB.Connection
            'abre reinidio facturas electronicas
            Conexion_reinicio_documento.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Conexion_reinicio_documento.Open(Cadena_Conexion_SQL)
            Conexion_reinicio_documento.Execute("update documentos_electronicos Set pdf_generado='NO',xml_generado='NO',xml_firmado='NO',xml_autorizado='NO',Documentos_enviados_email='NO', Documentos_subidos_ftp='NO',Ultima_accion='',Respuesta_SRI='',Fecha_autorizacion='' where xml_autorizado='NO'")
            'cierre reinidio facturas electronicas
            Conexion_reinicio_documento.Close()
        Catch ex As Exception
            MsgBox("Error al ingresar al sub reiniciar_documentos_electronicos: " & ex.Message)
        End Try
    End Sub
    Public Sub colocar_en_si_enviados_email()
        colocar_en_si_autorizados("Documentos_enviados_email")
    End Sub

    Public Sub colocar_en_si_subidos_ftp()
        colocar_en_si_autorizados("Documentos_subidos_ftp")
    End Sub

    ''' <summary>Sets campo to SI on every authorized row.</summary>
    Private Sub colocar_en_si_autorizados(campo As String)
        ' campo goes straight into the SQL text as a column name, and only the two wrapper methods
        ' above supply it.
        Dim Conexion_si As New ADODB.Connection
        Conexion_si.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Conexion_si.Open(Cadena_Conexion_SQL)
        Conexion_si.Execute("update documentos_electronicos set " & campo & "='SI' where Xml_autorizado='SI'")
        Conexion_si.Close()
    End Sub
    ''' <summary>
    ''' Shows one message for each helper program or jar that is missing from the fixed folder. It
    ''' only reports and does not stop the caller.
    ''' </summary>
    Public Sub verifica_existan_archivos()
        If File.Exists("C:\ZalvoTix-E\FE\Facturacion-E.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\FE\Facturacion-E.exe")
        End If
        If File.Exists("C:\ZalvoTix-E\actualiza_registro.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\actualiza_registro.exe")
        End If
        If File.Exists("C:\ZalvoTix-E\email_ftp.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\email_ftp.exe")
        End If
        If File.Exists("C:\ZalvoTix-E\envia_comprobante.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\envia_comprobante.exe")
        End If
        If File.Exists("C:\ZalvoTix-E\envia_comprobante_manualmente.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\envia_comprobante_manualmente.exe")
        End If
        If File.Exists("C:\ZalvoTix-E\firmarnuevo.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\firmarnuevo.exe")
        End If
        If File.Exists("C:\ZalvoTix-E\firmarnuevo.jar") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\firmarnuevo.jar")
        End If
        If File.Exists("C:\ZalvoTix-E\Registra_Error_Nube.exe") = False Then
            MsgBox("No se encuentra C:\ZalvoTix-E\Registra_Error_Nube.exe")
        End If

    End Sub

    ''' <summary>
    ''' A 48-digit access key gets its 49th digit from digito_verificador, and the key plus that
    ''' digit is shown as the full 49-digit key.
    ''' </summary>
    Private Sub btn_generar_digito_verificador_Click(sender As Object, e As EventArgs) Handles btn_generar_digito_verificador.Click
        Dim base As String = Trim(txt_clave_sin_digito_verificador.Text)
        ' Input with the wrong length or with any non-digit character is rejected, although the
        ' message mentions only the length.
        If Len(base) <> 48 OrElse Not base.All(AddressOf Char.IsDigit) Then
            MsgBox("La clave sin digito verificador debe tener 48 digitos, tiene " & Len(base) & "...", vbInformation)
            Exit Sub
        End If
        txt_digito_verificador.Text = digito_verificador(base)
        txt_clave_con_digito_verificador.Text = base & txt_digito_verificador.Text
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Every text value of every table, checked for control characters; each hit gives table, field and the row's first field.
        Dim hallados As New List(Of String)
        Dim cnxn As New ADODB.Connection
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)
        ' TABLE_TYPE is not filtered, so views and system tables from the schema are scanned too,
        ' each read in full.
        Dim tablas As ADODB.Recordset = cnxn.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
        Do While Not tablas.EOF
            Dim tabla As String = tablas.Fields("TABLE_NAME").Value
            Dim rs As New ADODB.Recordset
            ' Bracket quoting doubles any closing bracket, so a table named a]b is read as [a]]b].
            rs.Open("select * from [" & tabla.Replace("]", "]]") & "]", cnxn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Do While Not rs.EOF
                For campo As Integer = 0 To rs.Fields.Count - 1
                    ' The String type check skips nulls, numbers and dates, so only text values
                    ' reach verifica_caracteres_de_control.
                    If TypeOf rs.Fields(campo).Value Is String AndAlso verifica_caracteres_de_control(rs.Fields(campo).Value) Then
                        ' The first field identifies the row; Convert.ToString turns a null value
                        ' into empty text.
                        hallados.Add("Tabla: " & tabla & " Campo: " & rs.Fields(campo).Name & " Registro: " & Convert.ToString(rs.Fields(0).Value))
                    End If
                Next
                rs.MoveNext()
            Loop
            rs.Close()
            tablas.MoveNext()
        Loop
        cnxn.Close()
        MsgBox(If(hallados.Count = 0, "No se encontraron caracteres de control en la base de datos...", "Caracteres de control encontrados:" & vbCrLf & String.Join(vbCrLf, hallados)), vbInformation)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        dlg_archivo.Filter = "Todos los archivos (*.*)|*.*"
        dlg_archivo.FileName = ""
        dlg_archivo.ShowDialog()
        ' FileName was cleared before the dialog, so a cancel leaves it empty and the handler
        ' stops.
        If dlg_archivo.FileName = "" Then Exit Sub
        Dim hallados As New List(Of String)
        ' ReadAllLines splits on CR and LF, so line breaks never appear in the checked text. The
        ' reported line numbers start at 1.
        Dim lineas As String() = File.ReadAllLines(dlg_archivo.FileName)
        For numero As Integer = 1 To lineas.Length
            If verifica_caracteres_de_control(lineas(numero - 1)) Then hallados.Add("Linea " & numero & ": " & lineas(numero - 1))
        Next
        MsgBox(If(hallados.Count = 0, "No se encontraron caracteres de control en " & dlg_archivo.FileName, "Caracteres de control encontrados:" & vbCrLf & String.Join(vbCrLf, hallados)), vbInformation)
    End Sub

    ''' <summary>Writes a table as tab-separated text to C:\ZalvoTix-E\respaldos\tabla-empresa-yyyyMMdd.txt.</summary>
    Sub respaldar_tabla(tabla As String)
        Dim cnxn As New ADODB.Connection
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)
        Dim rs As New ADODB.Recordset
        ' The table name is put into the SQL unquoted, so it must be a plain name such as clientes
        ' or proveedores.
        rs.Open("select * from " & tabla, cnxn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Dim lineas As New List(Of String)
        Dim campos As New List(Of String)
        For campo As Integer = 0 To rs.Fields.Count - 1
            campos.Add(rs.Fields(campo).Name)
        Next
        ' The first line holds the field names. Each later line holds one row, in the same field
        ' order, with nulls written as empty text.
        lineas.Add(String.Join(vbTab, campos))
        Do While Not rs.EOF
            campos.Clear()
            For campo As Integer = 0 To rs.Fields.Count - 1
                campos.Add(Convert.ToString(rs.Fields(campo).Value))
            Next
            lineas.Add(String.Join(vbTab, campos))
            rs.MoveNext()
        Loop
        rs.Close()
        cnxn.Close()
        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\respaldos")
        ' The file name has the date but not the time, so a second backup of the same table on the
        ' same day overwrites the first.
        File.WriteAllLines("C:\ZalvoTix-E\respaldos\" & tabla & "-" & lbl_empresa_seleccionada.Text & "-" & Format(Now, "yyyyMMdd") & ".txt", lineas)
    End Sub

    Private Sub btn_resp_cli_Click(sender As Object, e As EventArgs) Handles btn_resp_cli.Click
        respaldar_tabla("clientes")
        MsgBox("Respaldo de clientes en C:\ZalvoTix-E\respaldos", vbInformation)
    End Sub

    Private Sub btn_resp_prov_Click(sender As Object, e As EventArgs) Handles btn_resp_prov.Click
        respaldar_tabla("proveedores")
        MsgBox("Respaldo de proveedores en C:\ZalvoTix-E\respaldos", vbInformation)
    End Sub

    ''' <summary>
    ''' Runs paso (connection, table, database of txt_base_de_datos_destino, both in brackets) for every
    ''' table of the current database; the tables that pass go to lst_tablas and the rest, with the
    ''' error, to lst_no_pasadas.
    ''' </summary>
    Private Sub exportar_tablas(paso As Action(Of ADODB.Connection, String, String), Optional crear_base As Boolean = False)
        lst_tablas.Items.Clear()
        lst_no_pasadas.Items.Clear()
        ' The destination database name is trimmed and bracket-quoted with closing brackets
        ' doubled, the same way the table names are.
        Dim destino As String = "[" & Trim(txt_base_de_datos_destino.Text).Replace("]", "]]") & "]"
        Dim cnxn As New ADODB.Connection
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)
        If crear_base Then
            ' An error from create database, for example when the database already exists, is
            ' ignored so that the copy can still go ahead.
            Try
                cnxn.Execute("create database " & destino)
            Catch ex As Exception
            End Try
        End If
        Dim tablas As ADODB.Recordset = cnxn.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
        Do While Not tablas.EOF
            Dim tabla As String = tablas.Fields("TABLE_NAME").Value
            ' Each table is handled on its own: an exception from paso is recorded with its
            ' message and the loop moves on to the next table.
            Try
                paso(cnxn, "[" & tabla.Replace("]", "]]") & "]", destino)
                lst_tablas.Items.Add(tabla)
            Catch ex As Exception
                lst_no_pasadas.Items.Add(tabla & ": " & ex.Message)
            End Try
            tablas.MoveNext()
        Loop
        cnxn.Close()
    End Sub

    Private Sub btn_exporta_bd_local_a_bd_externa_Click(sender As Object, e As EventArgs) Handles btn_exporta_bd_local_a_bd_externa.Click
        ' select into creates each destination table, so a table that already exists there fails
        ' and is listed in lst_no_pasadas. This button is the only one that also creates the
        ' database.
        exportar_tablas(Sub(cnxn, tabla, destino) cnxn.Execute("select * into " & destino & ".dbo." & tabla & " from " & tabla), True)
    End Sub

    Private Sub btn_exporta_BD_a_externa_conestructura_previa_Click(sender As Object, e As EventArgs) Handles btn_exporta_BD_a_externa_conestructura_previa.Click
        ' insert with select * matches columns by position, so each destination table must already
        ' exist with the same column count and order.
        exportar_tablas(Sub(cnxn, tabla, destino) cnxn.Execute("insert into " & destino & ".dbo." & tabla & " select * from " & tabla))
    End Sub

    Private Sub btn_comparar_bd_local_exportar_Click(sender As Object, e As EventArgs) Handles btn_comparar_bd_local_exportar.Click
        exportar_tablas(Sub(cnxn, tabla, destino)
                            ' Both counts are read over the same connection through the three-part
                            ' name destination.dbo.table. A missing destination table throws, and
                            ' so does a mismatch, and either one puts the table in lst_no_pasadas.
                            Dim local As Object = cnxn.Execute("select count(*) as filas from " & tabla).Fields("filas").Value
                            Dim externa As Object = cnxn.Execute("select count(*) as filas from " & destino & ".dbo." & tabla).Fields("filas").Value
                            If CLng(local) <> CLng(externa) Then Throw New Exception("filas local " & local & ", externa " & externa)
                        End Sub)
    End Sub

    Private Sub btn_colocar_en_si_enviados_email_Click(sender As Object, e As EventArgs) Handles btn_colocar_en_si_enviados_email.Click
        ' The list is refreshed afterwards so that the new SI flags show at once.
        colocar_en_si_enviados_email()
        MsgBox("Se marcaron como enviados por email todos los documentos autorizados...", vbInformation)
        presentar_listado_documentos()
    End Sub

    Private Sub btn_colocar_en_si_subidos_ftp_Click(sender As Object, e As EventArgs) Handles btn_colocar_en_si_subidos_ftp.Click
        colocar_en_si_subidos_ftp()
        MsgBox("Se marcaron como subidos por FTP todos los documentos autorizados...", vbInformation)
        presentar_listado_documentos()
    End Sub

    Private Sub btn_celdas_Click(sender As Object, e As EventArgs) Handles btn_celdas.Click
        FrmPdfCeldas.Show()
    End Sub

    Private Sub lbl_version_Click(sender As Object, e As EventArgs) Handles lbl_version.Click
        ' Only starts the download; WB_version_internet_DocumentCompleted does the reading and the
        ' comparison.
        WB_version_internet.Navigate("http://www.vendor.example/version/facturacion-e.txt")
    End Sub

    Private Sub WB_version_internet_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WB_version_internet.DocumentCompleted
        ' First line: the latest version; the others: its modifications.
        Dim lineas As String() = Split(If(WB_version_internet.DocumentText, "").Replace(vbCr, ""), vbLf)
        ' Split always returns at least one element, so the first line exists even for an empty
        ' document.
        Dim ultima As String = Trim(lineas(0))
        ListBox1.Items.Clear()
        For Each linea As String In lineas.Skip(1)
            If Trim(linea) <> "" Then ListBox1.Items.Add(linea)
        Next
        ' Val compares the versions as decimal numbers, so "2.10" reads as 2.1 and is not newer
        ' than "2.9".
        If Val(ultima) > Val(lbl_version_actual.Text) Then
            MsgBox("Existe una version nueva de Facturacion-E: " & ultima & " (actual " & lbl_version_actual.Text & "), revise las modificaciones...", vbInformation)
        End If
    End Sub

    Private Sub Timer_respaldo_dia_semana_Tick(sender As Object, e As EventArgs) Handles Timer_respaldo_dia_semana.Tick
        ' Weekly: when the last backup of the company is 7 or more days old, the cloud backup runs again.
        If lbl_empresa_seleccionada.Text = "s/d" Then Exit Sub
        Dim ultimo As String = GetSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Fecha_ultimo_respaldo", "")
        ' The date is stored as yyyy-MM-dd in the invariant culture. A backup six days old gives 6
        ' and the method returns, while seven days gives 7 and the backup runs again.
        If ultimo <> "" AndAlso DateDiff(DateInterval.Day, Date.ParseExact(ultimo, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture), Date.Today) < 7 Then Exit Sub
        Try
            respaldar_nube()
            ' The date is saved only after respaldar_nube succeeds, so a failed backup is tried
            ' again on the next tick.
            SaveSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Fecha_ultimo_respaldo", Format(Date.Today, "yyyy-MM-dd"))
        Catch ex As Exception
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            ' Each failure writes a separate log file named with the date and a 12-hour time,
            ' holding the message and the stack trace.
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", "Respaldo semanal en la nube desde Facturacion-E.exe" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub
End Class
