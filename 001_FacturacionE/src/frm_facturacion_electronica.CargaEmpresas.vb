' Sets up the main electronic-invoicing form at startup and manages its list of companies. Load
' reads the command line. A first word starting with TCK or TKL passes one invoice number to a
' ticket form, and PDF opens or generates a document's PDF. Any other non-empty line starts the
' timer-driven execution mode, and an empty line enters configuration mode with companies read
' from the Empresa1 to Empresa99 application settings. presentar_listado_documentos fills the
' 15-column grid that Load prepares, reading the documents_electronicos table within the chosen
' dates and filters. Adding or deleting a company rewrites every setting slot from the list box,
' so the two keep the same order.
Imports System.IO
Imports System.Drawing.Printing
Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the printer and font pickers, then branches on the command line. TCK, TKL and PDF each
    ''' finish with Exit Sub and never reach the grid setup below. Only the execution and
    ''' configuration paths meet at Preparar_listado_documentos.
    ''' </summary>
    Private Sub frm_facturacion_electronica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dgv_listado_documentos.AllowDrop = True
        Me.lst_archivos_disponibles.MultiSelect = True
        verifica_existan_archivos()
        Try
            ' If the printers cannot be listed, the error is shown and Load carries on with an
            ' empty or partial printer list.
            For Each impresora As String In PrinterSettings.InstalledPrinters
                cmb_listado_impresoras.Items.Add(impresora)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Dim fuentesCollection As New System.Drawing.Text.InstalledFontCollection
        Dim fuentes() As System.Drawing.FontFamily = fuentesCollection.Families
        For Each familia As System.Drawing.FontFamily In fuentes
            cmb_fuente_ticketera.Items.Add(familia.Name)
        Next
        ' Selects the second family in the installed-font order, so at least two fonts must be
        ' installed or this line throws.
        cmb_fuente_ticketera.SelectedIndex = 1

        ' Command() returns only the arguments after the executable's name. Its first three
        ' characters choose the mode.
        linea_comando = Command()
        If Mid(linea_comando, 1, 3) = "TCK" Then
            Me.Hide()
            ' The picture is placed at the form's top-left corner and given the form's own width
            ' and height, so it covers the controls beneath it while the command runs.
            pic_bloquea_pantalla.Visible = True
            pic_bloquea_pantalla.Top = 0
            pic_bloquea_pantalla.Left = 0
            pic_bloquea_pantalla.Width = Width
            pic_bloquea_pantalla.Height = Height

            ' The line is split on single spaces, and the type, number and company are read from
            ' tokens 2, 3 and 4. In "TCK - FACTURA 123 ABC", 123 is printed for company ABC. Fewer
            ' than five tokens throws here, and a doubled space adds an empty token that shifts
            ' every later position.
            Dim Arr_parametros() As String = linea_comando.Split(" ")
            Dim LC_Tipo_Documento As String = Arr_parametros(2)
            Dim LC_Numero_Documento As String = Arr_parametros(3)
            Dim LC_Ambiente_empresa As String = Arr_parametros(4)
            ' This comparison is exact, so "factura" in lower case is refused, unlike the trimmed
            ' and uppercased checks in the PDF branch.
            If LC_Tipo_Documento <> "FACTURA" Then
                MsgBox("No se puede enviar un tipo de documento diferente de FACTURA a la Ticketera...", vbInformation, "Error en la impresión de documento: " & LC_Tipo_Documento)
            Else
                tabc_principal.SelectedIndex = 0
                tabc_principal.Visible = True
                Tab_listado_empresas.Visible = False

                ' The company ID goes into the label before cargar_configuracion_empresa runs, the
                ' same order presentar_empresa uses.
                Me.lbl_empresa_seleccionada.Text = LC_Ambiente_empresa
                cargar_configuracion_empresa()
                Me.lbl_modo_sistema.Text = "Modo: Configuración"
                ' Timer_revisar is switched off so it does not tick while this one-shot print runs
                ' in the minimized form.
                Me.Timer_revisar.Enabled = False
                Me.WindowState = FormWindowState.Minimized

                ' The number is written into the default instance before Show, which raises its
                ' Load the first time. Hide then removes it from view without closing it.
                Frm_Imprime_Ticketera.lbl_factura.Text = LC_Numero_Documento
                Frm_Imprime_Ticketera.Show()
                Frm_Imprime_Ticketera.Hide()
            End If
            Exit Sub
        End If
        ' Same flow as TCK, except the number goes to Frm_Imprime_Ticketera_lista.
        If Mid(linea_comando, 1, 3) = "TKL" Then
            Me.Hide()
            pic_bloquea_pantalla.Visible = True
            pic_bloquea_pantalla.Top = 0
            pic_bloquea_pantalla.Left = 0
            pic_bloquea_pantalla.Width = Width
            pic_bloquea_pantalla.Height = Height

            Dim Arr_parametros() As String = linea_comando.Split(" ")
            Dim LC_Tipo_Documento As String = Arr_parametros(2)
            Dim LC_Numero_Documento As String = Arr_parametros(3)
            Dim LC_Ambiente_empresa As String = Arr_parametros(4)
            If LC_Tipo_Documento <> "FACTURA" Then
                MsgBox("No se puede enviar un tipo de documento diferente de FACTURA a la Ticketera...", vbInformation, "Error en la impresión de documento: " & LC_Tipo_Documento)
            Else
                tabc_principal.SelectedIndex = 0
                tabc_principal.Visible = True
                Tab_listado_empresas.Visible = False

                Me.lbl_empresa_seleccionada.Text = LC_Ambiente_empresa
                cargar_configuracion_empresa()
                Me.lbl_modo_sistema.Text = "Modo: Configuración"
                Me.Timer_revisar.Enabled = False
                Me.WindowState = FormWindowState.Minimized

                Frm_Imprime_Ticketera_lista.lbl_factura.Text = LC_Numero_Documento
                Frm_Imprime_Ticketera_lista.Show()
                Frm_Imprime_Ticketera_lista.Hide()
            End If
            Exit Sub
        End If
        ' For PDF the token layout is PDF, access key, type, number, company. The PDF file is
        ' named after the access key.
        If Mid(linea_comando, 1, 3) = "PDF" Then
            Me.Hide()
            pic_bloquea_pantalla.Visible = True
            pic_bloquea_pantalla.Top = 0
            pic_bloquea_pantalla.Left = 0
            pic_bloquea_pantalla.Width = Width
            pic_bloquea_pantalla.Height = Height

            Dim Arr_parametros() As String = linea_comando.Split(" ")
            Dim LC_Clave_de_Acceso As String = Arr_parametros(1)
            Dim LC_Tipo_Documento As String = Arr_parametros(2)
            Dim LC_Numero_Documento As String = Arr_parametros(3)
            Dim LC_Ambiente_empresa As String = Arr_parametros(4)

            tabc_principal.SelectedIndex = 0
            tabc_principal.Visible = True
            Tab_listado_empresas.Visible = False

            Me.lbl_empresa_seleccionada.Text = LC_Ambiente_empresa
            ' The configuration is loaded before the PDF folder and reader path are read from
            ' Variables_Globales below.
            cargar_configuracion_empresa()
            Me.lbl_modo_sistema.Text = "Modo: Configuración"
            Me.Timer_revisar.Enabled = False
            Me.WindowState = FormWindowState.Minimized

            ' An existing file such as <pdf folder>\<key>.pdf is opened at once. Only when it is
            ' missing is a generator form opened.
            If System.IO.File.Exists(Variables_Globales.G_Directorio_pdfs & "\" & LC_Clave_de_Acceso & ".pdf") Then
                If System.IO.File.Exists(Variables_Globales.G_Acrobat_reader_ubicacion) Then
                    ' The reader and the PDF go as a program and its argument, so a space in either path stays inside it.
                    Process.Start(New ProcessStartInfo(Variables_Globales.G_Acrobat_reader_ubicacion, argumento_linea_comando(Variables_Globales.G_Directorio_pdfs & "\" & LC_Clave_de_Acceso & ".pdf")) With {.UseShellExecute = False, .WindowStyle = ProcessWindowStyle.Maximized})
                Else
                    ' With no reader at the configured path, the shell opens the PDF with whatever
                    ' program is associated with .pdf files.
                    Dim Proceso = New Process()
                    Proceso.StartInfo.FileName = Variables_Globales.G_Directorio_pdfs & "\" & LC_Clave_de_Acceso & ".pdf"
                    Proceso.StartInfo.UseShellExecute = True
                    Proceso.StartInfo.RedirectStandardOutput = False
                    Proceso.Start()
                    ' Dispose releases only this Process object. The viewer that was started keeps
                    ' running.
                    Proceso.Dispose()
                End If
                ' The form closes only after opening an existing PDF. In the generation path it
                ' stays open and minimized.
                Me.Close()
            Else
                ' The access key is stored in the shared global before any generator form is
                ' created.
                Variables_Globales.global_parametro_clave_acceso_a_generar_pdf = LC_Clave_de_Acceso
                ' The types map to codes as follows: FACTURA to FA, NC to NC, RETENCION to RE,
                ' RETENCION-LC to RE1, RETENCION-NV to RE2, GUIA to GR and LCOMPRA to LC. Matching
                ' trims and uppercases the token first. Any other type opens no form.
                If UCase(Trim(LC_Tipo_Documento)) = "FACTURA" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    ' Assigning the Date to Text turns it into a string in the current culture's
                    ' date format.
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "FA"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
                If UCase(Trim(LC_Tipo_Documento)) = "NC" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "NC"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
                If UCase(Trim(LC_Tipo_Documento)) = "RETENCION" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "RE"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
                If UCase(Trim(LC_Tipo_Documento)) = "RETENCION-LC" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "RE1"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
                If UCase(Trim(LC_Tipo_Documento)) = "RETENCION-NV" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "RE2"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
                If UCase(Trim(LC_Tipo_Documento)) = "GUIA" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "GR"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
                If UCase(Trim(LC_Tipo_Documento)) = "LCOMPRA" Then
                    Dim fr = New FrmGeneraPDF
                    fr.TextBox1.Text = LC_Clave_de_Acceso
                    fr.TextBox2.Text = LC_Numero_Documento
                    fr.TextBox3.Text = LC_Clave_de_Acceso
                    fr.TextBox4.Text = Date.Now
                    fr.TextBox5.Text = LC_Clave_de_Acceso
                    fr.TextBox6.Text = "LC"
                    fr.TextBox7.Text = "NO"
                    fr.Show()
                End If
            End If
            Exit Sub
        End If

        Me.tabc_principal.Top = 40
        Me.tabc_principal.Left = 14
        ' A non-empty line that is not TCK, TKL or PDF is treated as a company ID and skips
        ' configuration mode.
        If linea_comando <> "" Then
            GoTo Ejecutar_Sin_Modo_Configuracion
        End If
        Me.lbl_esperando_carga.Visible = False
        MsgBox("Entro en Modo configuración, para entrar en modo ejecución llame al programa con linea de comando para la empresa, ejemplo:" & vbCrLf & "C:\Facturacion-E.exe CYDATEC" & vbCrLf & "Recuerde que debe configurar la opcion Facturación Electrónica Activa: SI" & vbCrLf & "para que el sistema genere automaticamente los comprobantes...")
        Dim Paso_listado_empresas As Integer
        Paso_listado_empresas = 1
Paso_buscar_empresas:
        Dim Temporal_empresa As String
        ' Slots run from Empresa1 to Empresa99, and an empty slot is skipped, so a gap in the
        ' numbering does not end the list.
        Temporal_empresa = GetSetting("Facturacion-E", "Empresas", "Empresa" & Paso_listado_empresas, "")
        If Temporal_empresa <> "" Then Me.lst_empresas.Items.Add(Temporal_empresa)
        Paso_listado_empresas = Paso_listado_empresas + 1
        If Paso_listado_empresas <= 99 Then GoTo Paso_buscar_empresas

        ' Configuration mode leaves the tab control hidden with tab 1 selected, shows the
        ' company-list button and jumps past the execution setup.
        tabc_principal.Visible = False
        tabc_principal.SelectedIndex = 1
        Me.lbl_modo_sistema.Text = "Modo: Configuración"
        Me.Timer_revisar.Enabled = False
        Me.btn_listado_empresas.Visible = True
        GoTo Preparar_listado_documentos

Ejecutar_Sin_Modo_Configuracion:
        ' Execution mode only enables Timer_iniciar_programa here and hides the company and test
        ' buttons. The rest of the work starts from that timer.
        Me.Timer_iniciar_programa.Enabled = True
        tabc_principal.Visible = False
        Me.Tab_listado_empresas.Visible = False
        Me.btn_listado_empresas.Visible = False
        Me.btn_pruebas.Visible = False

Preparar_listado_documentos:
        ' The default range runs from 00:00:00 ninety days before today to 23:59:59 today, so
        ' every record registered today falls inside it.
        Me.dthasta.Value = New Date(Date.Now.Year, Date.Now().Month, Date.Now().Day, 23, 59, 59)
        Me.dtdesde.Value = New Date(dthasta.Value.AddDays(-90).Year, dthasta.Value.AddDays(-90).Month, dthasta.Value.AddDays(-90).Day, 0, 0, 0)

        ' The grid gets 15 unbound columns. presentar_listado_documentos adds row values
        ' positionally in this same order, so a change here needs the matching change there.
        Dgv_listado_documentos.ColumnCount = 15
        Dgv_listado_documentos.ColumnHeadersVisible = True
        ' Asignamos el estilo de las cabeceras
        Dim estiloDeCabecera As DataGridViewCellStyle = New DataGridViewCellStyle()
        estiloDeCabecera.BackColor = Color.Beige
        estiloDeCabecera.Font = New Font("Verdana", 8, FontStyle.Bold)
        Dgv_listado_documentos.ColumnHeadersDefaultCellStyle = estiloDeCabecera

        ' Ponemos los nombres de las cabeceras
        Dgv_listado_documentos.Columns(0).Name = "Ambiente"
        Dgv_listado_documentos.Columns(1).Name = "Fecha de registro"
        Dgv_listado_documentos.Columns(2).Name = "Tipo de documento"
        Dgv_listado_documentos.Columns(3).Name = "Numero de documento"
        Dgv_listado_documentos.Columns(4).Name = "Clave de acceso - Numero de autorizacion"
        Dgv_listado_documentos.Columns(5).Name = "PDF Generado"
        Dgv_listado_documentos.Columns(6).Name = "XML Generado"
        Dgv_listado_documentos.Columns(7).Name = "XML Firmado"
        Dgv_listado_documentos.Columns(8).Name = "XML Autorizado"
        Dgv_listado_documentos.Columns(9).Name = "Enviado a email"
        Dgv_listado_documentos.Columns(10).Name = "Subido a FTP"
        Dgv_listado_documentos.Columns(11).Name = "Ultima acción"
        Dgv_listado_documentos.Columns(12).Name = "Respuesta SRI"
        Dgv_listado_documentos.Columns(13).Name = "Fecha Hora Autorizacion"
        Dgv_listado_documentos.Columns(14).Name = "Detalle Autorizacion (Doble clic para ver detalle)"

        ' These widths last only until a listing runs, because AutoResizeColumns recalculates
        ' them.
        Dgv_listado_documentos.Columns(0).Width = 150
        Dgv_listado_documentos.Columns(1).Width = 80
        Dgv_listado_documentos.Columns(2).Width = 100
        Dgv_listado_documentos.Columns(3).Width = 100
        Dgv_listado_documentos.Columns(4).Width = 110
        Dgv_listado_documentos.Columns(5).Width = 110
        Dgv_listado_documentos.Columns(6).Width = 110
        Dgv_listado_documentos.Columns(7).Width = 110
        Dgv_listado_documentos.Columns(8).Width = 110
        Dgv_listado_documentos.Columns(9).Width = 110
        Dgv_listado_documentos.Columns(10).Width = 200
        Dgv_listado_documentos.Columns(11).Width = 150
        Dgv_listado_documentos.Columns(12).Width = 200
        Dgv_listado_documentos.Columns(13).Width = 150
        Dgv_listado_documentos.Columns(14).Width = 150
        Dgv_listado_documentos.AllowUserToAddRows = False
        Dgv_listado_documentos.AllowUserToDeleteRows = False
    End Sub

    ''' <summary>
    ''' Refills the grid from documentos_electronicos, newest first, using the date pickers and the
    ''' three filter combos. Any database or field error is shown in a message and leaves whatever
    ''' rows were already added.
    ''' </summary>
    Sub presentar_listado_documentos()
        Me.lbl_pruebas_en_listado.Visible = False
        Try
            Dim rs As ADODB.Recordset
            ' The query is refused while the connection string is still the one shown here, with
            ' an empty DSN, user and password.
            If Cadena_Conexion_SQL = "Provider=MSDataShape;DSN=;uid=sa;pwd=" Then
                MsgBox("Por favor configure primero los parametros de la empresa antes de pedir un listado de documentos...")
                Exit Sub
            End If
            Dim sCon As New ADODB.Connection()
            ' A client-side cursor makes RecordCount a real count. The loop below depends on that
            ' count to know how many rows to read.
            sCon.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            sCon.Open(Cadena_Conexion_SQL)
            rs = New ADODB.Recordset
            Dim consulta As String
            ' Both date bounds are inclusive and are sent as yyyyMMdd HH:mm:ss text.
            consulta = "SELECT * FROM documentos_electronicos WHERE Fecha_registro>='" & Format(dtdesde.Value, "yyyyMMdd HH:mm:ss") & "' and Fecha_registro<='" & Format(dthasta.Value, "yyyyMMdd HH:mm:ss") & "'"
            If cmb_ambiente.Text <> "Todos" Then consulta = consulta & " and ambiente='" & Replace(cmb_ambiente.Text, "'", "''") & "'"
            If cmb_tipo_documento.Text <> "Todos" Then consulta = consulta & " and tipo_documento='" & Replace(cmb_tipo_documento.Text, "'", "''") & "'"
            If cmb_filtro_autorizados.Text <> "Todos" Then consulta = consulta & " and xml_autorizado='" & Replace(cmb_filtro_autorizados.Text, "'", "''") & "'"
            consulta = consulta & " order by Fecha_registro desc"
            rs.Open(
                    consulta, sCon, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Dim Paso_Ingreso_Listado As Integer

            ' Clearing first makes each listing replace the grid contents instead of appending to
            ' them.
            Dgv_listado_documentos.Rows.Clear()
            For Paso_Ingreso_Listado = 1 To rs.RecordCount
                Dgv_listado_documentos.Rows.Add(rs.Fields("Ambiente").Value, rs.Fields("Fecha_registro").Value, rs.Fields("Tipo_documento").Value, rs.Fields("Numero_documento").Value, rs.Fields("Clave_acceso").Value, rs.Fields("Pdf_generado").Value, rs.Fields("Xml_generado").Value, rs.Fields("Xml_firmado").Value, rs.Fields("Xml_autorizado").Value, rs.Fields("Documentos_enviados_email").Value, rs.Fields("Documentos_subidos_ftp").Value, rs.Fields("Ultima_accion").Value, rs.Fields("Respuesta_SRI").Value, rs.Fields("Fecha_autorizacion").Value, rs.Fields("detalle_autorizacion").Value)
                ' If any listed row has the Pruebas environment, the test label is shown, after
                ' being hidden at the start of the method.
                If Trim(rs.Fields("Ambiente").Value = "Pruebas") Then lbl_pruebas_en_listado.Visible = True
                rs.MoveNext()
            Next
            Me.lbl_numero_registros.Text = "Registros: " & rs.RecordCount
            rs.Close()
            sCon.Close()
            Dgv_listado_documentos.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the folder dialog leaves the current path unchanged. The folder buttons below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub btn_buscar_directorio_firmadas_Click(sender As Object, e As EventArgs) Handles btn_buscar_directorio_firmadas.Click
        If dlg_carpeta.ShowDialog() = DialogResult.OK Then
            Me.txt_directorio_firmadas.Text = dlg_carpeta.SelectedPath
        End If
    End Sub

    Private Sub btn_buscar_directorio_autorizadas_Click(sender As Object, e As EventArgs) Handles btn_buscar_directorio_autorizadas.Click
        If dlg_carpeta.ShowDialog() = DialogResult.OK Then
            Me.txt_directorio_autorizadas.Text = dlg_carpeta.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The combo is cleared before the printers are read again, so a removed printer drops off the
    ''' list instead of being duplicated.
    ''' </summary>
    Private Sub btn_actualizar_impresoras_Click(sender As Object, e As EventArgs) Handles btn_actualizar_impresoras.Click
        cmb_listado_impresoras.Items.Clear()
        Try
            For Each impresora As String In PrinterSettings.InstalledPrinters
                cmb_listado_impresoras.Items.Add(impresora)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btn_buscar_acrobar_reader_Click(sender As Object, e As EventArgs) Handles btn_buscar_acrobar_reader.Click
        dlg_archivo.Filter = "Ejecutable Acrobat Reader(*.exe)|*.exe"
        ' The dialog's result is not checked, so FileName is cleared first. A cancel then leaves
        ' it empty and exits without changing the path.
        dlg_archivo.FileName = ""
        dlg_archivo.ShowDialog()
        If dlg_archivo.FileName = "" Then Exit Sub
        txt_acrobat_reader_ubicacion.Text = dlg_archivo.FileName
    End Sub

    Private Sub pic_logo_Click(sender As Object, e As EventArgs) Handles pic_logo.Click
        dlg_archivo.Filter = "Archivo grafico (*.jpg)|*.jpg"
        dlg_archivo.FileName = ""
        Try
            ' The starting folder is a fixed path under c:\ZalvoTix-E.
            dlg_archivo.InitialDirectory = "c:\ZalvoTix-E\logos"
        Catch ex As Exception
            MsgBox("Error al direccionar a la carpeta inicial c:\ZalvoTix-E\logos" & ex.Message)
        End Try

        dlg_archivo.ShowDialog()
        If dlg_archivo.FileName = "" Then Exit Sub
        Try
            ' The picture is copied off the file, which is closed even when it holds no image.
            Using fs As New FileStream(dlg_archivo.FileName, FileMode.Open, FileAccess.Read)
                pic_logo.Image = New Bitmap(Image.FromStream(fs))
            End Using
            ' The path label changes only after the image has loaded. A file that cannot be read
            ' as an image leaves both the picture and the label as they were.
            lbl_logo_en_texto.Text = dlg_archivo.FileName
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btn_buscar_directorio_pdfs_Click(sender As Object, e As EventArgs) Handles btn_buscar_directorio_pdfs.Click
        If dlg_carpeta.ShowDialog() = DialogResult.OK Then
            Me.txt_directorio_pdfs.Text = dlg_carpeta.SelectedPath
        End If
    End Sub

    Private Sub btn_buscar_directorio_firma_Click(sender As Object, e As EventArgs) Handles btn_buscar_directorio_firma.Click
        If dlg_carpeta.ShowDialog() = DialogResult.OK Then
            Me.txt_directorio_firma.Text = dlg_carpeta.SelectedPath
        End If
    End Sub

    Private Sub btn_cerrar_facturacion_e_Click(sender As Object, e As EventArgs) Handles btn_cerrar_facturacion_e.Click
        Me.Close()
    End Sub

    Private Sub btn_minimizar_facturacion_e_Click(sender As Object, e As EventArgs) Handles btn_minimizar_facturacion_e.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub btn_agregar_empresa_Click(sender As Object, e As EventArgs) Handles btn_agregar_empresa.Click
        ' With 99 entries already listed, adding is refused: Load reads the slots Empresa1 to Empresa99.
        If Me.lst_empresas.Items.Count > 98 Then
            MsgBox("Esta versión de Facturacion-E soporta un máximo de 99 Empresas...", MsgBoxStyle.Information, "Restricción alcanzada...")
            Exit Sub
        End If
        Dim DatoBuscado As String
        DatoBuscado = vbCrLf
        ' The ID is trimmed, and a blank or cancelled prompt adds nothing.
        DatoBuscado = Trim(InputBox("Por favor ingrese el ID corto de la empresa para guardar la configuración relacionada..." & DatoBuscado & DatoBuscado & "Ejemplos:" & DatoBuscado & DatoBuscado & "MM   Para CydaTec" & vbCrLf & "RP   para BelveRix" & vbCrLf & "RX   Para Rayos X" & vbCrLf & "EC   para BellaZo", "Nombre Empresa...", ""))
        If DatoBuscado = "" Then
            Exit Sub
        End If
        ' Spaces become underscores and letters are uppercased, so "mi empresa" is stored as
        ' MI_EMPRESA. A name already in the list is not checked and is added again.
        DatoBuscado = UCase(DatoBuscado.Replace(" ", "_"))
        Me.lst_empresas.Items.Add(DatoBuscado)
        Dim Paso_listado_empresas As Integer
        Paso_listado_empresas = 0
Paso_limpiar_setting:
        ' Clears slots Empresa1 to Empresa100. The counter runs from 0 to 99 and the key uses
        ' counter plus one.
        SaveSetting("Facturacion-E", "Empresas", "Empresa" & Paso_listado_empresas + 1, "")

        Paso_listado_empresas = Paso_listado_empresas + 1
        If Paso_listado_empresas <= 99 Then GoTo Paso_limpiar_setting

        Paso_listado_empresas = 0
Paso_guardar_setting:
        ' Writes the list back in order from Empresa1, so slot N always matches list position N-1.
        ' The list holds at least the new entry, so index 0 exists.
        SaveSetting("Facturacion-E", "Empresas", "Empresa" & Paso_listado_empresas + 1, Me.lst_empresas.Items.Item(Paso_listado_empresas))

        Paso_listado_empresas = Paso_listado_empresas + 1
        If Paso_listado_empresas <= Me.lst_empresas.Items.Count - 1 Then GoTo Paso_guardar_setting
        ' The company folder and its firmados, autorizados and pdfs subfolders are created under
        ' C:\ZalvoTix-E\Docs. CreateDirectory makes missing parents and does nothing for a folder
        ' that already exists.
        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\Docs\" & DatoBuscado)
        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\Docs\" & DatoBuscado & "\firmados")
        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\Docs\" & DatoBuscado & "\autorizados")
        My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\Docs\" & DatoBuscado & "\pdfs")
    End Sub

    Private Sub btn_modificar_empresa_Click(sender As Object, e As EventArgs) Handles btn_modificar_empresa.Click
        presentar_empresa()
    End Sub

    ''' <summary>
    ''' Loads the company selected in the list into the configuration tab.
    ''' </summary>
    Sub presentar_empresa()
        ' Nothing happens until a company is selected in the list.
        If Me.lst_empresas.SelectedIndex = -1 Then
            MsgBox("Primero seleccione una Empresa...")
            Exit Sub
        End If
        ' The selected ID goes into the label before cargar_configuracion_empresa runs, and the
        ' configuration tab is then shown with the company list hidden.
        Me.lbl_empresa_seleccionada.Text = Me.lst_empresas.SelectedItem
        cargar_configuracion_empresa()
        tabc_principal.SelectedIndex = 1
        tabc_principal.Visible = True
        Tab_listado_empresas.Visible = False
    End Sub

    Private Sub btn_eliminar_empresa_Click(sender As Object, e As EventArgs) Handles btn_eliminar_empresa.Click
        If Me.lst_empresas.SelectedIndex = -1 Then
            MsgBox("Primero seleccione una Empresa...")
            Exit Sub
        End If
        ' The item is removed first, so the rewrite below closes the gap. With A, B, C listed,
        ' deleting B leaves Empresa1=A and Empresa2=C, and Empresa3 to Empresa100 empty. The
        ' company's Docs folders stay on disk.
        Me.lst_empresas.Items.RemoveAt(Me.lst_empresas.SelectedIndex)
        Dim Paso_listado_empresas As Integer
        Paso_listado_empresas = 0
Paso_limpiar_setting:
        SaveSetting("Facturacion-E", "Empresas", "Empresa" & Paso_listado_empresas + 1, "")

        Paso_listado_empresas = Paso_listado_empresas + 1
        If Paso_listado_empresas <= 99 Then GoTo Paso_limpiar_setting

        ' When the last company has been deleted the list is empty, so the loop runs zero times
        ' and all slots stay cleared.
        For Paso_listado_empresas = 0 To Me.lst_empresas.Items.Count - 1
            SaveSetting("Facturacion-E", "Empresas", "Empresa" & Paso_listado_empresas + 1, Me.lst_empresas.Items.Item(Paso_listado_empresas))
        Next
    End Sub
End Class
