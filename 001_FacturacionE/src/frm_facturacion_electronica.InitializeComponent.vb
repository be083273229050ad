Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_facturacion_electronica))
        Me.tabc_principal = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btn_punto_emision = New System.Windows.Forms.Button()
        Me.btn_ruc = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lbl_ruc_ws = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.btn_imprimir_listado = New System.Windows.Forms.Button()
        Me.lbl_nombre_ws = New System.Windows.Forms.Label()
        Me.lbl_cel_ws = New System.Windows.Forms.Label()
        Me.lbl_modifica_celular = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btn_whatsapp = New System.Windows.Forms.Button()
        Me.btn_descarga_archivos = New System.Windows.Forms.Button()
        Me.btn_generar_aleatorios = New System.Windows.Forms.Button()
        Me.btn_azure = New System.Windows.Forms.Button()
        Me.btn_buscar_ci = New System.Windows.Forms.Button()
        Me.btn_3_meses = New System.Windows.Forms.Button()
        Me.btn_semana = New System.Windows.Forms.Button()
        Me.btn_hoy = New System.Windows.Forms.Button()
        Me.chk_ver_pdf_relacionado = New System.Windows.Forms.CheckBox()
        Me.Web_presentar_pdf = New System.Windows.Forms.WebBrowser()
        Me.btn_eliminar = New System.Windows.Forms.Button()
        Me.btn_pruebas_produccion = New System.Windows.Forms.Button()
        Me.btn_exportar_xls = New System.Windows.Forms.Button()
        Me.lbl_ver_envisor = New System.Windows.Forms.Label()
        Me.btn_borrar_browser = New System.Windows.Forms.Button()
        Me.btn_centro_conocimiento = New System.Windows.Forms.Button()
        Me.lbl_numero_registros = New System.Windows.Forms.Label()
        Me.btn_subir_web = New System.Windows.Forms.Button()
        Me.btn_imprimir_ticket = New System.Windows.Forms.Button()
        Me.btn_generar_pdf = New System.Windows.Forms.Button()
        Me.btn_reenviar = New System.Windows.Forms.Button()
        Me.btn_autorizar_documento = New System.Windows.Forms.Button()
        Me.lbl_cmb_filtro_autorizados = New System.Windows.Forms.Label()
        Me.cmb_filtro_autorizados = New System.Windows.Forms.ComboBox()
        Me.chk_actualizar_cada_revision = New System.Windows.Forms.CheckBox()
        Me.lbl_estado_registro_actual = New System.Windows.Forms.Label()
        Me.lbl_etiqueta_estado_registro_actual = New System.Windows.Forms.Label()
        Me.lbl_directorio_empresa = New System.Windows.Forms.Label()
        Me.lbl_etiqueta_directorio = New System.Windows.Forms.Label()
        Me.lbl_nombre_odbc_empresa = New System.Windows.Forms.Label()
        Me.lbl_etiqueta_nombre_empresa = New System.Windows.Forms.Label()
        Me.cmb_ambiente = New System.Windows.Forms.ComboBox()
        Me.lbl_etiqueta_ambiente = New System.Windows.Forms.Label()
        Me.cmb_tipo_documento = New System.Windows.Forms.ComboBox()
        Me.lbl_tipo_documento = New System.Windows.Forms.Label()
        Me.btn_reenviar_email_cliente = New System.Windows.Forms.Button()
        Me.btn_enviar_documento__sri = New System.Windows.Forms.Button()
        Me.btn_visualizar_pdf = New System.Windows.Forms.Button()
        Me.btn_presentar_actualizar_listado = New System.Windows.Forms.Button()
        Me.dthasta = New System.Windows.Forms.DateTimePicker()
        Me.lbl_fecha_desde = New System.Windows.Forms.Label()
        Me.dtdesde = New System.Windows.Forms.DateTimePicker()
        Me.lbl_fecha_hasta = New System.Windows.Forms.Label()
        Me.Dgv_listado_documentos = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.web_guarda_empresa = New System.Windows.Forms.WebBrowser()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tabc_configuraciones_varias = New System.Windows.Forms.TabControl()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.btn_borrar_ejemplo = New System.Windows.Forms.Button()
        Me.btn_cargar_ejemplo = New System.Windows.Forms.Button()
        Me.txt_texto_agente_retencion = New System.Windows.Forms.TextBox()
        Me.lbl_agente_retencion = New System.Windows.Forms.Label()
        Me.txt_calificacion_artesanal = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btn_access = New System.Windows.Forms.Button()
        Me.btn_revisar_fecha_firma = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btn_respaldar_nube = New System.Windows.Forms.Button()
        Me.btn_iniciar_con_windows = New System.Windows.Forms.Button()
        Me.lbl_directorio_firma_path = New System.Windows.Forms.Label()
        Me.cmb_nombre_odbc_empresa = New System.Windows.Forms.ComboBox()
        Me.btn_busca_odbcs = New System.Windows.Forms.Button()
        Me.btn_cargar_configuracion_de_archivo = New System.Windows.Forms.Button()
        Me.Chk_salir_sin_advertir = New System.Windows.Forms.CheckBox()
        Me.btn_configura_firma_clave = New System.Windows.Forms.Button()
        Me.txt_clave_odbc = New System.Windows.Forms.TextBox()
        Me.lbl_txt_clave_odbc = New System.Windows.Forms.Label()
        Me.txt_nombre_sistema_relacionado = New System.Windows.Forms.TextBox()
        Me.lbl_cmb_facturacion_estatus = New System.Windows.Forms.Label()
        Me.lbl_txt_nombre_sistema_relacionado = New System.Windows.Forms.Label()
        Me.opt_pruebas = New System.Windows.Forms.RadioButton()
        Me.txt_fecha_expiracion_firma = New System.Windows.Forms.TextBox()
        Me.opt_produccion = New System.Windows.Forms.RadioButton()
        Me.lbl_txt_fecha_expiracion_firma = New System.Windows.Forms.Label()
        Me.lbl_opt_ambiente = New System.Windows.Forms.Label()
        Me.lbl_cmb_obligado_contabilidad = New System.Windows.Forms.Label()
        Me.cmb_obligado_contabilidad = New System.Windows.Forms.ComboBox()
        Me.txt_directorio = New System.Windows.Forms.TextBox()
        Me.lbl_txt_directorio_firma = New System.Windows.Forms.Label()
        Me.lbl_txt_directorio = New System.Windows.Forms.Label()
        Me.cmb_facturacion_estatus = New System.Windows.Forms.ComboBox()
        Me.btn_buscar_directorio_firma = New System.Windows.Forms.Button()
        Me.lbl_etiqueta_segundos = New System.Windows.Forms.Label()
        Me.txt_directorio_firma = New System.Windows.Forms.TextBox()
        Me.txt_segundos_de_espera = New System.Windows.Forms.TextBox()
        Me.lbl_cmb_tipo_empresa = New System.Windows.Forms.Label()
        Me.lbl_txt_segundos_de_espera = New System.Windows.Forms.Label()
        Me.cmb_tipo_empresa = New System.Windows.Forms.ComboBox()
        Me.lbl_txt_nombre_empresa = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btn_probar_salida_ftp = New System.Windows.Forms.Button()
        Me.btn_activar_web_general = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lbl_eti_http = New System.Windows.Forms.Label()
        Me.lbl_etiqueta_ftp_principal = New System.Windows.Forms.Label()
        Me.lbl_metodo_b = New System.Windows.Forms.Label()
        Me.lbl_txt_clave_ftp_dominio = New System.Windows.Forms.Label()
        Me.lbl_metodo_a = New System.Windows.Forms.Label()
        Me.txt_clave_ftp_dominio = New System.Windows.Forms.TextBox()
        Me.Lbl_cmb_metodo_ftp = New System.Windows.Forms.Label()
        Me.lbl_txt_ftp = New System.Windows.Forms.Label()
        Me.cmb_metodo_ftp = New System.Windows.Forms.ComboBox()
        Me.txt_ftp_dominio = New System.Windows.Forms.TextBox()
        Me.txt_web_descarga = New System.Windows.Forms.TextBox()
        Me.lbl_txt_usuario_ftp_dominio = New System.Windows.Forms.Label()
        Me.lbl_txt_web_descarga = New System.Windows.Forms.Label()
        Me.txt_usuario_ftp_dominio = New System.Windows.Forms.TextBox()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.lbl_conteo_total = New System.Windows.Forms.Label()
        Me.lbl_eti_de = New System.Windows.Forms.Label()
        Me.lbl_conteo_actual = New System.Windows.Forms.Label()
        Me.btn_revisar_todos = New System.Windows.Forms.Button()
        Me.WebBrowserRevision = New System.Windows.Forms.WebBrowser()
        Me.DGV_listado_para_revisar = New System.Windows.Forms.DataGridView()
        Me.txt_registros_a_presentar = New System.Windows.Forms.TextBox()
        Me.btn_presentar = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_emails_reenvio_invisibles = New System.Windows.Forms.TextBox()
        Me.btn_prueba_envio = New System.Windows.Forms.Button()
        Me.lbl_ejemplo_multi_email = New System.Windows.Forms.Label()
        Me.lbl_indicaciones_multi_email = New System.Windows.Forms.Label()
        Me.btn_ejemplo_conf_marcaria = New System.Windows.Forms.Button()
        Me.btn_ejemplo_conf_office365 = New System.Windows.Forms.Button()
        Me.chk_ssl_envio_email = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_texto_email_personalizado = New System.Windows.Forms.TextBox()
        Me.txt_email = New System.Windows.Forms.TextBox()
        Me.lbl_txt_email = New System.Windows.Forms.Label()
        Me.lbl_configuracion_email = New System.Windows.Forms.Label()
        Me.lbl_txt_clave_email = New System.Windows.Forms.Label()
        Me.txt_clave_email = New System.Windows.Forms.TextBox()
        Me.txt_host_email = New System.Windows.Forms.TextBox()
        Me.lbl_txt_host = New System.Windows.Forms.Label()
        Me.txt_puerto_email = New System.Windows.Forms.TextBox()
        Me.lbl_txt_puerto = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.btn_busar_chrome = New System.Windows.Forms.Button()
        Me.lbl_txt_directorio_pdfs = New System.Windows.Forms.Label()
        Me.txt_directorio_pdfs = New System.Windows.Forms.TextBox()
        Me.btn_buscar_directorio_pdfs = New System.Windows.Forms.Button()
        Me.txt_directorio_firmadas = New System.Windows.Forms.TextBox()
        Me.btn_buscar_directorio_firmadas = New System.Windows.Forms.Button()
        Me.lbl_txt_directorio_autorizadas = New System.Windows.Forms.Label()
        Me.txt_directorio_autorizadas = New System.Windows.Forms.TextBox()
        Me.btn_buscar_directorio_autorizadas = New System.Windows.Forms.Button()
        Me.lbl_txt_acrobat_reader = New System.Windows.Forms.Label()
        Me.btn_buscar_acrobar_reader = New System.Windows.Forms.Button()
        Me.txt_acrobat_reader_ubicacion = New System.Windows.Forms.TextBox()
        Me.lbl_txt_directorio_firmadas = New System.Windows.Forms.Label()
        Me.lbl_directorios = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.pic_logo = New System.Windows.Forms.PictureBox()
        Me.lbl_logo_en_texto = New System.Windows.Forms.Label()
        Me.lbl_indica_porte = New System.Windows.Forms.Label()
        Me.lbl_ejemplo = New System.Windows.Forms.Label()
        Me.lbl_logo_para_pdf = New System.Windows.Forms.Label()
        Me.pic_ejemplo_logo = New System.Windows.Forms.PictureBox()
        Me.tab_configura_pdf = New System.Windows.Forms.TabPage()
        Me.chk_reducir_fuente_descripcion_pdf = New System.Windows.Forms.CheckBox()
        Me.txt_cortar_caracteres_descripcion_pdf = New System.Windows.Forms.TextBox()
        Me.lbl_cortar_caracteres_descripcion_pdf = New System.Windows.Forms.Label()
        Me.chk_incluir_descargo_informe_crediticio = New System.Windows.Forms.CheckBox()
        Me.txt_texto_informe_crediticio = New System.Windows.Forms.TextBox()
        Me.lbl_txt_texto_informe_crediticio = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_numero_decimales_en_precio = New System.Windows.Forms.ComboBox()
        Me.chk_incluir_unidades_en_descripcion = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_campo_codigo_alterno = New System.Windows.Forms.TextBox()
        Me.txt_texto_debo_pagare = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_texto_email_envio_retenciones = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chk_incluir_descripcion_pdf = New System.Windows.Forms.CheckBox()
        Me.tab_ticketera = New System.Windows.Forms.TabPage()
        Me.btn_actualizar_impresoras = New System.Windows.Forms.Button()
        Me.Chk_imprimir_solo_texto_tck = New System.Windows.Forms.CheckBox()
        Me.chk_mostrar_mensaje_cada_impresion = New System.Windows.Forms.CheckBox()
        Me.txt_reemplazar_webdescarga_por = New System.Windows.Forms.TextBox()
        Me.lbl_txt_reemplazar_webdescarga_por = New System.Windows.Forms.Label()
        Me.txt_caracteres_en_descripcion = New System.Windows.Forms.TextBox()
        Me.lbl_txt_caracteres_en_descripcion = New System.Windows.Forms.Label()
        Me.txt_copias_ticketera = New System.Windows.Forms.TextBox()
        Me.Label_txt_copias_ticketera = New System.Windows.Forms.Label()
        Me.label_cmb_listado_impresoras = New System.Windows.Forms.Label()
        Me.cmb_listado_impresoras = New System.Windows.Forms.ComboBox()
        Me.txt_lineas_despues_impresion = New System.Windows.Forms.TextBox()
        Me.label_txt_lineas_despues_impresion = New System.Windows.Forms.Label()
        Me.cmb_tamaño_fuente_ticketera = New System.Windows.Forms.ComboBox()
        Me.cmb_fuente_ticketera = New System.Windows.Forms.ComboBox()
        Me.label_cmb_fuente_ticketera = New System.Windows.Forms.Label()
        Me.label_cmb_tamaño_fuente_ticketera = New System.Windows.Forms.Label()
        Me.txt_margen_izq_ticketera = New System.Windows.Forms.TextBox()
        Me.label_txt_margen_izq_ticketera = New System.Windows.Forms.Label()
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.rb_formato_factura_sri_tablas = New System.Windows.Forms.RadioButton()
        Me.rb_formato_factura_alterno = New System.Windows.Forms.RadioButton()
        Me.rb_formato_factura_sri = New System.Windows.Forms.RadioButton()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txt_clave_con_digito_verificador = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_digito_verificador = New System.Windows.Forms.TextBox()
        Me.txt_clave_sin_digito_verificador = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btn_generar_digito_verificador = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.WB_corre_php = New System.Windows.Forms.WebBrowser()
        Me.btn_resp_prov = New System.Windows.Forms.Button()
        Me.btn_resp_cli = New System.Windows.Forms.Button()
        Me.btn_comparar_bd_local_exportar = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lst_no_pasadas = New System.Windows.Forms.ListBox()
        Me.lst_tablas = New System.Windows.Forms.ListBox()
        Me.btn_exporta_BD_a_externa_conestructura_previa = New System.Windows.Forms.Button()
        Me.txt_base_de_datos_destino = New System.Windows.Forms.TextBox()
        Me.lbl_base_de_datos_destino = New System.Windows.Forms.Label()
        Me.btn_exporta_bd_local_a_bd_externa = New System.Windows.Forms.Button()
        Me.btn_colocar_en_si_subidos_ftp = New System.Windows.Forms.Button()
        Me.btn_colocar_en_si_enviados_email = New System.Windows.Forms.Button()
        Me.lst_variables_globales = New System.Windows.Forms.ListBox()
        Me.lbl_variables_globales = New System.Windows.Forms.Label()
        Me.btn_guardar_parametros = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.TabPage17 = New System.Windows.Forms.TabPage()
        Me.btn_celdas = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btn_cerrar_facturacion_e = New System.Windows.Forms.Button()
        Me.btn_minimizar_facturacion_e = New System.Windows.Forms.Button()
        Me.dlg_carpeta = New System.Windows.Forms.FolderBrowserDialog()
        Me.dlg_archivo = New System.Windows.Forms.OpenFileDialog()
        Me.lst_empresas = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_modificar_empresa = New System.Windows.Forms.Button()
        Me.btn_eliminar_empresa = New System.Windows.Forms.Button()
        Me.btn_agregar_empresa = New System.Windows.Forms.Button()
        Me.Tab_listado_empresas = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.btn_copiar_cadena = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_etiqueta_empresa_seleccionada = New System.Windows.Forms.Label()
        Me.lbl_empresa_seleccionada = New System.Windows.Forms.Label()
        Me.lbl_modo_sistema = New System.Windows.Forms.Label()
        Me.Timer_revisar = New System.Windows.Forms.Timer(Me.components)
        Me.btn_listado_empresas = New System.Windows.Forms.Button()
        Me.btn_pruebas = New System.Windows.Forms.Button()
        Me.lbl_etiqueta_conteo = New System.Windows.Forms.Label()
        Me.lbl_conteo = New System.Windows.Forms.Label()
        Me.Timer_conteo = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_finaliza = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_presenta_pdf = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_txt_registros_por_pasada = New System.Windows.Forms.Label()
        Me.txt_registros_por_pasada = New System.Windows.Forms.TextBox()
        Me.Timer_iniciar_programa = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_esperando_carga = New System.Windows.Forms.Label()
        Me.dlg_configuraciones = New System.Windows.Forms.OpenFileDialog()
        Me.lbl_version = New System.Windows.Forms.Label()
        Me.lbl_indica_expiracion_firma = New System.Windows.Forms.Label()
        Me.lbl_version_actual = New System.Windows.Forms.Label()
        Me.WB_version_internet = New System.Windows.Forms.WebBrowser()
        Me.lbl_pruebas_en_listado = New System.Windows.Forms.Label()
        Me.lst_archivos_disponibles = New System.Windows.Forms.ListView()
        Me.lbl_realease = New System.Windows.Forms.Label()
        Me.lbl_empresa_nombre_comercial = New System.Windows.Forms.Label()
        Me.pic_bloquea_pantalla = New System.Windows.Forms.PictureBox()
        Me.Timer_respaldo_dia_semana = New System.Windows.Forms.Timer(Me.components)
        Me.tabc_principal.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Dgv_listado_documentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.tabc_configuraciones_varias.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        CType(Me.DGV_listado_para_revisar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        CType(Me.pic_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_ejemplo_logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_configura_pdf.SuspendLayout()
        Me.tab_ticketera.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage16.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.Tab_listado_empresas.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_bloquea_pantalla, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabc_principal
        '
        Me.tabc_principal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabc_principal.Controls.Add(Me.TabPage1)
        Me.tabc_principal.Controls.Add(Me.TabPage2)
        Me.tabc_principal.Controls.Add(Me.TabPage16)
        Me.tabc_principal.Controls.Add(Me.TabPage17)
        Me.tabc_principal.Location = New System.Drawing.Point(26, 53)
        Me.tabc_principal.Name = "tabc_principal"
        Me.tabc_principal.SelectedIndex = 0
        Me.tabc_principal.Size = New System.Drawing.Size(1173, 604)
        Me.tabc_principal.TabIndex = 0
        Me.tabc_principal.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btn_punto_emision)
        Me.TabPage1.Controls.Add(Me.btn_ruc)
        Me.TabPage1.Controls.Add(Me.Label37)
        Me.TabPage1.Controls.Add(Me.Label35)
        Me.TabPage1.Controls.Add(Me.lbl_ruc_ws)
        Me.TabPage1.Controls.Add(Me.Label36)
        Me.TabPage1.Controls.Add(Me.btn_imprimir_listado)
        Me.TabPage1.Controls.Add(Me.lbl_nombre_ws)
        Me.TabPage1.Controls.Add(Me.lbl_cel_ws)
        Me.TabPage1.Controls.Add(Me.lbl_modifica_celular)
        Me.TabPage1.Controls.Add(Me.Label34)
        Me.TabPage1.Controls.Add(Me.btn_whatsapp)
        Me.TabPage1.Controls.Add(Me.btn_descarga_archivos)
        Me.TabPage1.Controls.Add(Me.btn_generar_aleatorios)
        Me.TabPage1.Controls.Add(Me.btn_azure)
        Me.TabPage1.Controls.Add(Me.btn_buscar_ci)
        Me.TabPage1.Controls.Add(Me.btn_3_meses)
        Me.TabPage1.Controls.Add(Me.btn_semana)
        Me.TabPage1.Controls.Add(Me.btn_hoy)
        Me.TabPage1.Controls.Add(Me.chk_ver_pdf_relacionado)
        Me.TabPage1.Controls.Add(Me.Web_presentar_pdf)
        Me.TabPage1.Controls.Add(Me.btn_eliminar)
        Me.TabPage1.Controls.Add(Me.btn_pruebas_produccion)
        Me.TabPage1.Controls.Add(Me.btn_exportar_xls)
        Me.TabPage1.Controls.Add(Me.lbl_ver_envisor)
        Me.TabPage1.Controls.Add(Me.btn_borrar_browser)
        Me.TabPage1.Controls.Add(Me.btn_centro_conocimiento)
        Me.TabPage1.Controls.Add(Me.lbl_numero_registros)
        Me.TabPage1.Controls.Add(Me.btn_subir_web)
        Me.TabPage1.Controls.Add(Me.btn_imprimir_ticket)
        Me.TabPage1.Controls.Add(Me.btn_generar_pdf)
        Me.TabPage1.Controls.Add(Me.btn_reenviar)
        Me.TabPage1.Controls.Add(Me.btn_autorizar_documento)
        Me.TabPage1.Controls.Add(Me.lbl_cmb_filtro_autorizados)
        Me.TabPage1.Controls.Add(Me.cmb_filtro_autorizados)
        Me.TabPage1.Controls.Add(Me.chk_actualizar_cada_revision)
        Me.TabPage1.Controls.Add(Me.lbl_estado_registro_actual)
        Me.TabPage1.Controls.Add(Me.lbl_etiqueta_estado_registro_actual)
        Me.TabPage1.Controls.Add(Me.lbl_directorio_empresa)
        Me.TabPage1.Controls.Add(Me.lbl_etiqueta_directorio)
        Me.TabPage1.Controls.Add(Me.lbl_nombre_odbc_empresa)
        Me.TabPage1.Controls.Add(Me.lbl_etiqueta_nombre_empresa)
        Me.TabPage1.Controls.Add(Me.cmb_ambiente)
        Me.TabPage1.Controls.Add(Me.lbl_etiqueta_ambiente)
        Me.TabPage1.Controls.Add(Me.cmb_tipo_documento)
        Me.TabPage1.Controls.Add(Me.lbl_tipo_documento)
        Me.TabPage1.Controls.Add(Me.btn_reenviar_email_cliente)
        Me.TabPage1.Controls.Add(Me.btn_enviar_documento__sri)
        Me.TabPage1.Controls.Add(Me.btn_visualizar_pdf)
        Me.TabPage1.Controls.Add(Me.btn_presentar_actualizar_listado)
        Me.TabPage1.Controls.Add(Me.dthasta)
        Me.TabPage1.Controls.Add(Me.lbl_fecha_desde)
        Me.TabPage1.Controls.Add(Me.dtdesde)
        Me.TabPage1.Controls.Add(Me.lbl_fecha_hasta)
        Me.TabPage1.Controls.Add(Me.Dgv_listado_documentos)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1165, 578)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Documentos electrónicos"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btn_punto_emision
        '
        Me.btn_punto_emision.Location = New System.Drawing.Point(825, 44)
        Me.btn_punto_emision.Name = "btn_punto_emision"
        Me.btn_punto_emision.Size = New System.Drawing.Size(82, 25)
        Me.btn_punto_emision.TabIndex = 168
        Me.btn_punto_emision.Text = "P. Emisión"
        Me.btn_punto_emision.UseVisualStyleBackColor = True
        '
        'btn_ruc
        '
        Me.btn_ruc.Location = New System.Drawing.Point(856, 14)
        Me.btn_ruc.Name = "btn_ruc"
        Me.btn_ruc.Size = New System.Drawing.Size(51, 25)
        Me.btn_ruc.TabIndex = 167
        Me.btn_ruc.Text = "Ruc"
        Me.btn_ruc.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(912, 74)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(267, 13)
        Me.Label37.TabIndex = 166
        Me.Label37.Text = "Para abrir Whatsapp presione el botón correspondiente"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(912, 90)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(373, 13)
        Me.Label35.TabIndex = 165
        Me.Label35.Text = "Para enviar un documento al Whatsapp u otra ubicación solo arrastre y suelte"
        '
        'lbl_ruc_ws
        '
        Me.lbl_ruc_ws.AutoSize = True
        Me.lbl_ruc_ws.Location = New System.Drawing.Point(1029, 18)
        Me.lbl_ruc_ws.Name = "lbl_ruc_ws"
        Me.lbl_ruc_ws.Size = New System.Drawing.Size(19, 13)
        Me.lbl_ruc_ws.TabIndex = 164
        Me.lbl_ruc_ws.Text = "nd"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(971, 18)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 163
        Me.Label36.Text = "Ruc/CI:"
        '
        'btn_imprimir_listado
        '
        Me.btn_imprimir_listado.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_imprimir_listado.Location = New System.Drawing.Point(204, 530)
        Me.btn_imprimir_listado.Name = "btn_imprimir_listado"
        Me.btn_imprimir_listado.Size = New System.Drawing.Size(46, 24)
        Me.btn_imprimir_listado.TabIndex = 162
        Me.btn_imprimir_listado.Text = "TKL"
        Me.btn_imprimir_listado.UseVisualStyleBackColor = True
        '
        'lbl_nombre_ws
        '
        Me.lbl_nombre_ws.AutoSize = True
        Me.lbl_nombre_ws.Location = New System.Drawing.Point(1029, 34)
        Me.lbl_nombre_ws.Name = "lbl_nombre_ws"
        Me.lbl_nombre_ws.Size = New System.Drawing.Size(19, 13)
        Me.lbl_nombre_ws.TabIndex = 161
        Me.lbl_nombre_ws.Text = "nd"
        '
        'lbl_cel_ws
        '
        Me.lbl_cel_ws.AutoSize = True
        Me.lbl_cel_ws.Location = New System.Drawing.Point(1029, 51)
        Me.lbl_cel_ws.Name = "lbl_cel_ws"
        Me.lbl_cel_ws.Size = New System.Drawing.Size(19, 13)
        Me.lbl_cel_ws.TabIndex = 160
        Me.lbl_cel_ws.Text = "nd"
        '
        'lbl_modifica_celular
        '
        Me.lbl_modifica_celular.AutoSize = True
        Me.lbl_modifica_celular.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_modifica_celular.ForeColor = System.Drawing.Color.Blue
        Me.lbl_modifica_celular.Location = New System.Drawing.Point(971, 51)
        Me.lbl_modifica_celular.Name = "lbl_modifica_celular"
        Me.lbl_modifica_celular.Size = New System.Drawing.Size(50, 13)
        Me.lbl_modifica_celular.TabIndex = 159
        Me.lbl_modifica_celular.Text = "Celular:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(970, 35)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(54, 13)
        Me.Label34.TabIndex = 158
        Me.Label34.Text = "Nombre:"
        '
        'btn_whatsapp
        '
        Me.btn_whatsapp.Enabled = False
        Me.btn_whatsapp.Image = My.Resources.Resources.whatsapp_peq
        Me.btn_whatsapp.Location = New System.Drawing.Point(915, 16)
        Me.btn_whatsapp.Name = "btn_whatsapp"
        Me.btn_whatsapp.Size = New System.Drawing.Size(50, 50)
        Me.btn_whatsapp.TabIndex = 157
        Me.btn_whatsapp.UseVisualStyleBackColor = True
        '
        'btn_descarga_archivos
        '
        Me.btn_descarga_archivos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_descarga_archivos.BackColor = System.Drawing.Color.Green
        Me.btn_descarga_archivos.ForeColor = System.Drawing.Color.White
        Me.btn_descarga_archivos.Location = New System.Drawing.Point(256, 529)
        Me.btn_descarga_archivos.Name = "btn_descarga_archivos"
        Me.btn_descarga_archivos.Size = New System.Drawing.Size(75, 25)
        Me.btn_descarga_archivos.TabIndex = 156
        Me.btn_descarga_archivos.Text = "Descargar"
        Me.btn_descarga_archivos.UseVisualStyleBackColor = False
        '
        'btn_generar_aleatorios
        '
        Me.btn_generar_aleatorios.Location = New System.Drawing.Point(782, 14)
        Me.btn_generar_aleatorios.Name = "btn_generar_aleatorios"
        Me.btn_generar_aleatorios.Size = New System.Drawing.Size(68, 25)
        Me.btn_generar_aleatorios.TabIndex = 155
        Me.btn_generar_aleatorios.Text = "Aleatorios"
        Me.btn_generar_aleatorios.UseVisualStyleBackColor = True
        '
        'btn_azure
        '
        Me.btn_azure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_azure.Location = New System.Drawing.Point(431, 530)
        Me.btn_azure.Name = "btn_azure"
        Me.btn_azure.Size = New System.Drawing.Size(70, 25)
        Me.btn_azure.TabIndex = 154
        Me.btn_azure.Text = "Azure MS"
        Me.btn_azure.UseVisualStyleBackColor = True
        Me.btn_azure.Visible = False
        '
        'btn_buscar_ci
        '
        Me.btn_buscar_ci.Location = New System.Drawing.Point(363, 50)
        Me.btn_buscar_ci.Name = "btn_buscar_ci"
        Me.btn_buscar_ci.Size = New System.Drawing.Size(93, 23)
        Me.btn_buscar_ci.TabIndex = 153
        Me.btn_buscar_ci.Text = "Busca CI RUC"
        Me.btn_buscar_ci.UseVisualStyleBackColor = True
        '
        'btn_3_meses
        '
        Me.btn_3_meses.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_3_meses.ForeColor = System.Drawing.Color.Black
        Me.btn_3_meses.Location = New System.Drawing.Point(317, 50)
        Me.btn_3_meses.Name = "btn_3_meses"
        Me.btn_3_meses.Size = New System.Drawing.Size(34, 23)
        Me.btn_3_meses.TabIndex = 152
        Me.btn_3_meses.Text = "3M"
        Me.btn_3_meses.UseVisualStyleBackColor = False
        '
        'btn_semana
        '
        Me.btn_semana.Location = New System.Drawing.Point(283, 50)
        Me.btn_semana.Name = "btn_semana"
        Me.btn_semana.Size = New System.Drawing.Size(34, 23)
        Me.btn_semana.TabIndex = 151
        Me.btn_semana.Text = "1S"
        Me.btn_semana.UseVisualStyleBackColor = True
        '
        'btn_hoy
        '
        Me.btn_hoy.Location = New System.Drawing.Point(249, 50)
        Me.btn_hoy.Name = "btn_hoy"
        Me.btn_hoy.Size = New System.Drawing.Size(34, 23)
        Me.btn_hoy.TabIndex = 150
        Me.btn_hoy.Text = "Hoy"
        Me.btn_hoy.UseVisualStyleBackColor = True
        '
        'chk_ver_pdf_relacionado
        '
        Me.chk_ver_pdf_relacionado.AutoSize = True
        Me.chk_ver_pdf_relacionado.Location = New System.Drawing.Point(711, 90)
        Me.chk_ver_pdf_relacionado.Name = "chk_ver_pdf_relacionado"
        Me.chk_ver_pdf_relacionado.Size = New System.Drawing.Size(119, 17)
        Me.chk_ver_pdf_relacionado.TabIndex = 149
        Me.chk_ver_pdf_relacionado.Text = "Ver Pdf relacionado"
        Me.chk_ver_pdf_relacionado.UseVisualStyleBackColor = True
        '
        'Web_presentar_pdf
        '
        Me.Web_presentar_pdf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Web_presentar_pdf.Location = New System.Drawing.Point(709, 112)
        Me.Web_presentar_pdf.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Web_presentar_pdf.Name = "Web_presentar_pdf"
        Me.Web_presentar_pdf.Size = New System.Drawing.Size(428, 379)
        Me.Web_presentar_pdf.TabIndex = 148
        Me.Web_presentar_pdf.Visible = False
        '
        'btn_eliminar
        '
        Me.btn_eliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_eliminar.BackColor = System.Drawing.Color.Red
        Me.btn_eliminar.ForeColor = System.Drawing.Color.White
        Me.btn_eliminar.Location = New System.Drawing.Point(1085, 530)
        Me.btn_eliminar.Name = "btn_eliminar"
        Me.btn_eliminar.Size = New System.Drawing.Size(62, 24)
        Me.btn_eliminar.TabIndex = 147
        Me.btn_eliminar.Text = "Eliminar"
        Me.btn_eliminar.UseVisualStyleBackColor = False
        '
        'btn_pruebas_produccion
        '
        Me.btn_pruebas_produccion.Location = New System.Drawing.Point(688, 44)
        Me.btn_pruebas_produccion.Name = "btn_pruebas_produccion"
        Me.btn_pruebas_produccion.Size = New System.Drawing.Size(131, 25)
        Me.btn_pruebas_produccion.TabIndex = 146
        Me.btn_pruebas_produccion.Text = "Convertir a Producción"
        Me.btn_pruebas_produccion.UseVisualStyleBackColor = True
        '
        'btn_exportar_xls
        '
        Me.btn_exportar_xls.Location = New System.Drawing.Point(688, 14)
        Me.btn_exportar_xls.Name = "btn_exportar_xls"
        Me.btn_exportar_xls.Size = New System.Drawing.Size(89, 25)
        Me.btn_exportar_xls.TabIndex = 145
        Me.btn_exportar_xls.Text = "Exportar XLS"
        Me.btn_exportar_xls.UseVisualStyleBackColor = True
        '
        'lbl_ver_envisor
        '
        Me.lbl_ver_envisor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_ver_envisor.AutoSize = True
        Me.lbl_ver_envisor.ForeColor = System.Drawing.Color.Blue
        Me.lbl_ver_envisor.Location = New System.Drawing.Point(14, 506)
        Me.lbl_ver_envisor.Name = "lbl_ver_envisor"
        Me.lbl_ver_envisor.Size = New System.Drawing.Size(185, 13)
        Me.lbl_ver_envisor.TabIndex = 144
        Me.lbl_ver_envisor.Text = "Click para ver XML firmado en el visor"
        '
        'btn_borrar_browser
        '
        Me.btn_borrar_browser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_borrar_browser.Location = New System.Drawing.Point(835, 501)
        Me.btn_borrar_browser.Name = "btn_borrar_browser"
        Me.btn_borrar_browser.Size = New System.Drawing.Size(98, 24)
        Me.btn_borrar_browser.TabIndex = 143
        Me.btn_borrar_browser.Text = "Otro Browser"
        Me.btn_borrar_browser.UseVisualStyleBackColor = True
        '
        'btn_centro_conocimiento
        '
        Me.btn_centro_conocimiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_centro_conocimiento.Location = New System.Drawing.Point(939, 501)
        Me.btn_centro_conocimiento.Name = "btn_centro_conocimiento"
        Me.btn_centro_conocimiento.Size = New System.Drawing.Size(208, 24)
        Me.btn_centro_conocimiento.TabIndex = 142
        Me.btn_centro_conocimiento.Text = "Centro de Conocimento FE"
        Me.btn_centro_conocimiento.UseVisualStyleBackColor = True
        '
        'lbl_numero_registros
        '
        Me.lbl_numero_registros.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_numero_registros.AutoSize = True
        Me.lbl_numero_registros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_numero_registros.Location = New System.Drawing.Point(698, 507)
        Me.lbl_numero_registros.Name = "lbl_numero_registros"
        Me.lbl_numero_registros.Size = New System.Drawing.Size(71, 13)
        Me.lbl_numero_registros.TabIndex = 141
        Me.lbl_numero_registros.Text = "Registros:0"
        '
        'btn_subir_web
        '
        Me.btn_subir_web.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_subir_web.Location = New System.Drawing.Point(999, 530)
        Me.btn_subir_web.Name = "btn_subir_web"
        Me.btn_subir_web.Size = New System.Drawing.Size(83, 24)
        Me.btn_subir_web.TabIndex = 140
        Me.btn_subir_web.Text = "Subir a WEB"
        Me.btn_subir_web.UseVisualStyleBackColor = True
        '
        'btn_imprimir_ticket
        '
        Me.btn_imprimir_ticket.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_imprimir_ticket.Location = New System.Drawing.Point(156, 530)
        Me.btn_imprimir_ticket.Name = "btn_imprimir_ticket"
        Me.btn_imprimir_ticket.Size = New System.Drawing.Size(46, 24)
        Me.btn_imprimir_ticket.TabIndex = 139
        Me.btn_imprimir_ticket.Text = "TCK"
        Me.btn_imprimir_ticket.UseVisualStyleBackColor = True
        '
        'btn_generar_pdf
        '
        Me.btn_generar_pdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_generar_pdf.Location = New System.Drawing.Point(76, 530)
        Me.btn_generar_pdf.Name = "btn_generar_pdf"
        Me.btn_generar_pdf.Size = New System.Drawing.Size(78, 24)
        Me.btn_generar_pdf.TabIndex = 138
        Me.btn_generar_pdf.Text = "Genera PDF"
        Me.btn_generar_pdf.UseVisualStyleBackColor = True
        '
        'btn_reenviar
        '
        Me.btn_reenviar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_reenviar.Location = New System.Drawing.Point(573, 530)
        Me.btn_reenviar.Name = "btn_reenviar"
        Me.btn_reenviar.Size = New System.Drawing.Size(186, 24)
        Me.btn_reenviar.TabIndex = 137
        Me.btn_reenviar.Text = "F4 Reenviar registro seleccionado"
        Me.btn_reenviar.UseVisualStyleBackColor = True
        '
        'btn_autorizar_documento
        '
        Me.btn_autorizar_documento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_autorizar_documento.Location = New System.Drawing.Point(507, 530)
        Me.btn_autorizar_documento.Name = "btn_autorizar_documento"
        Me.btn_autorizar_documento.Size = New System.Drawing.Size(60, 24)
        Me.btn_autorizar_documento.TabIndex = 136
        Me.btn_autorizar_documento.Text = "Autorizar documento SRI"
        Me.btn_autorizar_documento.UseVisualStyleBackColor = True
        Me.btn_autorizar_documento.Visible = False
        '
        'lbl_cmb_filtro_autorizados
        '
        Me.lbl_cmb_filtro_autorizados.AutoSize = True
        Me.lbl_cmb_filtro_autorizados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cmb_filtro_autorizados.ForeColor = System.Drawing.Color.Black
        Me.lbl_cmb_filtro_autorizados.Location = New System.Drawing.Point(261, 81)
        Me.lbl_cmb_filtro_autorizados.Name = "lbl_cmb_filtro_autorizados"
        Me.lbl_cmb_filtro_autorizados.Size = New System.Drawing.Size(102, 13)
        Me.lbl_cmb_filtro_autorizados.TabIndex = 135
        Me.lbl_cmb_filtro_autorizados.Text = "Autorizados SRI:"
        '
        'cmb_filtro_autorizados
        '
        Me.cmb_filtro_autorizados.FormattingEnabled = True
        Me.cmb_filtro_autorizados.Items.AddRange(New Object() {"SI", "NO", "Todos"})
        Me.cmb_filtro_autorizados.Location = New System.Drawing.Point(365, 77)
        Me.cmb_filtro_autorizados.Name = "cmb_filtro_autorizados"
        Me.cmb_filtro_autorizados.Size = New System.Drawing.Size(91, 21)
        Me.cmb_filtro_autorizados.TabIndex = 134
        Me.cmb_filtro_autorizados.Text = "NO"
        '
        'chk_actualizar_cada_revision
        '
        Me.chk_actualizar_cada_revision.AutoSize = True
        Me.chk_actualizar_cada_revision.Checked = True
        Me.chk_actualizar_cada_revision.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_actualizar_cada_revision.Location = New System.Drawing.Point(711, 73)
        Me.chk_actualizar_cada_revision.Name = "chk_actualizar_cada_revision"
        Me.chk_actualizar_cada_revision.Size = New System.Drawing.Size(171, 17)
        Me.chk_actualizar_cada_revision.TabIndex = 133
        Me.chk_actualizar_cada_revision.Text = "Actualizar listado cada revisión"
        Me.chk_actualizar_cada_revision.UseVisualStyleBackColor = True
        '
        'lbl_estado_registro_actual
        '
        Me.lbl_estado_registro_actual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_estado_registro_actual.AutoSize = True
        Me.lbl_estado_registro_actual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_estado_registro_actual.ForeColor = System.Drawing.Color.Black
        Me.lbl_estado_registro_actual.Location = New System.Drawing.Point(208, 560)
        Me.lbl_estado_registro_actual.Name = "lbl_estado_registro_actual"
        Me.lbl_estado_registro_actual.Size = New System.Drawing.Size(26, 13)
        Me.lbl_estado_registro_actual.TabIndex = 132
        Me.lbl_estado_registro_actual.Text = "s/d"
        '
        'lbl_etiqueta_estado_registro_actual
        '
        Me.lbl_etiqueta_estado_registro_actual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_etiqueta_estado_registro_actual.AutoSize = True
        Me.lbl_etiqueta_estado_registro_actual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_estado_registro_actual.ForeColor = System.Drawing.Color.Black
        Me.lbl_etiqueta_estado_registro_actual.Location = New System.Drawing.Point(13, 560)
        Me.lbl_etiqueta_estado_registro_actual.Name = "lbl_etiqueta_estado_registro_actual"
        Me.lbl_etiqueta_estado_registro_actual.Size = New System.Drawing.Size(189, 13)
        Me.lbl_etiqueta_estado_registro_actual.TabIndex = 131
        Me.lbl_etiqueta_estado_registro_actual.Text = "Detalle documento selecionado:"
        '
        'lbl_directorio_empresa
        '
        Me.lbl_directorio_empresa.AutoSize = True
        Me.lbl_directorio_empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_directorio_empresa.ForeColor = System.Drawing.Color.Black
        Me.lbl_directorio_empresa.Location = New System.Drawing.Point(345, 20)
        Me.lbl_directorio_empresa.Name = "lbl_directorio_empresa"
        Me.lbl_directorio_empresa.Size = New System.Drawing.Size(26, 13)
        Me.lbl_directorio_empresa.TabIndex = 130
        Me.lbl_directorio_empresa.Text = "s/n"
        '
        'lbl_etiqueta_directorio
        '
        Me.lbl_etiqueta_directorio.AutoSize = True
        Me.lbl_etiqueta_directorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_directorio.ForeColor = System.Drawing.Color.Black
        Me.lbl_etiqueta_directorio.Location = New System.Drawing.Point(273, 20)
        Me.lbl_etiqueta_directorio.Name = "lbl_etiqueta_directorio"
        Me.lbl_etiqueta_directorio.Size = New System.Drawing.Size(66, 13)
        Me.lbl_etiqueta_directorio.TabIndex = 129
        Me.lbl_etiqueta_directorio.Text = "Directorio:"
        '
        'lbl_nombre_odbc_empresa
        '
        Me.lbl_nombre_odbc_empresa.AutoSize = True
        Me.lbl_nombre_odbc_empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_nombre_odbc_empresa.ForeColor = System.Drawing.Color.Black
        Me.lbl_nombre_odbc_empresa.Location = New System.Drawing.Point(118, 20)
        Me.lbl_nombre_odbc_empresa.Name = "lbl_nombre_odbc_empresa"
        Me.lbl_nombre_odbc_empresa.Size = New System.Drawing.Size(26, 13)
        Me.lbl_nombre_odbc_empresa.TabIndex = 128
        Me.lbl_nombre_odbc_empresa.Text = "s/n"
        '
        'lbl_etiqueta_nombre_empresa
        '
        Me.lbl_etiqueta_nombre_empresa.AutoSize = True
        Me.lbl_etiqueta_nombre_empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_nombre_empresa.ForeColor = System.Drawing.Color.Black
        Me.lbl_etiqueta_nombre_empresa.Location = New System.Drawing.Point(13, 20)
        Me.lbl_etiqueta_nombre_empresa.Name = "lbl_etiqueta_nombre_empresa"
        Me.lbl_etiqueta_nombre_empresa.Size = New System.Drawing.Size(105, 13)
        Me.lbl_etiqueta_nombre_empresa.TabIndex = 127
        Me.lbl_etiqueta_nombre_empresa.Text = "Empresa (ODBC):"
        '
        'cmb_ambiente
        '
        Me.cmb_ambiente.FormattingEnabled = True
        Me.cmb_ambiente.Items.AddRange(New Object() {"Pruebas", "Produccion", "Todos"})
        Me.cmb_ambiente.Location = New System.Drawing.Point(566, 46)
        Me.cmb_ambiente.Name = "cmb_ambiente"
        Me.cmb_ambiente.Size = New System.Drawing.Size(116, 21)
        Me.cmb_ambiente.TabIndex = 126
        Me.cmb_ambiente.Text = "Todos"
        '
        'lbl_etiqueta_ambiente
        '
        Me.lbl_etiqueta_ambiente.AutoSize = True
        Me.lbl_etiqueta_ambiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_ambiente.ForeColor = System.Drawing.Color.Black
        Me.lbl_etiqueta_ambiente.Location = New System.Drawing.Point(479, 51)
        Me.lbl_etiqueta_ambiente.Name = "lbl_etiqueta_ambiente"
        Me.lbl_etiqueta_ambiente.Size = New System.Drawing.Size(63, 13)
        Me.lbl_etiqueta_ambiente.TabIndex = 125
        Me.lbl_etiqueta_ambiente.Text = "Ambiente:"
        '
        'cmb_tipo_documento
        '
        Me.cmb_tipo_documento.FormattingEnabled = True
        Me.cmb_tipo_documento.Items.AddRange(New Object() {"Factura", "Lcompra", "Retencion", "Retencion-lc", "Retencion-nv", "NC", "ND", "Guia", "Todos"})
        Me.cmb_tipo_documento.Location = New System.Drawing.Point(566, 77)
        Me.cmb_tipo_documento.Name = "cmb_tipo_documento"
        Me.cmb_tipo_documento.Size = New System.Drawing.Size(116, 21)
        Me.cmb_tipo_documento.TabIndex = 124
        Me.cmb_tipo_documento.Text = "Todos"
        '
        'lbl_tipo_documento
        '
        Me.lbl_tipo_documento.AutoSize = True
        Me.lbl_tipo_documento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tipo_documento.ForeColor = System.Drawing.Color.Black
        Me.lbl_tipo_documento.Location = New System.Drawing.Point(479, 81)
        Me.lbl_tipo_documento.Name = "lbl_tipo_documento"
        Me.lbl_tipo_documento.Size = New System.Drawing.Size(81, 13)
        Me.lbl_tipo_documento.TabIndex = 123
        Me.lbl_tipo_documento.Text = "Documentos:"
        '
        'btn_reenviar_email_cliente
        '
        Me.btn_reenviar_email_cliente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_reenviar_email_cliente.Location = New System.Drawing.Point(910, 530)
        Me.btn_reenviar_email_cliente.Name = "btn_reenviar_email_cliente"
        Me.btn_reenviar_email_cliente.Size = New System.Drawing.Size(86, 24)
        Me.btn_reenviar_email_cliente.TabIndex = 122
        Me.btn_reenviar_email_cliente.Text = "Reenviar email"
        Me.btn_reenviar_email_cliente.UseVisualStyleBackColor = True
        '
        'btn_enviar_documento__sri
        '
        Me.btn_enviar_documento__sri.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_enviar_documento__sri.Location = New System.Drawing.Point(762, 530)
        Me.btn_enviar_documento__sri.Name = "btn_enviar_documento__sri"
        Me.btn_enviar_documento__sri.Size = New System.Drawing.Size(145, 24)
        Me.btn_enviar_documento__sri.TabIndex = 120
        Me.btn_enviar_documento__sri.Text = "Enviar documento SRI"
        Me.btn_enviar_documento__sri.UseVisualStyleBackColor = True
        '
        'btn_visualizar_pdf
        '
        Me.btn_visualizar_pdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_visualizar_pdf.Location = New System.Drawing.Point(16, 530)
        Me.btn_visualizar_pdf.Name = "btn_visualizar_pdf"
        Me.btn_visualizar_pdf.Size = New System.Drawing.Size(58, 24)
        Me.btn_visualizar_pdf.TabIndex = 119
        Me.btn_visualizar_pdf.Text = "Ver PDF"
        Me.btn_visualizar_pdf.UseVisualStyleBackColor = True
        '
        'btn_presentar_actualizar_listado
        '
        Me.btn_presentar_actualizar_listado.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_presentar_actualizar_listado.Location = New System.Drawing.Point(482, 14)
        Me.btn_presentar_actualizar_listado.Name = "btn_presentar_actualizar_listado"
        Me.btn_presentar_actualizar_listado.Size = New System.Drawing.Size(200, 25)
        Me.btn_presentar_actualizar_listado.TabIndex = 116
        Me.btn_presentar_actualizar_listado.Text = "Presentar"
        Me.btn_presentar_actualizar_listado.UseVisualStyleBackColor = False
        '
        'dthasta
        '
        Me.dthasta.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dthasta.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dthasta.Location = New System.Drawing.Point(73, 77)
        Me.dthasta.Name = "dthasta"
        Me.dthasta.Size = New System.Drawing.Size(170, 20)
        Me.dthasta.TabIndex = 115
        '
        'lbl_fecha_desde
        '
        Me.lbl_fecha_desde.AutoSize = True
        Me.lbl_fecha_desde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_fecha_desde.ForeColor = System.Drawing.Color.Black
        Me.lbl_fecha_desde.Location = New System.Drawing.Point(13, 80)
        Me.lbl_fecha_desde.Name = "lbl_fecha_desde"
        Me.lbl_fecha_desde.Size = New System.Drawing.Size(44, 13)
        Me.lbl_fecha_desde.TabIndex = 114
        Me.lbl_fecha_desde.Text = "Hasta:"
        '
        'dtdesde
        '
        Me.dtdesde.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtdesde.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtdesde.Location = New System.Drawing.Point(73, 51)
        Me.dtdesde.Name = "dtdesde"
        Me.dtdesde.Size = New System.Drawing.Size(170, 20)
        Me.dtdesde.TabIndex = 113
        Me.dtdesde.Value = New Date(2019, 1, 17, 0, 0, 0, 0)
        '
        'lbl_fecha_hasta
        '
        Me.lbl_fecha_hasta.AutoSize = True
        Me.lbl_fecha_hasta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_fecha_hasta.ForeColor = System.Drawing.Color.Black
        Me.lbl_fecha_hasta.Location = New System.Drawing.Point(13, 55)
        Me.lbl_fecha_hasta.Name = "lbl_fecha_hasta"
        Me.lbl_fecha_hasta.Size = New System.Drawing.Size(47, 13)
        Me.lbl_fecha_hasta.TabIndex = 112
        Me.lbl_fecha_hasta.Text = "Desde:"
        '
        'Dgv_listado_documentos
        '
        Me.Dgv_listado_documentos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Dgv_listado_documentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv_listado_documentos.Location = New System.Drawing.Point(17, 109)
        Me.Dgv_listado_documentos.Name = "Dgv_listado_documentos"
        Me.Dgv_listado_documentos.Size = New System.Drawing.Size(432, 384)
        Me.Dgv_listado_documentos.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.web_guarda_empresa)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.tabc_configuraciones_varias)
        Me.TabPage2.Controls.Add(Me.btn_guardar_parametros)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1165, 578)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Configuración"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'web_guarda_empresa
        '
        Me.web_guarda_empresa.Location = New System.Drawing.Point(7, 435)
        Me.web_guarda_empresa.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web_guarda_empresa.Name = "web_guarda_empresa"
        Me.web_guarda_empresa.Size = New System.Drawing.Size(265, 47)
        Me.web_guarda_empresa.TabIndex = 240
        Me.web_guarda_empresa.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(690, 341)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(145, 13)
        Me.Label28.TabIndex = 239
        Me.Label28.Text = "soporte@cydatec.example"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(690, 327)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(133, 13)
        Me.Label27.TabIndex = 238
        Me.Label27.Text = "0990000000 :: 070000000"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(690, 313)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(138, 13)
        Me.Label26.TabIndex = 237
        Me.Label26.Text = "Soporte: Ing Juan Pérez"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(690, 299)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(130, 13)
        Me.Label25.TabIndex = 236
        Me.Label25.Text = "www.cydatec.example"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(690, 285)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 13)
        Me.Label24.TabIndex = 235
        Me.Label24.Text = "ZalvoTix-E"
        '
        'tabc_configuraciones_varias
        '
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage8)
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage3)
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage4)
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage5)
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage6)
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage12)
        Me.tabc_configuraciones_varias.Controls.Add(Me.TabPage10)
        Me.tabc_configuraciones_varias.Location = New System.Drawing.Point(6, 18)
        Me.tabc_configuraciones_varias.Name = "tabc_configuraciones_varias"
        Me.tabc_configuraciones_varias.SelectedIndex = 0
        Me.tabc_configuraciones_varias.Size = New System.Drawing.Size(630, 380)
        Me.tabc_configuraciones_varias.TabIndex = 233
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.btn_borrar_ejemplo)
        Me.TabPage8.Controls.Add(Me.btn_cargar_ejemplo)
        Me.TabPage8.Controls.Add(Me.txt_texto_agente_retencion)
        Me.TabPage8.Controls.Add(Me.lbl_agente_retencion)
        Me.TabPage8.Controls.Add(Me.txt_calificacion_artesanal)
        Me.TabPage8.Controls.Add(Me.Label41)
        Me.TabPage8.Controls.Add(Me.btn_access)
        Me.TabPage8.Controls.Add(Me.btn_revisar_fecha_firma)
        Me.TabPage8.Controls.Add(Me.Label30)
        Me.TabPage8.Controls.Add(Me.btn_respaldar_nube)
        Me.TabPage8.Controls.Add(Me.btn_iniciar_con_windows)
        Me.TabPage8.Controls.Add(Me.lbl_directorio_firma_path)
        Me.TabPage8.Controls.Add(Me.cmb_nombre_odbc_empresa)
        Me.TabPage8.Controls.Add(Me.btn_busca_odbcs)
        Me.TabPage8.Controls.Add(Me.btn_cargar_configuracion_de_archivo)
        Me.TabPage8.Controls.Add(Me.Chk_salir_sin_advertir)
        Me.TabPage8.Controls.Add(Me.btn_configura_firma_clave)
        Me.TabPage8.Controls.Add(Me.txt_clave_odbc)
        Me.TabPage8.Controls.Add(Me.lbl_txt_clave_odbc)
        Me.TabPage8.Controls.Add(Me.txt_nombre_sistema_relacionado)
        Me.TabPage8.Controls.Add(Me.lbl_cmb_facturacion_estatus)
        Me.TabPage8.Controls.Add(Me.lbl_txt_nombre_sistema_relacionado)
        Me.TabPage8.Controls.Add(Me.opt_pruebas)
        Me.TabPage8.Controls.Add(Me.txt_fecha_expiracion_firma)
        Me.TabPage8.Controls.Add(Me.opt_produccion)
        Me.TabPage8.Controls.Add(Me.lbl_txt_fecha_expiracion_firma)
        Me.TabPage8.Controls.Add(Me.lbl_opt_ambiente)
        Me.TabPage8.Controls.Add(Me.lbl_cmb_obligado_contabilidad)
        Me.TabPage8.Controls.Add(Me.cmb_obligado_contabilidad)
        Me.TabPage8.Controls.Add(Me.txt_directorio)
        Me.TabPage8.Controls.Add(Me.lbl_txt_directorio_firma)
        Me.TabPage8.Controls.Add(Me.lbl_txt_directorio)
        Me.TabPage8.Controls.Add(Me.cmb_facturacion_estatus)
        Me.TabPage8.Controls.Add(Me.btn_buscar_directorio_firma)
        Me.TabPage8.Controls.Add(Me.lbl_etiqueta_segundos)
        Me.TabPage8.Controls.Add(Me.txt_directorio_firma)
        Me.TabPage8.Controls.Add(Me.txt_segundos_de_espera)
        Me.TabPage8.Controls.Add(Me.lbl_cmb_tipo_empresa)
        Me.TabPage8.Controls.Add(Me.lbl_txt_segundos_de_espera)
        Me.TabPage8.Controls.Add(Me.cmb_tipo_empresa)
        Me.TabPage8.Controls.Add(Me.lbl_txt_nombre_empresa)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(622, 354)
        Me.TabPage8.TabIndex = 4
        Me.TabPage8.Text = "Empresa y parametros"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'btn_borrar_ejemplo
        '
        Me.btn_borrar_ejemplo.Location = New System.Drawing.Point(66, 283)
        Me.btn_borrar_ejemplo.Name = "btn_borrar_ejemplo"
        Me.btn_borrar_ejemplo.Size = New System.Drawing.Size(41, 23)
        Me.btn_borrar_ejemplo.TabIndex = 256
        Me.btn_borrar_ejemplo.Text = "No"
        Me.btn_borrar_ejemplo.UseVisualStyleBackColor = True
        '
        'btn_cargar_ejemplo
        '
        Me.btn_cargar_ejemplo.Location = New System.Drawing.Point(27, 283)
        Me.btn_cargar_ejemplo.Name = "btn_cargar_ejemplo"
        Me.btn_cargar_ejemplo.Size = New System.Drawing.Size(38, 23)
        Me.btn_cargar_ejemplo.TabIndex = 255
        Me.btn_cargar_ejemplo.Text = "Si"
        Me.btn_cargar_ejemplo.UseVisualStyleBackColor = True
        '
        'txt_texto_agente_retencion
        '
        Me.txt_texto_agente_retencion.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt_texto_agente_retencion.ForeColor = System.Drawing.Color.Black
        Me.txt_texto_agente_retencion.Location = New System.Drawing.Point(27, 262)
        Me.txt_texto_agente_retencion.Name = "txt_texto_agente_retencion"
        Me.txt_texto_agente_retencion.Size = New System.Drawing.Size(337, 20)
        Me.txt_texto_agente_retencion.TabIndex = 254
        Me.txt_texto_agente_retencion.Text = "Agente de retención según resolución NAC-DNCRASC20-00000001"
        '
        'lbl_agente_retencion
        '
        Me.lbl_agente_retencion.AutoSize = True
        Me.lbl_agente_retencion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_agente_retencion.Location = New System.Drawing.Point(24, 246)
        Me.lbl_agente_retencion.Name = "lbl_agente_retencion"
        Me.lbl_agente_retencion.Size = New System.Drawing.Size(108, 13)
        Me.lbl_agente_retencion.TabIndex = 253
        Me.lbl_agente_retencion.Text = "Agente retención:"
        '
        'txt_calificacion_artesanal
        '
        Me.txt_calificacion_artesanal.Location = New System.Drawing.Point(459, 189)
        Me.txt_calificacion_artesanal.Name = "txt_calificacion_artesanal"
        Me.txt_calificacion_artesanal.Size = New System.Drawing.Size(147, 20)
        Me.txt_calificacion_artesanal.TabIndex = 252
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(332, 193)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(121, 13)
        Me.Label41.TabIndex = 251
        Me.Label41.Text = "Calificación Artesanal #:"
        '
        'btn_access
        '
        Me.btn_access.BackColor = System.Drawing.Color.Red
        Me.btn_access.ForeColor = System.Drawing.Color.White
        Me.btn_access.Location = New System.Drawing.Point(540, 45)
        Me.btn_access.Name = "btn_access"
        Me.btn_access.Size = New System.Drawing.Size(66, 23)
        Me.btn_access.TabIndex = 250
        Me.btn_access.Text = "Access"
        Me.btn_access.UseVisualStyleBackColor = False
        '
        'btn_revisar_fecha_firma
        '
        Me.btn_revisar_fecha_firma.Location = New System.Drawing.Point(313, 316)
        Me.btn_revisar_fecha_firma.Name = "btn_revisar_fecha_firma"
        Me.btn_revisar_fecha_firma.Size = New System.Drawing.Size(26, 20)
        Me.btn_revisar_fecha_firma.TabIndex = 249
        Me.btn_revisar_fecha_firma.Text = "R"
        Me.btn_revisar_fecha_firma.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(171, 301)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(69, 13)
        Me.Label30.TabIndex = 248
        Me.Label30.Text = "dd/mm/aaaa"
        '
        'btn_respaldar_nube
        '
        Me.btn_respaldar_nube.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btn_respaldar_nube.ForeColor = System.Drawing.Color.White
        Me.btn_respaldar_nube.Location = New System.Drawing.Point(370, 247)
        Me.btn_respaldar_nube.Name = "btn_respaldar_nube"
        Me.btn_respaldar_nube.Size = New System.Drawing.Size(236, 26)
        Me.btn_respaldar_nube.TabIndex = 247
        Me.btn_respaldar_nube.Text = "Respaldar en la nube"
        Me.btn_respaldar_nube.UseVisualStyleBackColor = False
        '
        'btn_iniciar_con_windows
        '
        Me.btn_iniciar_con_windows.Location = New System.Drawing.Point(370, 275)
        Me.btn_iniciar_con_windows.Name = "btn_iniciar_con_windows"
        Me.btn_iniciar_con_windows.Size = New System.Drawing.Size(236, 24)
        Me.btn_iniciar_con_windows.TabIndex = 246
        Me.btn_iniciar_con_windows.Text = "Iniciar instancia con Windows"
        Me.btn_iniciar_con_windows.UseVisualStyleBackColor = True
        '
        'lbl_directorio_firma_path
        '
        Me.lbl_directorio_firma_path.AutoSize = True
        Me.lbl_directorio_firma_path.ForeColor = System.Drawing.Color.Blue
        Me.lbl_directorio_firma_path.Location = New System.Drawing.Point(37, 108)
        Me.lbl_directorio_firma_path.Name = "lbl_directorio_firma_path"
        Me.lbl_directorio_firma_path.Size = New System.Drawing.Size(104, 13)
        Me.lbl_directorio_firma_path.TabIndex = 245
        Me.lbl_directorio_firma_path.Text = "C:\ZalvoTix-E\firma\"
        '
        'cmb_nombre_odbc_empresa
        '
        Me.cmb_nombre_odbc_empresa.FormattingEnabled = True
        Me.cmb_nombre_odbc_empresa.Location = New System.Drawing.Point(147, 19)
        Me.cmb_nombre_odbc_empresa.Name = "cmb_nombre_odbc_empresa"
        Me.cmb_nombre_odbc_empresa.Size = New System.Drawing.Size(138, 21)
        Me.cmb_nombre_odbc_empresa.TabIndex = 244
        '
        'btn_busca_odbcs
        '
        Me.btn_busca_odbcs.Location = New System.Drawing.Point(287, 18)
        Me.btn_busca_odbcs.Name = "btn_busca_odbcs"
        Me.btn_busca_odbcs.Size = New System.Drawing.Size(46, 23)
        Me.btn_busca_odbcs.TabIndex = 243
        Me.btn_busca_odbcs.Text = "..."
        Me.btn_busca_odbcs.UseVisualStyleBackColor = True
        '
        'btn_cargar_configuracion_de_archivo
        '
        Me.btn_cargar_configuracion_de_archivo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_cargar_configuracion_de_archivo.ForeColor = System.Drawing.Color.White
        Me.btn_cargar_configuracion_de_archivo.Location = New System.Drawing.Point(369, 300)
        Me.btn_cargar_configuracion_de_archivo.Name = "btn_cargar_configuracion_de_archivo"
        Me.btn_cargar_configuracion_de_archivo.Size = New System.Drawing.Size(237, 26)
        Me.btn_cargar_configuracion_de_archivo.TabIndex = 242
        Me.btn_cargar_configuracion_de_archivo.Text = "Cargar configuración de archivo"
        Me.btn_cargar_configuracion_de_archivo.UseVisualStyleBackColor = False
        '
        'Chk_salir_sin_advertir
        '
        Me.Chk_salir_sin_advertir.AutoSize = True
        Me.Chk_salir_sin_advertir.Location = New System.Drawing.Point(370, 329)
        Me.Chk_salir_sin_advertir.Name = "Chk_salir_sin_advertir"
        Me.Chk_salir_sin_advertir.Size = New System.Drawing.Size(241, 17)
        Me.Chk_salir_sin_advertir.TabIndex = 241
        Me.Chk_salir_sin_advertir.Text = "Salir del sistema con mensaje de advertencia."
        Me.Chk_salir_sin_advertir.UseVisualStyleBackColor = True
        '
        'btn_configura_firma_clave
        '
        Me.btn_configura_firma_clave.Location = New System.Drawing.Point(410, 81)
        Me.btn_configura_firma_clave.Name = "btn_configura_firma_clave"
        Me.btn_configura_firma_clave.Size = New System.Drawing.Size(196, 23)
        Me.btn_configura_firma_clave.TabIndex = 240
        Me.btn_configura_firma_clave.Text = "Enlazar o renovar firma y clave"
        Me.btn_configura_firma_clave.UseVisualStyleBackColor = True
        '
        'txt_clave_odbc
        '
        Me.txt_clave_odbc.Location = New System.Drawing.Point(147, 44)
        Me.txt_clave_odbc.Name = "txt_clave_odbc"
        Me.txt_clave_odbc.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_clave_odbc.Size = New System.Drawing.Size(186, 20)
        Me.txt_clave_odbc.TabIndex = 239
        '
        'lbl_txt_clave_odbc
        '
        Me.lbl_txt_clave_odbc.AutoSize = True
        Me.lbl_txt_clave_odbc.Location = New System.Drawing.Point(62, 47)
        Me.lbl_txt_clave_odbc.Name = "lbl_txt_clave_odbc"
        Me.lbl_txt_clave_odbc.Size = New System.Drawing.Size(64, 13)
        Me.lbl_txt_clave_odbc.TabIndex = 238
        Me.lbl_txt_clave_odbc.Text = "Clave odbc:"
        '
        'txt_nombre_sistema_relacionado
        '
        Me.txt_nombre_sistema_relacionado.Location = New System.Drawing.Point(202, 83)
        Me.txt_nombre_sistema_relacionado.Name = "txt_nombre_sistema_relacionado"
        Me.txt_nombre_sistema_relacionado.Size = New System.Drawing.Size(202, 20)
        Me.txt_nombre_sistema_relacionado.TabIndex = 237
        '
        'lbl_cmb_facturacion_estatus
        '
        Me.lbl_cmb_facturacion_estatus.AutoSize = True
        Me.lbl_cmb_facturacion_estatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cmb_facturacion_estatus.ForeColor = System.Drawing.Color.Black
        Me.lbl_cmb_facturacion_estatus.Location = New System.Drawing.Point(21, 132)
        Me.lbl_cmb_facturacion_estatus.Name = "lbl_cmb_facturacion_estatus"
        Me.lbl_cmb_facturacion_estatus.Size = New System.Drawing.Size(186, 13)
        Me.lbl_cmb_facturacion_estatus.TabIndex = 213
        Me.lbl_cmb_facturacion_estatus.Text = "Facturación Electrónica Activa:"
        '
        'lbl_txt_nombre_sistema_relacionado
        '
        Me.lbl_txt_nombre_sistema_relacionado.AutoSize = True
        Me.lbl_txt_nombre_sistema_relacionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_nombre_sistema_relacionado.Location = New System.Drawing.Point(21, 86)
        Me.lbl_txt_nombre_sistema_relacionado.Name = "lbl_txt_nombre_sistema_relacionado"
        Me.lbl_txt_nombre_sistema_relacionado.Size = New System.Drawing.Size(175, 13)
        Me.lbl_txt_nombre_sistema_relacionado.TabIndex = 236
        Me.lbl_txt_nombre_sistema_relacionado.Text = "Directorio para firma y clave: "
        '
        'opt_pruebas
        '
        Me.opt_pruebas.AutoSize = True
        Me.opt_pruebas.ForeColor = System.Drawing.Color.Black
        Me.opt_pruebas.Location = New System.Drawing.Point(221, 160)
        Me.opt_pruebas.Name = "opt_pruebas"
        Me.opt_pruebas.Size = New System.Drawing.Size(79, 17)
        Me.opt_pruebas.TabIndex = 185
        Me.opt_pruebas.Text = "(1) Pruebas"
        Me.opt_pruebas.UseVisualStyleBackColor = True
        '
        'txt_fecha_expiracion_firma
        '
        Me.txt_fecha_expiracion_firma.Location = New System.Drawing.Point(169, 316)
        Me.txt_fecha_expiracion_firma.Name = "txt_fecha_expiracion_firma"
        Me.txt_fecha_expiracion_firma.Size = New System.Drawing.Size(141, 20)
        Me.txt_fecha_expiracion_firma.TabIndex = 235
        '
        'opt_produccion
        '
        Me.opt_produccion.AutoSize = True
        Me.opt_produccion.Checked = True
        Me.opt_produccion.ForeColor = System.Drawing.Color.Black
        Me.opt_produccion.Location = New System.Drawing.Point(310, 160)
        Me.opt_produccion.Name = "opt_produccion"
        Me.opt_produccion.Size = New System.Drawing.Size(94, 17)
        Me.opt_produccion.TabIndex = 186
        Me.opt_produccion.TabStop = True
        Me.opt_produccion.Text = "(2) Producción"
        Me.opt_produccion.UseVisualStyleBackColor = True
        '
        'lbl_txt_fecha_expiracion_firma
        '
        Me.lbl_txt_fecha_expiracion_firma.AutoSize = True
        Me.lbl_txt_fecha_expiracion_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_fecha_expiracion_firma.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_fecha_expiracion_firma.Location = New System.Drawing.Point(21, 319)
        Me.lbl_txt_fecha_expiracion_firma.Name = "lbl_txt_fecha_expiracion_firma"
        Me.lbl_txt_fecha_expiracion_firma.Size = New System.Drawing.Size(142, 13)
        Me.lbl_txt_fecha_expiracion_firma.TabIndex = 234
        Me.lbl_txt_fecha_expiracion_firma.Text = "Fecha de Exp. de firma:"
        '
        'lbl_opt_ambiente
        '
        Me.lbl_opt_ambiente.AutoSize = True
        Me.lbl_opt_ambiente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_opt_ambiente.ForeColor = System.Drawing.Color.Black
        Me.lbl_opt_ambiente.Location = New System.Drawing.Point(21, 162)
        Me.lbl_opt_ambiente.Name = "lbl_opt_ambiente"
        Me.lbl_opt_ambiente.Size = New System.Drawing.Size(163, 13)
        Me.lbl_opt_ambiente.TabIndex = 187
        Me.lbl_opt_ambiente.Text = "Ambiente Web service SRI:"
        '
        'lbl_cmb_obligado_contabilidad
        '
        Me.lbl_cmb_obligado_contabilidad.AutoSize = True
        Me.lbl_cmb_obligado_contabilidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cmb_obligado_contabilidad.ForeColor = System.Drawing.Color.Black
        Me.lbl_cmb_obligado_contabilidad.Location = New System.Drawing.Point(21, 192)
        Me.lbl_cmb_obligado_contabilidad.Name = "lbl_cmb_obligado_contabilidad"
        Me.lbl_cmb_obligado_contabilidad.Size = New System.Drawing.Size(135, 13)
        Me.lbl_cmb_obligado_contabilidad.TabIndex = 190
        Me.lbl_cmb_obligado_contabilidad.Text = "Obligado Contabilidad:"
        '
        'cmb_obligado_contabilidad
        '
        Me.cmb_obligado_contabilidad.FormattingEnabled = True
        Me.cmb_obligado_contabilidad.Items.AddRange(New Object() {"SI", "NO"})
        Me.cmb_obligado_contabilidad.Location = New System.Drawing.Point(221, 189)
        Me.cmb_obligado_contabilidad.Name = "cmb_obligado_contabilidad"
        Me.cmb_obligado_contabilidad.Size = New System.Drawing.Size(64, 21)
        Me.cmb_obligado_contabilidad.TabIndex = 191
        Me.cmb_obligado_contabilidad.Text = "NO"
        '
        'txt_directorio
        '
        Me.txt_directorio.Location = New System.Drawing.Point(540, 19)
        Me.txt_directorio.Name = "txt_directorio"
        Me.txt_directorio.Size = New System.Drawing.Size(66, 20)
        Me.txt_directorio.TabIndex = 231
        '
        'lbl_txt_directorio_firma
        '
        Me.lbl_txt_directorio_firma.AutoSize = True
        Me.lbl_txt_directorio_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_directorio_firma.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_directorio_firma.Location = New System.Drawing.Point(500, 160)
        Me.lbl_txt_directorio_firma.Name = "lbl_txt_directorio_firma"
        Me.lbl_txt_directorio_firma.Size = New System.Drawing.Size(55, 13)
        Me.lbl_txt_directorio_firma.TabIndex = 198
        Me.lbl_txt_directorio_firma.Text = "Carpeta "
        Me.lbl_txt_directorio_firma.Visible = False
        '
        'lbl_txt_directorio
        '
        Me.lbl_txt_directorio.AutoSize = True
        Me.lbl_txt_directorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_directorio.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_directorio.Location = New System.Drawing.Point(349, 22)
        Me.lbl_txt_directorio.Name = "lbl_txt_directorio"
        Me.lbl_txt_directorio.Size = New System.Drawing.Size(186, 13)
        Me.lbl_txt_directorio.TabIndex = 230
        Me.lbl_txt_directorio.Text = "Directorio de la empresa:  1 2 3"
        '
        'cmb_facturacion_estatus
        '
        Me.cmb_facturacion_estatus.FormattingEnabled = True
        Me.cmb_facturacion_estatus.Items.AddRange(New Object() {"SI", "NO"})
        Me.cmb_facturacion_estatus.Location = New System.Drawing.Point(228, 129)
        Me.cmb_facturacion_estatus.Name = "cmb_facturacion_estatus"
        Me.cmb_facturacion_estatus.Size = New System.Drawing.Size(57, 21)
        Me.cmb_facturacion_estatus.TabIndex = 212
        Me.cmb_facturacion_estatus.Text = "SI"
        '
        'btn_buscar_directorio_firma
        '
        Me.btn_buscar_directorio_firma.ForeColor = System.Drawing.Color.Black
        Me.btn_buscar_directorio_firma.Location = New System.Drawing.Point(586, 154)
        Me.btn_buscar_directorio_firma.Name = "btn_buscar_directorio_firma"
        Me.btn_buscar_directorio_firma.Size = New System.Drawing.Size(22, 23)
        Me.btn_buscar_directorio_firma.TabIndex = 216
        Me.btn_buscar_directorio_firma.Text = ".."
        Me.btn_buscar_directorio_firma.UseVisualStyleBackColor = True
        Me.btn_buscar_directorio_firma.Visible = False
        '
        'lbl_etiqueta_segundos
        '
        Me.lbl_etiqueta_segundos.AutoSize = True
        Me.lbl_etiqueta_segundos.ForeColor = System.Drawing.Color.Black
        Me.lbl_etiqueta_segundos.Location = New System.Drawing.Point(415, 132)
        Me.lbl_etiqueta_segundos.Name = "lbl_etiqueta_segundos"
        Me.lbl_etiqueta_segundos.Size = New System.Drawing.Size(133, 13)
        Me.lbl_etiqueta_segundos.TabIndex = 223
        Me.lbl_etiqueta_segundos.Text = "segundos (Minimo 30 seg)."
        '
        'txt_directorio_firma
        '
        Me.txt_directorio_firma.Location = New System.Drawing.Point(561, 157)
        Me.txt_directorio_firma.Name = "txt_directorio_firma"
        Me.txt_directorio_firma.Size = New System.Drawing.Size(19, 20)
        Me.txt_directorio_firma.TabIndex = 217
        Me.txt_directorio_firma.Text = "C:\ZalvoTix-E"
        Me.txt_directorio_firma.Visible = False
        '
        'txt_segundos_de_espera
        '
        Me.txt_segundos_de_espera.Location = New System.Drawing.Point(380, 129)
        Me.txt_segundos_de_espera.Name = "txt_segundos_de_espera"
        Me.txt_segundos_de_espera.Size = New System.Drawing.Size(29, 20)
        Me.txt_segundos_de_espera.TabIndex = 222
        Me.txt_segundos_de_espera.Text = "30"
        '
        'lbl_cmb_tipo_empresa
        '
        Me.lbl_cmb_tipo_empresa.AutoSize = True
        Me.lbl_cmb_tipo_empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cmb_tipo_empresa.ForeColor = System.Drawing.Color.Black
        Me.lbl_cmb_tipo_empresa.Location = New System.Drawing.Point(21, 222)
        Me.lbl_cmb_tipo_empresa.Name = "lbl_cmb_tipo_empresa"
        Me.lbl_cmb_tipo_empresa.Size = New System.Drawing.Size(135, 13)
        Me.lbl_cmb_tipo_empresa.TabIndex = 218
        Me.lbl_cmb_tipo_empresa.Text = "Tipo de contribuyente:"
        '
        'lbl_txt_segundos_de_espera
        '
        Me.lbl_txt_segundos_de_espera.AutoSize = True
        Me.lbl_txt_segundos_de_espera.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_segundos_de_espera.Location = New System.Drawing.Point(303, 132)
        Me.lbl_txt_segundos_de_espera.Name = "lbl_txt_segundos_de_espera"
        Me.lbl_txt_segundos_de_espera.Size = New System.Drawing.Size(70, 13)
        Me.lbl_txt_segundos_de_espera.TabIndex = 221
        Me.lbl_txt_segundos_de_espera.Text = "Revisar cada"
        '
        'cmb_tipo_empresa
        '
        Me.cmb_tipo_empresa.FormattingEnabled = True
        Me.cmb_tipo_empresa.Items.AddRange(New Object() {"ESPECIAL", "GENERAL", "RIMPE EMPRENDEDORES", "RIMPE NEGOCIOS POPULARES"})
        Me.cmb_tipo_empresa.Location = New System.Drawing.Point(221, 219)
        Me.cmb_tipo_empresa.Name = "cmb_tipo_empresa"
        Me.cmb_tipo_empresa.Size = New System.Drawing.Size(385, 21)
        Me.cmb_tipo_empresa.TabIndex = 219
        Me.cmb_tipo_empresa.Text = "GENERAL"
        '
        'lbl_txt_nombre_empresa
        '
        Me.lbl_txt_nombre_empresa.AutoSize = True
        Me.lbl_txt_nombre_empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_nombre_empresa.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_nombre_empresa.Location = New System.Drawing.Point(21, 22)
        Me.lbl_txt_nombre_empresa.Name = "lbl_txt_nombre_empresa"
        Me.lbl_txt_nombre_empresa.Size = New System.Drawing.Size(105, 13)
        Me.lbl_txt_nombre_empresa.TabIndex = 220
        Me.lbl_txt_nombre_empresa.Text = "Empresa (ODBC):"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.TabControl2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(622, 354)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "FTP Web Externa"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage13)
        Me.TabControl2.Controls.Add(Me.TabPage14)
        Me.TabControl2.Location = New System.Drawing.Point(13, 16)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(592, 319)
        Me.TabControl2.TabIndex = 243
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.Label39)
        Me.TabPage13.Controls.Add(Me.btn_probar_salida_ftp)
        Me.TabPage13.Controls.Add(Me.btn_activar_web_general)
        Me.TabPage13.Controls.Add(Me.Label29)
        Me.TabPage13.Controls.Add(Me.lbl_eti_http)
        Me.TabPage13.Controls.Add(Me.lbl_etiqueta_ftp_principal)
        Me.TabPage13.Controls.Add(Me.lbl_metodo_b)
        Me.TabPage13.Controls.Add(Me.lbl_txt_clave_ftp_dominio)
        Me.TabPage13.Controls.Add(Me.lbl_metodo_a)
        Me.TabPage13.Controls.Add(Me.txt_clave_ftp_dominio)
        Me.TabPage13.Controls.Add(Me.Lbl_cmb_metodo_ftp)
        Me.TabPage13.Controls.Add(Me.lbl_txt_ftp)
        Me.TabPage13.Controls.Add(Me.cmb_metodo_ftp)
        Me.TabPage13.Controls.Add(Me.txt_ftp_dominio)
        Me.TabPage13.Controls.Add(Me.txt_web_descarga)
        Me.TabPage13.Controls.Add(Me.lbl_txt_usuario_ftp_dominio)
        Me.TabPage13.Controls.Add(Me.lbl_txt_web_descarga)
        Me.TabPage13.Controls.Add(Me.txt_usuario_ftp_dominio)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(584, 293)
        Me.TabPage13.TabIndex = 0
        Me.TabPage13.Text = "Configuración"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(519, 54)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(21, 13)
        Me.Label39.TabIndex = 247
        Me.Label39.Text = "F1"
        '
        'btn_probar_salida_ftp
        '
        Me.btn_probar_salida_ftp.Location = New System.Drawing.Point(418, 88)
        Me.btn_probar_salida_ftp.Name = "btn_probar_salida_ftp"
        Me.btn_probar_salida_ftp.Size = New System.Drawing.Size(125, 23)
        Me.btn_probar_salida_ftp.TabIndex = 246
        Me.btn_probar_salida_ftp.Text = "Probar Salida FTP"
        Me.btn_probar_salida_ftp.UseVisualStyleBackColor = True
        '
        'btn_activar_web_general
        '
        Me.btn_activar_web_general.Location = New System.Drawing.Point(252, 88)
        Me.btn_activar_web_general.Name = "btn_activar_web_general"
        Me.btn_activar_web_general.Size = New System.Drawing.Size(162, 23)
        Me.btn_activar_web_general.TabIndex = 245
        Me.btn_activar_web_general.Text = "Activar web general..."
        Me.btn_activar_web_general.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(120, 163)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(392, 13)
        Me.Label29.TabIndex = 244
        Me.Label29.Text = "Formato de ejemplo:   www.cliente.example      www.servidor.example/sucursal"
        '
        'lbl_eti_http
        '
        Me.lbl_eti_http.AutoSize = True
        Me.lbl_eti_http.Location = New System.Drawing.Point(211, 143)
        Me.lbl_eti_http.Name = "lbl_eti_http"
        Me.lbl_eti_http.Size = New System.Drawing.Size(38, 13)
        Me.lbl_eti_http.TabIndex = 243
        Me.lbl_eti_http.Text = "http://"
        '
        'lbl_etiqueta_ftp_principal
        '
        Me.lbl_etiqueta_ftp_principal.AutoSize = True
        Me.lbl_etiqueta_ftp_principal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_ftp_principal.ForeColor = System.Drawing.Color.Black
        Me.lbl_etiqueta_ftp_principal.Location = New System.Drawing.Point(27, 19)
        Me.lbl_etiqueta_ftp_principal.Name = "lbl_etiqueta_ftp_principal"
        Me.lbl_etiqueta_ftp_principal.Size = New System.Drawing.Size(193, 13)
        Me.lbl_etiqueta_ftp_principal.TabIndex = 232
        Me.lbl_etiqueta_ftp_principal.Text = "Ftp para subir archivos a la web:"
        '
        'lbl_metodo_b
        '
        Me.lbl_metodo_b.AutoSize = True
        Me.lbl_metodo_b.Location = New System.Drawing.Point(200, 264)
        Me.lbl_metodo_b.Name = "lbl_metodo_b"
        Me.lbl_metodo_b.Size = New System.Drawing.Size(281, 13)
        Me.lbl_metodo_b.TabIndex = 242
        Me.lbl_metodo_b.Text = "Metodo B:  Mediante serialización de archivos y ftp normal"
        '
        'lbl_txt_clave_ftp_dominio
        '
        Me.lbl_txt_clave_ftp_dominio.AutoSize = True
        Me.lbl_txt_clave_ftp_dominio.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_clave_ftp_dominio.Location = New System.Drawing.Point(52, 106)
        Me.lbl_txt_clave_ftp_dominio.Name = "lbl_txt_clave_ftp_dominio"
        Me.lbl_txt_clave_ftp_dominio.Size = New System.Drawing.Size(37, 13)
        Me.lbl_txt_clave_ftp_dominio.TabIndex = 230
        Me.lbl_txt_clave_ftp_dominio.Text = "Clave:"
        '
        'lbl_metodo_a
        '
        Me.lbl_metodo_a.AutoSize = True
        Me.lbl_metodo_a.Location = New System.Drawing.Point(200, 239)
        Me.lbl_metodo_a.Name = "lbl_metodo_a"
        Me.lbl_metodo_a.Size = New System.Drawing.Size(247, 13)
        Me.lbl_metodo_a.TabIndex = 241
        Me.lbl_metodo_a.Text = "Metodo A:  Barra de progreso con Api de Windows"
        '
        'txt_clave_ftp_dominio
        '
        Me.txt_clave_ftp_dominio.Location = New System.Drawing.Point(121, 103)
        Me.txt_clave_ftp_dominio.Name = "txt_clave_ftp_dominio"
        Me.txt_clave_ftp_dominio.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_clave_ftp_dominio.Size = New System.Drawing.Size(102, 20)
        Me.txt_clave_ftp_dominio.TabIndex = 231
        '
        'Lbl_cmb_metodo_ftp
        '
        Me.Lbl_cmb_metodo_ftp.AutoSize = True
        Me.Lbl_cmb_metodo_ftp.Location = New System.Drawing.Point(52, 206)
        Me.Lbl_cmb_metodo_ftp.Name = "Lbl_cmb_metodo_ftp"
        Me.Lbl_cmb_metodo_ftp.Size = New System.Drawing.Size(66, 13)
        Me.Lbl_cmb_metodo_ftp.TabIndex = 240
        Me.Lbl_cmb_metodo_ftp.Text = "Método FTP"
        '
        'lbl_txt_ftp
        '
        Me.lbl_txt_ftp.AutoSize = True
        Me.lbl_txt_ftp.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_ftp.Location = New System.Drawing.Point(52, 54)
        Me.lbl_txt_ftp.Name = "lbl_txt_ftp"
        Me.lbl_txt_ftp.Size = New System.Drawing.Size(25, 13)
        Me.lbl_txt_ftp.TabIndex = 233
        Me.lbl_txt_ftp.Text = "Ftp:"
        Me.lbl_txt_ftp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb_metodo_ftp
        '
        Me.cmb_metodo_ftp.FormattingEnabled = True
        Me.cmb_metodo_ftp.Items.AddRange(New Object() {"A", "B"})
        Me.cmb_metodo_ftp.Location = New System.Drawing.Point(170, 203)
        Me.cmb_metodo_ftp.Name = "cmb_metodo_ftp"
        Me.cmb_metodo_ftp.Size = New System.Drawing.Size(51, 21)
        Me.cmb_metodo_ftp.TabIndex = 239
        Me.cmb_metodo_ftp.Text = "B"
        '
        'txt_ftp_dominio
        '
        Me.txt_ftp_dominio.Location = New System.Drawing.Point(121, 51)
        Me.txt_ftp_dominio.Name = "txt_ftp_dominio"
        Me.txt_ftp_dominio.Size = New System.Drawing.Size(392, 20)
        Me.txt_ftp_dominio.TabIndex = 234
        '
        'txt_web_descarga
        '
        Me.txt_web_descarga.Location = New System.Drawing.Point(255, 140)
        Me.txt_web_descarga.Name = "txt_web_descarga"
        Me.txt_web_descarga.Size = New System.Drawing.Size(288, 20)
        Me.txt_web_descarga.TabIndex = 238
        '
        'lbl_txt_usuario_ftp_dominio
        '
        Me.lbl_txt_usuario_ftp_dominio.AutoSize = True
        Me.lbl_txt_usuario_ftp_dominio.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_usuario_ftp_dominio.Location = New System.Drawing.Point(52, 80)
        Me.lbl_txt_usuario_ftp_dominio.Name = "lbl_txt_usuario_ftp_dominio"
        Me.lbl_txt_usuario_ftp_dominio.Size = New System.Drawing.Size(46, 13)
        Me.lbl_txt_usuario_ftp_dominio.TabIndex = 235
        Me.lbl_txt_usuario_ftp_dominio.Text = "Usuario:"
        '
        'lbl_txt_web_descarga
        '
        Me.lbl_txt_web_descarga.AutoSize = True
        Me.lbl_txt_web_descarga.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_web_descarga.Location = New System.Drawing.Point(52, 143)
        Me.lbl_txt_web_descarga.Name = "lbl_txt_web_descarga"
        Me.lbl_txt_web_descarga.Size = New System.Drawing.Size(151, 13)
        Me.lbl_txt_web_descarga.TabIndex = 237
        Me.lbl_txt_web_descarga.Text = "Web para revisión y descarga:"
        '
        'txt_usuario_ftp_dominio
        '
        Me.txt_usuario_ftp_dominio.Location = New System.Drawing.Point(121, 77)
        Me.txt_usuario_ftp_dominio.Name = "txt_usuario_ftp_dominio"
        Me.txt_usuario_ftp_dominio.Size = New System.Drawing.Size(102, 20)
        Me.txt_usuario_ftp_dominio.TabIndex = 236
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.lbl_conteo_total)
        Me.TabPage14.Controls.Add(Me.lbl_eti_de)
        Me.TabPage14.Controls.Add(Me.lbl_conteo_actual)
        Me.TabPage14.Controls.Add(Me.btn_revisar_todos)
        Me.TabPage14.Controls.Add(Me.WebBrowserRevision)
        Me.TabPage14.Controls.Add(Me.DGV_listado_para_revisar)
        Me.TabPage14.Controls.Add(Me.txt_registros_a_presentar)
        Me.TabPage14.Controls.Add(Me.btn_presentar)
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(584, 293)
        Me.TabPage14.TabIndex = 1
        Me.TabPage14.Text = "Revisión en web externa"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'lbl_conteo_total
        '
        Me.lbl_conteo_total.AutoSize = True
        Me.lbl_conteo_total.Location = New System.Drawing.Point(335, 22)
        Me.lbl_conteo_total.Name = "lbl_conteo_total"
        Me.lbl_conteo_total.Size = New System.Drawing.Size(13, 13)
        Me.lbl_conteo_total.TabIndex = 8
        Me.lbl_conteo_total.Text = "0"
        '
        'lbl_eti_de
        '
        Me.lbl_eti_de.AutoSize = True
        Me.lbl_eti_de.Location = New System.Drawing.Point(317, 22)
        Me.lbl_eti_de.Name = "lbl_eti_de"
        Me.lbl_eti_de.Size = New System.Drawing.Size(19, 13)
        Me.lbl_eti_de.TabIndex = 7
        Me.lbl_eti_de.Text = "de"
        '
        'lbl_conteo_actual
        '
        Me.lbl_conteo_actual.AutoSize = True
        Me.lbl_conteo_actual.Location = New System.Drawing.Point(288, 22)
        Me.lbl_conteo_actual.Name = "lbl_conteo_actual"
        Me.lbl_conteo_actual.Size = New System.Drawing.Size(13, 13)
        Me.lbl_conteo_actual.TabIndex = 6
        Me.lbl_conteo_actual.Text = "0"
        '
        'btn_revisar_todos
        '
        Me.btn_revisar_todos.Location = New System.Drawing.Point(413, 15)
        Me.btn_revisar_todos.Name = "btn_revisar_todos"
        Me.btn_revisar_todos.Size = New System.Drawing.Size(153, 23)
        Me.btn_revisar_todos.TabIndex = 5
        Me.btn_revisar_todos.Text = "Revisar todos"
        Me.btn_revisar_todos.UseVisualStyleBackColor = True
        Me.btn_revisar_todos.Visible = False
        '
        'WebBrowserRevision
        '
        Me.WebBrowserRevision.Location = New System.Drawing.Point(16, 243)
        Me.WebBrowserRevision.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserRevision.Name = "WebBrowserRevision"
        Me.WebBrowserRevision.Size = New System.Drawing.Size(550, 31)
        Me.WebBrowserRevision.TabIndex = 3
        '
        'DGV_listado_para_revisar
        '
        Me.DGV_listado_para_revisar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_listado_para_revisar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_listado_para_revisar.Location = New System.Drawing.Point(16, 48)
        Me.DGV_listado_para_revisar.Name = "DGV_listado_para_revisar"
        Me.DGV_listado_para_revisar.Size = New System.Drawing.Size(550, 189)
        Me.DGV_listado_para_revisar.TabIndex = 2
        '
        'txt_registros_a_presentar
        '
        Me.txt_registros_a_presentar.Location = New System.Drawing.Point(178, 17)
        Me.txt_registros_a_presentar.Name = "txt_registros_a_presentar"
        Me.txt_registros_a_presentar.Size = New System.Drawing.Size(31, 20)
        Me.txt_registros_a_presentar.TabIndex = 1
        Me.txt_registros_a_presentar.Text = "20"
        '
        'btn_presentar
        '
        Me.btn_presentar.Location = New System.Drawing.Point(16, 15)
        Me.btn_presentar.Name = "btn_presentar"
        Me.btn_presentar.Size = New System.Drawing.Size(156, 23)
        Me.btn_presentar.TabIndex = 0
        Me.btn_presentar.Text = "Presentar los ultimos registros"
        Me.btn_presentar.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.Label33)
        Me.TabPage4.Controls.Add(Me.txt_emails_reenvio_invisibles)
        Me.TabPage4.Controls.Add(Me.btn_prueba_envio)
        Me.TabPage4.Controls.Add(Me.lbl_ejemplo_multi_email)
        Me.TabPage4.Controls.Add(Me.lbl_indicaciones_multi_email)
        Me.TabPage4.Controls.Add(Me.btn_ejemplo_conf_marcaria)
        Me.TabPage4.Controls.Add(Me.btn_ejemplo_conf_office365)
        Me.TabPage4.Controls.Add(Me.chk_ssl_envio_email)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.txt_texto_email_personalizado)
        Me.TabPage4.Controls.Add(Me.txt_email)
        Me.TabPage4.Controls.Add(Me.lbl_txt_email)
        Me.TabPage4.Controls.Add(Me.lbl_configuracion_email)
        Me.TabPage4.Controls.Add(Me.lbl_txt_clave_email)
        Me.TabPage4.Controls.Add(Me.txt_clave_email)
        Me.TabPage4.Controls.Add(Me.txt_host_email)
        Me.TabPage4.Controls.Add(Me.lbl_txt_host)
        Me.TabPage4.Controls.Add(Me.txt_puerto_email)
        Me.TabPage4.Controls.Add(Me.lbl_txt_puerto)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(622, 354)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Email para envio de documentos"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(564, 54)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(39, 13)
        Me.Label40.TabIndex = 230
        Me.Label40.Text = "F1-F2"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(58, 317)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(167, 13)
        Me.Label33.TabIndex = 229
        Me.Label33.Text = "Emails de reenvio invisibles:"
        '
        'txt_emails_reenvio_invisibles
        '
        Me.txt_emails_reenvio_invisibles.Location = New System.Drawing.Point(231, 314)
        Me.txt_emails_reenvio_invisibles.Name = "txt_emails_reenvio_invisibles"
        Me.txt_emails_reenvio_invisibles.Size = New System.Drawing.Size(365, 20)
        Me.txt_emails_reenvio_invisibles.TabIndex = 228
        '
        'btn_prueba_envio
        '
        Me.btn_prueba_envio.Location = New System.Drawing.Point(284, 134)
        Me.btn_prueba_envio.Name = "btn_prueba_envio"
        Me.btn_prueba_envio.Size = New System.Drawing.Size(140, 23)
        Me.btn_prueba_envio.TabIndex = 227
        Me.btn_prueba_envio.Text = "Email de prueba"
        Me.btn_prueba_envio.UseVisualStyleBackColor = True
        Me.btn_prueba_envio.Visible = False
        '
        'lbl_ejemplo_multi_email
        '
        Me.lbl_ejemplo_multi_email.AutoSize = True
        Me.lbl_ejemplo_multi_email.Location = New System.Drawing.Point(60, 285)
        Me.lbl_ejemplo_multi_email.Name = "lbl_ejemplo_multi_email"
        Me.lbl_ejemplo_multi_email.Size = New System.Drawing.Size(325, 13)
        Me.lbl_ejemplo_multi_email.TabIndex = 226
        Me.lbl_ejemplo_multi_email.Text = "emailuno@hotmail.com;emaildos@yahoo.com;emailtres@gmail.com"
        '
        'lbl_indicaciones_multi_email
        '
        Me.lbl_indicaciones_multi_email.AutoSize = True
        Me.lbl_indicaciones_multi_email.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_indicaciones_multi_email.Location = New System.Drawing.Point(35, 265)
        Me.lbl_indicaciones_multi_email.Name = "lbl_indicaciones_multi_email"
        Me.lbl_indicaciones_multi_email.Size = New System.Drawing.Size(359, 13)
        Me.lbl_indicaciones_multi_email.TabIndex = 225
        Me.lbl_indicaciones_multi_email.Text = "Para enviar multiples emails se debe separarlos con ; ejemplo:"
        '
        'btn_ejemplo_conf_marcaria
        '
        Me.btn_ejemplo_conf_marcaria.BackColor = System.Drawing.Color.Blue
        Me.btn_ejemplo_conf_marcaria.ForeColor = System.Drawing.Color.White
        Me.btn_ejemplo_conf_marcaria.Location = New System.Drawing.Point(514, 163)
        Me.btn_ejemplo_conf_marcaria.Name = "btn_ejemplo_conf_marcaria"
        Me.btn_ejemplo_conf_marcaria.Size = New System.Drawing.Size(75, 23)
        Me.btn_ejemplo_conf_marcaria.TabIndex = 224
        Me.btn_ejemplo_conf_marcaria.Text = "Marcaria"
        Me.btn_ejemplo_conf_marcaria.UseVisualStyleBackColor = False
        '
        'btn_ejemplo_conf_office365
        '
        Me.btn_ejemplo_conf_office365.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_ejemplo_conf_office365.Location = New System.Drawing.Point(284, 163)
        Me.btn_ejemplo_conf_office365.Name = "btn_ejemplo_conf_office365"
        Me.btn_ejemplo_conf_office365.Size = New System.Drawing.Size(224, 23)
        Me.btn_ejemplo_conf_office365.TabIndex = 223
        Me.btn_ejemplo_conf_office365.Text = "Email Microsoft 365 Cydatec"
        Me.btn_ejemplo_conf_office365.UseVisualStyleBackColor = False
        '
        'chk_ssl_envio_email
        '
        Me.chk_ssl_envio_email.AutoSize = True
        Me.chk_ssl_envio_email.Checked = True
        Me.chk_ssl_envio_email.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ssl_envio_email.Location = New System.Drawing.Point(68, 167)
        Me.chk_ssl_envio_email.Name = "chk_ssl_envio_email"
        Me.chk_ssl_envio_email.Size = New System.Drawing.Size(209, 17)
        Me.chk_ssl_envio_email.TabIndex = 222
        Me.chk_ssl_envio_email.Text = "Enviar mediante SSL/TLS STARTTLS"
        Me.chk_ssl_envio_email.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(35, 210)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(88, 13)
        Me.Label21.TabIndex = 221
        Me.Label21.Text = "Texto para email:"
        '
        'txt_texto_email_personalizado
        '
        Me.txt_texto_email_personalizado.Location = New System.Drawing.Point(38, 230)
        Me.txt_texto_email_personalizado.Name = "txt_texto_email_personalizado"
        Me.txt_texto_email_personalizado.Size = New System.Drawing.Size(551, 20)
        Me.txt_texto_email_personalizado.TabIndex = 220
        Me.txt_texto_email_personalizado.Text = "Saludos adjuntamos a este mail su comprobante en formato PDF y XML, adicionalmente" &
    " le recordamos que la impresión del archivo PDF no posee validez tributaria y no " &
    "es necesario que lo imprima."
        '
        'txt_email
        '
        Me.txt_email.Location = New System.Drawing.Point(104, 50)
        Me.txt_email.Name = "txt_email"
        Me.txt_email.Size = New System.Drawing.Size(454, 20)
        Me.txt_email.TabIndex = 219
        '
        'lbl_txt_email
        '
        Me.lbl_txt_email.AutoSize = True
        Me.lbl_txt_email.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_email.Location = New System.Drawing.Point(35, 53)
        Me.lbl_txt_email.Name = "lbl_txt_email"
        Me.lbl_txt_email.Size = New System.Drawing.Size(32, 13)
        Me.lbl_txt_email.TabIndex = 218
        Me.lbl_txt_email.Text = "Email"
        Me.lbl_txt_email.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_configuracion_email
        '
        Me.lbl_configuracion_email.AutoSize = True
        Me.lbl_configuracion_email.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_configuracion_email.ForeColor = System.Drawing.Color.Black
        Me.lbl_configuracion_email.Location = New System.Drawing.Point(15, 15)
        Me.lbl_configuracion_email.Name = "lbl_configuracion_email"
        Me.lbl_configuracion_email.Size = New System.Drawing.Size(195, 13)
        Me.lbl_configuracion_email.TabIndex = 217
        Me.lbl_configuracion_email.Text = "Email para envio de documentos:"
        '
        'lbl_txt_clave_email
        '
        Me.lbl_txt_clave_email.AutoSize = True
        Me.lbl_txt_clave_email.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_clave_email.Location = New System.Drawing.Point(35, 131)
        Me.lbl_txt_clave_email.Name = "lbl_txt_clave_email"
        Me.lbl_txt_clave_email.Size = New System.Drawing.Size(34, 13)
        Me.lbl_txt_clave_email.TabIndex = 216
        Me.lbl_txt_clave_email.Text = "Clave"
        '
        'txt_clave_email
        '
        Me.txt_clave_email.Location = New System.Drawing.Point(104, 128)
        Me.txt_clave_email.Name = "txt_clave_email"
        Me.txt_clave_email.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_clave_email.Size = New System.Drawing.Size(95, 20)
        Me.txt_clave_email.TabIndex = 215
        '
        'txt_host_email
        '
        Me.txt_host_email.Location = New System.Drawing.Point(104, 102)
        Me.txt_host_email.Name = "txt_host_email"
        Me.txt_host_email.Size = New System.Drawing.Size(485, 20)
        Me.txt_host_email.TabIndex = 214
        Me.txt_host_email.Text = "smtp.office365.com"
        '
        'lbl_txt_host
        '
        Me.lbl_txt_host.AutoSize = True
        Me.lbl_txt_host.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_host.Location = New System.Drawing.Point(35, 106)
        Me.lbl_txt_host.Name = "lbl_txt_host"
        Me.lbl_txt_host.Size = New System.Drawing.Size(56, 13)
        Me.lbl_txt_host.TabIndex = 213
        Me.lbl_txt_host.Text = "Host email"
        '
        'txt_puerto_email
        '
        Me.txt_puerto_email.Location = New System.Drawing.Point(104, 76)
        Me.txt_puerto_email.Name = "txt_puerto_email"
        Me.txt_puerto_email.Size = New System.Drawing.Size(95, 20)
        Me.txt_puerto_email.TabIndex = 212
        Me.txt_puerto_email.Text = "587"
        '
        'lbl_txt_puerto
        '
        Me.lbl_txt_puerto.AutoSize = True
        Me.lbl_txt_puerto.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_puerto.Location = New System.Drawing.Point(35, 80)
        Me.lbl_txt_puerto.Name = "lbl_txt_puerto"
        Me.lbl_txt_puerto.Size = New System.Drawing.Size(38, 13)
        Me.lbl_txt_puerto.TabIndex = 211
        Me.lbl_txt_puerto.Text = "Puerto"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btn_busar_chrome)
        Me.TabPage5.Controls.Add(Me.lbl_txt_directorio_pdfs)
        Me.TabPage5.Controls.Add(Me.txt_directorio_pdfs)
        Me.TabPage5.Controls.Add(Me.btn_buscar_directorio_pdfs)
        Me.TabPage5.Controls.Add(Me.txt_directorio_firmadas)
        Me.TabPage5.Controls.Add(Me.btn_buscar_directorio_firmadas)
        Me.TabPage5.Controls.Add(Me.lbl_txt_directorio_autorizadas)
        Me.TabPage5.Controls.Add(Me.txt_directorio_autorizadas)
        Me.TabPage5.Controls.Add(Me.btn_buscar_directorio_autorizadas)
        Me.TabPage5.Controls.Add(Me.lbl_txt_acrobat_reader)
        Me.TabPage5.Controls.Add(Me.btn_buscar_acrobar_reader)
        Me.TabPage5.Controls.Add(Me.txt_acrobat_reader_ubicacion)
        Me.TabPage5.Controls.Add(Me.lbl_txt_directorio_firmadas)
        Me.TabPage5.Controls.Add(Me.lbl_directorios)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(622, 354)
        Me.TabPage5.TabIndex = 2
        Me.TabPage5.Text = "Directorios locales"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'btn_busar_chrome
        '
        Me.btn_busar_chrome.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btn_busar_chrome.Location = New System.Drawing.Point(505, 183)
        Me.btn_busar_chrome.Name = "btn_busar_chrome"
        Me.btn_busar_chrome.Size = New System.Drawing.Size(75, 23)
        Me.btn_busar_chrome.TabIndex = 218
        Me.btn_busar_chrome.Text = "Buscar"
        Me.btn_busar_chrome.UseVisualStyleBackColor = False
        '
        'lbl_txt_directorio_pdfs
        '
        Me.lbl_txt_directorio_pdfs.AutoSize = True
        Me.lbl_txt_directorio_pdfs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_directorio_pdfs.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_directorio_pdfs.Location = New System.Drawing.Point(40, 124)
        Me.lbl_txt_directorio_pdfs.Name = "lbl_txt_directorio_pdfs"
        Me.lbl_txt_directorio_pdfs.Size = New System.Drawing.Size(81, 13)
        Me.lbl_txt_directorio_pdfs.TabIndex = 215
        Me.lbl_txt_directorio_pdfs.Text = "Directorio PDFs"
        '
        'txt_directorio_pdfs
        '
        Me.txt_directorio_pdfs.Location = New System.Drawing.Point(210, 121)
        Me.txt_directorio_pdfs.Name = "txt_directorio_pdfs"
        Me.txt_directorio_pdfs.Size = New System.Drawing.Size(262, 20)
        Me.txt_directorio_pdfs.TabIndex = 216
        '
        'btn_buscar_directorio_pdfs
        '
        Me.btn_buscar_directorio_pdfs.ForeColor = System.Drawing.Color.Black
        Me.btn_buscar_directorio_pdfs.Location = New System.Drawing.Point(478, 119)
        Me.btn_buscar_directorio_pdfs.Name = "btn_buscar_directorio_pdfs"
        Me.btn_buscar_directorio_pdfs.Size = New System.Drawing.Size(22, 25)
        Me.btn_buscar_directorio_pdfs.TabIndex = 217
        Me.btn_buscar_directorio_pdfs.Text = ".."
        Me.btn_buscar_directorio_pdfs.UseVisualStyleBackColor = True
        '
        'txt_directorio_firmadas
        '
        Me.txt_directorio_firmadas.Location = New System.Drawing.Point(210, 47)
        Me.txt_directorio_firmadas.Name = "txt_directorio_firmadas"
        Me.txt_directorio_firmadas.Size = New System.Drawing.Size(262, 20)
        Me.txt_directorio_firmadas.TabIndex = 192
        '
        'btn_buscar_directorio_firmadas
        '
        Me.btn_buscar_directorio_firmadas.ForeColor = System.Drawing.Color.Black
        Me.btn_buscar_directorio_firmadas.Location = New System.Drawing.Point(478, 45)
        Me.btn_buscar_directorio_firmadas.Name = "btn_buscar_directorio_firmadas"
        Me.btn_buscar_directorio_firmadas.Size = New System.Drawing.Size(22, 23)
        Me.btn_buscar_directorio_firmadas.TabIndex = 193
        Me.btn_buscar_directorio_firmadas.Text = ".."
        Me.btn_buscar_directorio_firmadas.UseVisualStyleBackColor = True
        '
        'lbl_txt_directorio_autorizadas
        '
        Me.lbl_txt_directorio_autorizadas.AutoSize = True
        Me.lbl_txt_directorio_autorizadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_directorio_autorizadas.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_directorio_autorizadas.Location = New System.Drawing.Point(40, 76)
        Me.lbl_txt_directorio_autorizadas.Name = "lbl_txt_directorio_autorizadas"
        Me.lbl_txt_directorio_autorizadas.Size = New System.Drawing.Size(134, 13)
        Me.lbl_txt_directorio_autorizadas.TabIndex = 194
        Me.lbl_txt_directorio_autorizadas.Text = "Directorio XML autorizados"
        '
        'txt_directorio_autorizadas
        '
        Me.txt_directorio_autorizadas.Location = New System.Drawing.Point(210, 73)
        Me.txt_directorio_autorizadas.Name = "txt_directorio_autorizadas"
        Me.txt_directorio_autorizadas.Size = New System.Drawing.Size(262, 20)
        Me.txt_directorio_autorizadas.TabIndex = 195
        '
        'btn_buscar_directorio_autorizadas
        '
        Me.btn_buscar_directorio_autorizadas.ForeColor = System.Drawing.Color.Black
        Me.btn_buscar_directorio_autorizadas.Location = New System.Drawing.Point(478, 71)
        Me.btn_buscar_directorio_autorizadas.Name = "btn_buscar_directorio_autorizadas"
        Me.btn_buscar_directorio_autorizadas.Size = New System.Drawing.Size(22, 23)
        Me.btn_buscar_directorio_autorizadas.TabIndex = 196
        Me.btn_buscar_directorio_autorizadas.Text = ".."
        Me.btn_buscar_directorio_autorizadas.UseVisualStyleBackColor = True
        '
        'lbl_txt_acrobat_reader
        '
        Me.lbl_txt_acrobat_reader.AutoSize = True
        Me.lbl_txt_acrobat_reader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_acrobat_reader.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_acrobat_reader.Location = New System.Drawing.Point(40, 169)
        Me.lbl_txt_acrobat_reader.Name = "lbl_txt_acrobat_reader"
        Me.lbl_txt_acrobat_reader.Size = New System.Drawing.Size(220, 13)
        Me.lbl_txt_acrobat_reader.TabIndex = 199
        Me.lbl_txt_acrobat_reader.Text = "Google Chrome o Acrobat Reader Ejecutable"
        '
        'btn_buscar_acrobar_reader
        '
        Me.btn_buscar_acrobar_reader.Location = New System.Drawing.Point(478, 183)
        Me.btn_buscar_acrobar_reader.Name = "btn_buscar_acrobar_reader"
        Me.btn_buscar_acrobar_reader.Size = New System.Drawing.Size(22, 23)
        Me.btn_buscar_acrobar_reader.TabIndex = 200
        Me.btn_buscar_acrobar_reader.Text = "..."
        Me.btn_buscar_acrobar_reader.UseVisualStyleBackColor = True
        '
        'txt_acrobat_reader_ubicacion
        '
        Me.txt_acrobat_reader_ubicacion.Location = New System.Drawing.Point(43, 185)
        Me.txt_acrobat_reader_ubicacion.Name = "txt_acrobat_reader_ubicacion"
        Me.txt_acrobat_reader_ubicacion.Size = New System.Drawing.Size(429, 20)
        Me.txt_acrobat_reader_ubicacion.TabIndex = 201
        '
        'lbl_txt_directorio_firmadas
        '
        Me.lbl_txt_directorio_firmadas.AutoSize = True
        Me.lbl_txt_directorio_firmadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_directorio_firmadas.ForeColor = System.Drawing.Color.Black
        Me.lbl_txt_directorio_firmadas.Location = New System.Drawing.Point(40, 50)
        Me.lbl_txt_directorio_firmadas.Name = "lbl_txt_directorio_firmadas"
        Me.lbl_txt_directorio_firmadas.Size = New System.Drawing.Size(119, 13)
        Me.lbl_txt_directorio_firmadas.TabIndex = 211
        Me.lbl_txt_directorio_firmadas.Text = "Directorio XML firmados"
        '
        'lbl_directorios
        '
        Me.lbl_directorios.AutoSize = True
        Me.lbl_directorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_directorios.ForeColor = System.Drawing.Color.Black
        Me.lbl_directorios.Location = New System.Drawing.Point(15, 15)
        Me.lbl_directorios.Name = "lbl_directorios"
        Me.lbl_directorios.Size = New System.Drawing.Size(141, 13)
        Me.lbl_directorios.TabIndex = 214
        Me.lbl_directorios.Text = "Directorios por defecto:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.TabControl1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(622, 354)
        Me.TabPage6.TabIndex = 3
        Me.TabPage6.Text = "PDF"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.tab_configura_pdf)
        Me.TabControl1.Controls.Add(Me.tab_ticketera)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Location = New System.Drawing.Point(13, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(589, 326)
        Me.TabControl1.TabIndex = 201
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.pic_logo)
        Me.TabPage11.Controls.Add(Me.lbl_logo_en_texto)
        Me.TabPage11.Controls.Add(Me.lbl_indica_porte)
        Me.TabPage11.Controls.Add(Me.lbl_ejemplo)
        Me.TabPage11.Controls.Add(Me.lbl_logo_para_pdf)
        Me.TabPage11.Controls.Add(Me.pic_ejemplo_logo)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(581, 300)
        Me.TabPage11.TabIndex = 0
        Me.TabPage11.Text = "Logo PDF"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'pic_logo
        '
        Me.pic_logo.BackColor = System.Drawing.Color.White
        Me.pic_logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_logo.Image = CType(resources.GetObject("pic_logo.Image"), System.Drawing.Image)
        Me.pic_logo.Location = New System.Drawing.Point(37, 66)
        Me.pic_logo.Name = "pic_logo"
        Me.pic_logo.Size = New System.Drawing.Size(250, 185)
        Me.pic_logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_logo.TabIndex = 188
        Me.pic_logo.TabStop = False
        '
        'lbl_logo_en_texto
        '
        Me.lbl_logo_en_texto.AutoSize = True
        Me.lbl_logo_en_texto.Location = New System.Drawing.Point(34, 46)
        Me.lbl_logo_en_texto.Name = "lbl_logo_en_texto"
        Me.lbl_logo_en_texto.Size = New System.Drawing.Size(27, 13)
        Me.lbl_logo_en_texto.TabIndex = 200
        Me.lbl_logo_en_texto.Text = "S/D"
        '
        'lbl_indica_porte
        '
        Me.lbl_indica_porte.AutoSize = True
        Me.lbl_indica_porte.Location = New System.Drawing.Point(113, 254)
        Me.lbl_indica_porte.Name = "lbl_indica_porte"
        Me.lbl_indica_porte.Size = New System.Drawing.Size(90, 13)
        Me.lbl_indica_porte.TabIndex = 197
        Me.lbl_indica_porte.Text = "470 x 210 Pixeles"
        '
        'lbl_ejemplo
        '
        Me.lbl_ejemplo.AutoSize = True
        Me.lbl_ejemplo.Location = New System.Drawing.Point(291, 254)
        Me.lbl_ejemplo.Name = "lbl_ejemplo"
        Me.lbl_ejemplo.Size = New System.Drawing.Size(44, 13)
        Me.lbl_ejemplo.TabIndex = 199
        Me.lbl_ejemplo.Text = "Ejemplo"
        '
        'lbl_logo_para_pdf
        '
        Me.lbl_logo_para_pdf.AutoSize = True
        Me.lbl_logo_para_pdf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_logo_para_pdf.ForeColor = System.Drawing.Color.Black
        Me.lbl_logo_para_pdf.Location = New System.Drawing.Point(34, 27)
        Me.lbl_logo_para_pdf.Name = "lbl_logo_para_pdf"
        Me.lbl_logo_para_pdf.Size = New System.Drawing.Size(118, 13)
        Me.lbl_logo_para_pdf.TabIndex = 189
        Me.lbl_logo_para_pdf.Text = "Logo de la empresa"
        '
        'pic_ejemplo_logo
        '
        Me.pic_ejemplo_logo.BackColor = System.Drawing.Color.White
        Me.pic_ejemplo_logo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_ejemplo_logo.Image = CType(resources.GetObject("pic_ejemplo_logo.Image"), System.Drawing.Image)
        Me.pic_ejemplo_logo.Location = New System.Drawing.Point(294, 144)
        Me.pic_ejemplo_logo.Name = "pic_ejemplo_logo"
        Me.pic_ejemplo_logo.Size = New System.Drawing.Size(236, 107)
        Me.pic_ejemplo_logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_ejemplo_logo.TabIndex = 198
        Me.pic_ejemplo_logo.TabStop = False
        '
        'tab_configura_pdf
        '
        Me.tab_configura_pdf.Controls.Add(Me.chk_reducir_fuente_descripcion_pdf)
        Me.tab_configura_pdf.Controls.Add(Me.txt_cortar_caracteres_descripcion_pdf)
        Me.tab_configura_pdf.Controls.Add(Me.lbl_cortar_caracteres_descripcion_pdf)
        Me.tab_configura_pdf.Controls.Add(Me.chk_incluir_descargo_informe_crediticio)
        Me.tab_configura_pdf.Controls.Add(Me.txt_texto_informe_crediticio)
        Me.tab_configura_pdf.Controls.Add(Me.lbl_txt_texto_informe_crediticio)
        Me.tab_configura_pdf.Controls.Add(Me.Label23)
        Me.tab_configura_pdf.Controls.Add(Me.cmb_numero_decimales_en_precio)
        Me.tab_configura_pdf.Controls.Add(Me.chk_incluir_unidades_en_descripcion)
        Me.tab_configura_pdf.Controls.Add(Me.Label22)
        Me.tab_configura_pdf.Controls.Add(Me.txt_campo_codigo_alterno)
        Me.tab_configura_pdf.Controls.Add(Me.txt_texto_debo_pagare)
        Me.tab_configura_pdf.Controls.Add(Me.Label20)
        Me.tab_configura_pdf.Controls.Add(Me.txt_texto_email_envio_retenciones)
        Me.tab_configura_pdf.Controls.Add(Me.Label19)
        Me.tab_configura_pdf.Controls.Add(Me.Label12)
        Me.tab_configura_pdf.Controls.Add(Me.Label11)
        Me.tab_configura_pdf.Controls.Add(Me.Label10)
        Me.tab_configura_pdf.Controls.Add(Me.Label9)
        Me.tab_configura_pdf.Controls.Add(Me.Label8)
        Me.tab_configura_pdf.Controls.Add(Me.chk_incluir_descripcion_pdf)
        Me.tab_configura_pdf.Location = New System.Drawing.Point(4, 22)
        Me.tab_configura_pdf.Name = "tab_configura_pdf"
        Me.tab_configura_pdf.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_configura_pdf.Size = New System.Drawing.Size(581, 300)
        Me.tab_configura_pdf.TabIndex = 1
        Me.tab_configura_pdf.Text = "Campos adicionales"
        Me.tab_configura_pdf.UseVisualStyleBackColor = True
        '
        'chk_reducir_fuente_descripcion_pdf
        '
        Me.chk_reducir_fuente_descripcion_pdf.AutoSize = True
        Me.chk_reducir_fuente_descripcion_pdf.Location = New System.Drawing.Point(378, 92)
        Me.chk_reducir_fuente_descripcion_pdf.Name = "chk_reducir_fuente_descripcion_pdf"
        Me.chk_reducir_fuente_descripcion_pdf.Size = New System.Drawing.Size(189, 17)
        Me.chk_reducir_fuente_descripcion_pdf.TabIndex = 20
        Me.chk_reducir_fuente_descripcion_pdf.Text = "Reducir Fuente descripcion en pdf"
        Me.chk_reducir_fuente_descripcion_pdf.UseVisualStyleBackColor = True
        '
        'txt_cortar_caracteres_descripcion_pdf
        '
        Me.txt_cortar_caracteres_descripcion_pdf.Location = New System.Drawing.Point(518, 70)
        Me.txt_cortar_caracteres_descripcion_pdf.Name = "txt_cortar_caracteres_descripcion_pdf"
        Me.txt_cortar_caracteres_descripcion_pdf.Size = New System.Drawing.Size(41, 20)
        Me.txt_cortar_caracteres_descripcion_pdf.TabIndex = 19
        Me.txt_cortar_caracteres_descripcion_pdf.Text = "100"
        '
        'lbl_cortar_caracteres_descripcion_pdf
        '
        Me.lbl_cortar_caracteres_descripcion_pdf.AutoSize = True
        Me.lbl_cortar_caracteres_descripcion_pdf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_cortar_caracteres_descripcion_pdf.Location = New System.Drawing.Point(375, 73)
        Me.lbl_cortar_caracteres_descripcion_pdf.Name = "lbl_cortar_caracteres_descripcion_pdf"
        Me.lbl_cortar_caracteres_descripcion_pdf.Size = New System.Drawing.Size(138, 13)
        Me.lbl_cortar_caracteres_descripcion_pdf.TabIndex = 18
        Me.lbl_cortar_caracteres_descripcion_pdf.Text = "Cortar descripción PDF"
        '
        'chk_incluir_descargo_informe_crediticio
        '
        Me.chk_incluir_descargo_informe_crediticio.AutoSize = True
        Me.chk_incluir_descargo_informe_crediticio.Location = New System.Drawing.Point(189, 234)
        Me.chk_incluir_descargo_informe_crediticio.Name = "chk_incluir_descargo_informe_crediticio"
        Me.chk_incluir_descargo_informe_crediticio.Size = New System.Drawing.Size(177, 17)
        Me.chk_incluir_descargo_informe_crediticio.TabIndex = 17
        Me.chk_incluir_descargo_informe_crediticio.Text = "Incluir en la factura el descargo."
        Me.chk_incluir_descargo_informe_crediticio.UseVisualStyleBackColor = True
        '
        'txt_texto_informe_crediticio
        '
        Me.txt_texto_informe_crediticio.Location = New System.Drawing.Point(189, 213)
        Me.txt_texto_informe_crediticio.Name = "txt_texto_informe_crediticio"
        Me.txt_texto_informe_crediticio.Size = New System.Drawing.Size(370, 20)
        Me.txt_texto_informe_crediticio.TabIndex = 16
        Me.txt_texto_informe_crediticio.Text = resources.GetString("txt_texto_informe_crediticio.Text")
        '
        'lbl_txt_texto_informe_crediticio
        '
        Me.lbl_txt_texto_informe_crediticio.AutoSize = True
        Me.lbl_txt_texto_informe_crediticio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_texto_informe_crediticio.Location = New System.Drawing.Point(21, 216)
        Me.lbl_txt_texto_informe_crediticio.Name = "lbl_txt_texto_informe_crediticio"
        Me.lbl_txt_texto_informe_crediticio.Size = New System.Drawing.Size(166, 13)
        Me.lbl_txt_texto_informe_crediticio.TabIndex = 15
        Me.lbl_txt_texto_informe_crediticio.Text = "Descargo informe crediticio:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(382, 277)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(140, 13)
        Me.Label23.TabIndex = 14
        Me.Label23.Text = "Decimales en precio unitario"
        '
        'cmb_numero_decimales_en_precio
        '
        Me.cmb_numero_decimales_en_precio.FormattingEnabled = True
        Me.cmb_numero_decimales_en_precio.Items.AddRange(New Object() {"2", "3", "4", "5", "6"})
        Me.cmb_numero_decimales_en_precio.Location = New System.Drawing.Point(528, 273)
        Me.cmb_numero_decimales_en_precio.Name = "cmb_numero_decimales_en_precio"
        Me.cmb_numero_decimales_en_precio.Size = New System.Drawing.Size(31, 21)
        Me.cmb_numero_decimales_en_precio.TabIndex = 13
        Me.cmb_numero_decimales_en_precio.Text = "2"
        '
        'chk_incluir_unidades_en_descripcion
        '
        Me.chk_incluir_unidades_en_descripcion.AutoSize = True
        Me.chk_incluir_unidades_en_descripcion.Location = New System.Drawing.Point(24, 276)
        Me.chk_incluir_unidades_en_descripcion.Name = "chk_incluir_unidades_en_descripcion"
        Me.chk_incluir_unidades_en_descripcion.Size = New System.Drawing.Size(154, 17)
        Me.chk_incluir_unidades_en_descripcion.TabIndex = 12
        Me.chk_incluir_unidades_en_descripcion.Text = "Unidades en la descripción"
        Me.chk_incluir_unidades_en_descripcion.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(313, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(130, 13)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Campo codigo alterno"
        '
        'txt_campo_codigo_alterno
        '
        Me.txt_campo_codigo_alterno.Location = New System.Drawing.Point(446, 17)
        Me.txt_campo_codigo_alterno.Name = "txt_campo_codigo_alterno"
        Me.txt_campo_codigo_alterno.Size = New System.Drawing.Size(113, 20)
        Me.txt_campo_codigo_alterno.TabIndex = 10
        '
        'txt_texto_debo_pagare
        '
        Me.txt_texto_debo_pagare.Location = New System.Drawing.Point(116, 187)
        Me.txt_texto_debo_pagare.Name = "txt_texto_debo_pagare"
        Me.txt_texto_debo_pagare.Size = New System.Drawing.Size(443, 20)
        Me.txt_texto_debo_pagare.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 190)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(94, 13)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Debo y pagaré:"
        '
        'txt_texto_email_envio_retenciones
        '
        Me.txt_texto_email_envio_retenciones.Location = New System.Drawing.Point(164, 161)
        Me.txt_texto_email_envio_retenciones.Name = "txt_texto_email_envio_retenciones"
        Me.txt_texto_email_envio_retenciones.Size = New System.Drawing.Size(395, 20)
        Me.txt_texto_email_envio_retenciones.TabIndex = 7
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(21, 164)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(131, 13)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "Envio de retenciones:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(44, 134)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(328, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "factura cortado cada linea 120 caracteres máximo y máximo 2 lineas"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(42, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(353, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Descripción de la factura: Esto es un texto de prueba que va al final de la"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(21, 101)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Para dos lineas:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(39, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(253, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Campo1+Campo2+Campor+Campo4+Campo5+........"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(347, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "En la descripción de la factura debe ir para multiples lineas:"
        '
        'chk_incluir_descripcion_pdf
        '
        Me.chk_incluir_descripcion_pdf.AutoSize = True
        Me.chk_incluir_descripcion_pdf.Location = New System.Drawing.Point(24, 17)
        Me.chk_incluir_descripcion_pdf.Name = "chk_incluir_descripcion_pdf"
        Me.chk_incluir_descripcion_pdf.Size = New System.Drawing.Size(206, 17)
        Me.chk_incluir_descripcion_pdf.TabIndex = 0
        Me.chk_incluir_descripcion_pdf.Text = "Incluir descripción al final de la factura"
        Me.chk_incluir_descripcion_pdf.UseVisualStyleBackColor = True
        '
        'tab_ticketera
        '
        Me.tab_ticketera.Controls.Add(Me.btn_actualizar_impresoras)
        Me.tab_ticketera.Controls.Add(Me.Chk_imprimir_solo_texto_tck)
        Me.tab_ticketera.Controls.Add(Me.chk_mostrar_mensaje_cada_impresion)
        Me.tab_ticketera.Controls.Add(Me.txt_reemplazar_webdescarga_por)
        Me.tab_ticketera.Controls.Add(Me.lbl_txt_reemplazar_webdescarga_por)
        Me.tab_ticketera.Controls.Add(Me.txt_caracteres_en_descripcion)
        Me.tab_ticketera.Controls.Add(Me.lbl_txt_caracteres_en_descripcion)
        Me.tab_ticketera.Controls.Add(Me.txt_copias_ticketera)
        Me.tab_ticketera.Controls.Add(Me.Label_txt_copias_ticketera)
        Me.tab_ticketera.Controls.Add(Me.label_cmb_listado_impresoras)
        Me.tab_ticketera.Controls.Add(Me.cmb_listado_impresoras)
        Me.tab_ticketera.Controls.Add(Me.txt_lineas_despues_impresion)
        Me.tab_ticketera.Controls.Add(Me.label_txt_lineas_despues_impresion)
        Me.tab_ticketera.Controls.Add(Me.cmb_tamaño_fuente_ticketera)
        Me.tab_ticketera.Controls.Add(Me.cmb_fuente_ticketera)
        Me.tab_ticketera.Controls.Add(Me.label_cmb_fuente_ticketera)
        Me.tab_ticketera.Controls.Add(Me.label_cmb_tamaño_fuente_ticketera)
        Me.tab_ticketera.Controls.Add(Me.txt_margen_izq_ticketera)
        Me.tab_ticketera.Controls.Add(Me.label_txt_margen_izq_ticketera)
        Me.tab_ticketera.Location = New System.Drawing.Point(4, 22)
        Me.tab_ticketera.Name = "tab_ticketera"
        Me.tab_ticketera.Size = New System.Drawing.Size(581, 300)
        Me.tab_ticketera.TabIndex = 2
        Me.tab_ticketera.Text = "Formato Ticketera"
        Me.tab_ticketera.UseVisualStyleBackColor = True
        '
        'btn_actualizar_impresoras
        '
        Me.btn_actualizar_impresoras.Location = New System.Drawing.Point(493, 188)
        Me.btn_actualizar_impresoras.Name = "btn_actualizar_impresoras"
        Me.btn_actualizar_impresoras.Size = New System.Drawing.Size(61, 23)
        Me.btn_actualizar_impresoras.TabIndex = 18
        Me.btn_actualizar_impresoras.Text = "Actualizar"
        Me.btn_actualizar_impresoras.UseVisualStyleBackColor = True
        '
        'Chk_imprimir_solo_texto_tck
        '
        Me.Chk_imprimir_solo_texto_tck.AutoSize = True
        Me.Chk_imprimir_solo_texto_tck.Location = New System.Drawing.Point(267, 92)
        Me.Chk_imprimir_solo_texto_tck.Name = "Chk_imprimir_solo_texto_tck"
        Me.Chk_imprimir_solo_texto_tck.Size = New System.Drawing.Size(159, 17)
        Me.Chk_imprimir_solo_texto_tck.TabIndex = 17
        Me.Chk_imprimir_solo_texto_tck.Text = "Imprimir solo Texto Genérico"
        Me.Chk_imprimir_solo_texto_tck.UseVisualStyleBackColor = True
        '
        'chk_mostrar_mensaje_cada_impresion
        '
        Me.chk_mostrar_mensaje_cada_impresion.AutoSize = True
        Me.chk_mostrar_mensaje_cada_impresion.Checked = True
        Me.chk_mostrar_mensaje_cada_impresion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_mostrar_mensaje_cada_impresion.Location = New System.Drawing.Point(285, 226)
        Me.chk_mostrar_mensaje_cada_impresion.Name = "chk_mostrar_mensaje_cada_impresion"
        Me.chk_mostrar_mensaje_cada_impresion.Size = New System.Drawing.Size(213, 17)
        Me.chk_mostrar_mensaje_cada_impresion.TabIndex = 16
        Me.chk_mostrar_mensaje_cada_impresion.Text = "Mostrar mensaje en cada impresión (+1)"
        Me.chk_mostrar_mensaje_cada_impresion.UseVisualStyleBackColor = True
        '
        'txt_reemplazar_webdescarga_por
        '
        Me.txt_reemplazar_webdescarga_por.Location = New System.Drawing.Point(259, 257)
        Me.txt_reemplazar_webdescarga_por.Name = "txt_reemplazar_webdescarga_por"
        Me.txt_reemplazar_webdescarga_por.Size = New System.Drawing.Size(295, 20)
        Me.txt_reemplazar_webdescarga_por.TabIndex = 15
        '
        'lbl_txt_reemplazar_webdescarga_por
        '
        Me.lbl_txt_reemplazar_webdescarga_por.AutoSize = True
        Me.lbl_txt_reemplazar_webdescarga_por.Location = New System.Drawing.Point(30, 260)
        Me.lbl_txt_reemplazar_webdescarga_por.Name = "lbl_txt_reemplazar_webdescarga_por"
        Me.lbl_txt_reemplazar_webdescarga_por.Size = New System.Drawing.Size(223, 13)
        Me.lbl_txt_reemplazar_webdescarga_por.TabIndex = 14
        Me.lbl_txt_reemplazar_webdescarga_por.Text = "En el ticket reemplazar  web de descarga por:"
        '
        'txt_caracteres_en_descripcion
        '
        Me.txt_caracteres_en_descripcion.Location = New System.Drawing.Point(193, 157)
        Me.txt_caracteres_en_descripcion.Name = "txt_caracteres_en_descripcion"
        Me.txt_caracteres_en_descripcion.Size = New System.Drawing.Size(66, 20)
        Me.txt_caracteres_en_descripcion.TabIndex = 13
        Me.txt_caracteres_en_descripcion.Text = "40"
        '
        'lbl_txt_caracteres_en_descripcion
        '
        Me.lbl_txt_caracteres_en_descripcion.AutoSize = True
        Me.lbl_txt_caracteres_en_descripcion.Location = New System.Drawing.Point(30, 160)
        Me.lbl_txt_caracteres_en_descripcion.Name = "lbl_txt_caracteres_en_descripcion"
        Me.lbl_txt_caracteres_en_descripcion.Size = New System.Drawing.Size(133, 13)
        Me.lbl_txt_caracteres_en_descripcion.TabIndex = 12
        Me.lbl_txt_caracteres_en_descripcion.Text = "Caracteres en descripción:"
        '
        'txt_copias_ticketera
        '
        Me.txt_copias_ticketera.Location = New System.Drawing.Point(213, 224)
        Me.txt_copias_ticketera.Name = "txt_copias_ticketera"
        Me.txt_copias_ticketera.Size = New System.Drawing.Size(46, 20)
        Me.txt_copias_ticketera.TabIndex = 11
        Me.txt_copias_ticketera.Text = "1"
        '
        'Label_txt_copias_ticketera
        '
        Me.Label_txt_copias_ticketera.AutoSize = True
        Me.Label_txt_copias_ticketera.Location = New System.Drawing.Point(30, 227)
        Me.Label_txt_copias_ticketera.Name = "Label_txt_copias_ticketera"
        Me.Label_txt_copias_ticketera.Size = New System.Drawing.Size(164, 13)
        Me.Label_txt_copias_ticketera.TabIndex = 10
        Me.Label_txt_copias_ticketera.Text = "Numero de copias para ticketera:"
        '
        'label_cmb_listado_impresoras
        '
        Me.label_cmb_listado_impresoras.AutoSize = True
        Me.label_cmb_listado_impresoras.Location = New System.Drawing.Point(30, 194)
        Me.label_cmb_listado_impresoras.Name = "label_cmb_listado_impresoras"
        Me.label_cmb_listado_impresoras.Size = New System.Drawing.Size(108, 13)
        Me.label_cmb_listado_impresoras.TabIndex = 9
        Me.label_cmb_listado_impresoras.Text = "Enviar a la impresora:"
        '
        'cmb_listado_impresoras
        '
        Me.cmb_listado_impresoras.FormattingEnabled = True
        Me.cmb_listado_impresoras.Location = New System.Drawing.Point(213, 190)
        Me.cmb_listado_impresoras.Name = "cmb_listado_impresoras"
        Me.cmb_listado_impresoras.Size = New System.Drawing.Size(274, 21)
        Me.cmb_listado_impresoras.TabIndex = 8
        '
        'txt_lineas_despues_impresion
        '
        Me.txt_lineas_despues_impresion.Location = New System.Drawing.Point(193, 124)
        Me.txt_lineas_despues_impresion.Name = "txt_lineas_despues_impresion"
        Me.txt_lineas_despues_impresion.Size = New System.Drawing.Size(66, 20)
        Me.txt_lineas_despues_impresion.TabIndex = 7
        Me.txt_lineas_despues_impresion.Text = "1"
        '
        'label_txt_lineas_despues_impresion
        '
        Me.label_txt_lineas_despues_impresion.AutoSize = True
        Me.label_txt_lineas_despues_impresion.Location = New System.Drawing.Point(30, 127)
        Me.label_txt_lineas_despues_impresion.Name = "label_txt_lineas_despues_impresion"
        Me.label_txt_lineas_despues_impresion.Size = New System.Drawing.Size(150, 13)
        Me.label_txt_lineas_despues_impresion.TabIndex = 6
        Me.label_txt_lineas_despues_impresion.Text = "Lineas a añadir antes de corte"
        '
        'cmb_tamaño_fuente_ticketera
        '
        Me.cmb_tamaño_fuente_ticketera.FormattingEnabled = True
        Me.cmb_tamaño_fuente_ticketera.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"})
        Me.cmb_tamaño_fuente_ticketera.Location = New System.Drawing.Point(159, 90)
        Me.cmb_tamaño_fuente_ticketera.Name = "cmb_tamaño_fuente_ticketera"
        Me.cmb_tamaño_fuente_ticketera.Size = New System.Drawing.Size(100, 21)
        Me.cmb_tamaño_fuente_ticketera.TabIndex = 5
        Me.cmb_tamaño_fuente_ticketera.Text = "8"
        '
        'cmb_fuente_ticketera
        '
        Me.cmb_fuente_ticketera.FormattingEnabled = True
        Me.cmb_fuente_ticketera.Location = New System.Drawing.Point(159, 56)
        Me.cmb_fuente_ticketera.Name = "cmb_fuente_ticketera"
        Me.cmb_fuente_ticketera.Size = New System.Drawing.Size(395, 21)
        Me.cmb_fuente_ticketera.TabIndex = 4
        '
        'label_cmb_fuente_ticketera
        '
        Me.label_cmb_fuente_ticketera.AutoSize = True
        Me.label_cmb_fuente_ticketera.Location = New System.Drawing.Point(30, 60)
        Me.label_cmb_fuente_ticketera.Name = "label_cmb_fuente_ticketera"
        Me.label_cmb_fuente_ticketera.Size = New System.Drawing.Size(83, 13)
        Me.label_cmb_fuente_ticketera.TabIndex = 3
        Me.label_cmb_fuente_ticketera.Text = "Fuente del texto"
        '
        'label_cmb_tamaño_fuente_ticketera
        '
        Me.label_cmb_tamaño_fuente_ticketera.AutoSize = True
        Me.label_cmb_tamaño_fuente_ticketera.Location = New System.Drawing.Point(30, 94)
        Me.label_cmb_tamaño_fuente_ticketera.Name = "label_cmb_tamaño_fuente_ticketera"
        Me.label_cmb_tamaño_fuente_ticketera.Size = New System.Drawing.Size(105, 13)
        Me.label_cmb_tamaño_fuente_ticketera.TabIndex = 2
        Me.label_cmb_tamaño_fuente_ticketera.Text = "Tamaño de la fuente"
        '
        'txt_margen_izq_ticketera
        '
        Me.txt_margen_izq_ticketera.Location = New System.Drawing.Point(159, 23)
        Me.txt_margen_izq_ticketera.Name = "txt_margen_izq_ticketera"
        Me.txt_margen_izq_ticketera.Size = New System.Drawing.Size(100, 20)
        Me.txt_margen_izq_ticketera.TabIndex = 1
        Me.txt_margen_izq_ticketera.Text = "0"
        '
        'label_txt_margen_izq_ticketera
        '
        Me.label_txt_margen_izq_ticketera.AutoSize = True
        Me.label_txt_margen_izq_ticketera.Location = New System.Drawing.Point(30, 26)
        Me.label_txt_margen_izq_ticketera.Name = "label_txt_margen_izq_ticketera"
        Me.label_txt_margen_izq_ticketera.Size = New System.Drawing.Size(89, 13)
        Me.label_txt_margen_izq_ticketera.TabIndex = 0
        Me.label_txt_margen_izq_ticketera.Text = "Margen Izquierdo"
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.rb_formato_factura_sri_tablas)
        Me.TabPage15.Controls.Add(Me.rb_formato_factura_alterno)
        Me.TabPage15.Controls.Add(Me.rb_formato_factura_sri)
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(581, 300)
        Me.TabPage15.TabIndex = 3
        Me.TabPage15.Text = "Formato base para factura"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'rb_formato_factura_sri_tablas
        '
        Me.rb_formato_factura_sri_tablas.AutoSize = True
        Me.rb_formato_factura_sri_tablas.Location = New System.Drawing.Point(38, 92)
        Me.rb_formato_factura_sri_tablas.Name = "rb_formato_factura_sri_tablas"
        Me.rb_formato_factura_sri_tablas.Size = New System.Drawing.Size(136, 17)
        Me.rb_formato_factura_sri_tablas.TabIndex = 2
        Me.rb_formato_factura_sri_tablas.Text = "Formato SRI con tablas"
        Me.rb_formato_factura_sri_tablas.UseVisualStyleBackColor = True
        '
        'rb_formato_factura_alterno
        '
        Me.rb_formato_factura_alterno.AutoSize = True
        Me.rb_formato_factura_alterno.Location = New System.Drawing.Point(38, 128)
        Me.rb_formato_factura_alterno.Name = "rb_formato_factura_alterno"
        Me.rb_formato_factura_alterno.Size = New System.Drawing.Size(101, 17)
        Me.rb_formato_factura_alterno.TabIndex = 1
        Me.rb_formato_factura_alterno.Text = "Formato alterno "
        Me.rb_formato_factura_alterno.UseVisualStyleBackColor = True
        '
        'rb_formato_factura_sri
        '
        Me.rb_formato_factura_sri.AutoSize = True
        Me.rb_formato_factura_sri.Checked = True
        Me.rb_formato_factura_sri.Location = New System.Drawing.Point(38, 54)
        Me.rb_formato_factura_sri.Name = "rb_formato_factura_sri"
        Me.rb_formato_factura_sri.Size = New System.Drawing.Size(84, 17)
        Me.rb_formato_factura_sri.TabIndex = 0
        Me.rb_formato_factura_sri.TabStop = True
        Me.rb_formato_factura_sri.Text = "Formato SRI"
        Me.rb_formato_factura_sri.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.Button2)
        Me.TabPage12.Controls.Add(Me.Button1)
        Me.TabPage12.Controls.Add(Me.txt_clave_con_digito_verificador)
        Me.TabPage12.Controls.Add(Me.Label18)
        Me.TabPage12.Controls.Add(Me.Label17)
        Me.TabPage12.Controls.Add(Me.Label16)
        Me.TabPage12.Controls.Add(Me.txt_digito_verificador)
        Me.TabPage12.Controls.Add(Me.txt_clave_sin_digito_verificador)
        Me.TabPage12.Controls.Add(Me.Label15)
        Me.TabPage12.Controls.Add(Me.Label14)
        Me.TabPage12.Controls.Add(Me.btn_generar_digito_verificador)
        Me.TabPage12.Controls.Add(Me.Label13)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(622, 354)
        Me.TabPage12.TabIndex = 6
        Me.TabPage12.Text = "XML"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(385, 245)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(192, 68)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Busca en un archivo caracteres de control no permitidos"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(385, 131)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(193, 107)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Analizar incompatibilidad de caracteres en la base de datos actual..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txt_clave_con_digito_verificador
        '
        Me.txt_clave_con_digito_verificador.Location = New System.Drawing.Point(37, 291)
        Me.txt_clave_con_digito_verificador.Name = "txt_clave_con_digito_verificador"
        Me.txt_clave_con_digito_verificador.Size = New System.Drawing.Size(315, 20)
        Me.txt_clave_con_digito_verificador.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(34, 275)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(189, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Clave de acceso mas digito verificador"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(34, 223)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Digito verificador"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(34, 168)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Clave sin el digito verificador:"
        '
        'txt_digito_verificador
        '
        Me.txt_digito_verificador.Location = New System.Drawing.Point(37, 239)
        Me.txt_digito_verificador.Name = "txt_digito_verificador"
        Me.txt_digito_verificador.Size = New System.Drawing.Size(83, 20)
        Me.txt_digito_verificador.TabIndex = 5
        '
        'txt_clave_sin_digito_verificador
        '
        Me.txt_clave_sin_digito_verificador.Location = New System.Drawing.Point(37, 184)
        Me.txt_clave_sin_digito_verificador.Name = "txt_clave_sin_digito_verificador"
        Me.txt_clave_sin_digito_verificador.Size = New System.Drawing.Size(315, 20)
        Me.txt_clave_sin_digito_verificador.TabIndex = 4
        Me.txt_clave_sin_digito_verificador.Text = "030320180117900000000012001001000000109000000321"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(34, 47)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(186, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Formato de la clave de acceso:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(34, 70)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(544, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Fecha        Tipo      Ruc                     Ambiente            Local Pu" &
    "nto   Secuencia       Aleatorio       Fijo     Verificador"
        '
        'btn_generar_digito_verificador
        '
        Me.btn_generar_digito_verificador.Location = New System.Drawing.Point(37, 131)
        Me.btn_generar_digito_verificador.Name = "btn_generar_digito_verificador"
        Me.btn_generar_digito_verificador.Size = New System.Drawing.Size(315, 23)
        Me.btn_generar_digito_verificador.TabIndex = 1
        Me.btn_generar_digito_verificador.Text = "Generar digito verificador para clave de accceso"
        Me.btn_generar_digito_verificador.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(34, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(517, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "03032018    01       1790000000001       2                       001001      0" &
    "00000109     00000032        1            2"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.WB_corre_php)
        Me.TabPage10.Controls.Add(Me.btn_resp_prov)
        Me.TabPage10.Controls.Add(Me.btn_resp_cli)
        Me.TabPage10.Controls.Add(Me.btn_comparar_bd_local_exportar)
        Me.TabPage10.Controls.Add(Me.Label32)
        Me.TabPage10.Controls.Add(Me.Label31)
        Me.TabPage10.Controls.Add(Me.lst_no_pasadas)
        Me.TabPage10.Controls.Add(Me.lst_tablas)
        Me.TabPage10.Controls.Add(Me.btn_exporta_BD_a_externa_conestructura_previa)
        Me.TabPage10.Controls.Add(Me.txt_base_de_datos_destino)
        Me.TabPage10.Controls.Add(Me.lbl_base_de_datos_destino)
        Me.TabPage10.Controls.Add(Me.btn_exporta_bd_local_a_bd_externa)
        Me.TabPage10.Controls.Add(Me.btn_colocar_en_si_subidos_ftp)
        Me.TabPage10.Controls.Add(Me.btn_colocar_en_si_enviados_email)
        Me.TabPage10.Controls.Add(Me.lst_variables_globales)
        Me.TabPage10.Controls.Add(Me.lbl_variables_globales)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(622, 354)
        Me.TabPage10.TabIndex = 5
        Me.TabPage10.Text = "Datos"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'WB_corre_php
        '
        Me.WB_corre_php.Location = New System.Drawing.Point(80, 303)
        Me.WB_corre_php.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WB_corre_php.Name = "WB_corre_php"
        Me.WB_corre_php.Size = New System.Drawing.Size(49, 23)
        Me.WB_corre_php.TabIndex = 15
        Me.WB_corre_php.Visible = False
        '
        'btn_resp_prov
        '
        Me.btn_resp_prov.Location = New System.Drawing.Point(173, 317)
        Me.btn_resp_prov.Name = "btn_resp_prov"
        Me.btn_resp_prov.Size = New System.Drawing.Size(143, 23)
        Me.btn_resp_prov.TabIndex = 14
        Me.btn_resp_prov.Text = "Respaldar Proveedores"
        Me.btn_resp_prov.UseVisualStyleBackColor = True
        '
        'btn_resp_cli
        '
        Me.btn_resp_cli.Location = New System.Drawing.Point(17, 317)
        Me.btn_resp_cli.Name = "btn_resp_cli"
        Me.btn_resp_cli.Size = New System.Drawing.Size(150, 23)
        Me.btn_resp_cli.TabIndex = 13
        Me.btn_resp_cli.Text = "Respadar Clientes"
        Me.btn_resp_cli.UseVisualStyleBackColor = True
        '
        'btn_comparar_bd_local_exportar
        '
        Me.btn_comparar_bd_local_exportar.Location = New System.Drawing.Point(18, 217)
        Me.btn_comparar_bd_local_exportar.Name = "btn_comparar_bd_local_exportar"
        Me.btn_comparar_bd_local_exportar.Size = New System.Drawing.Size(298, 23)
        Me.btn_comparar_bd_local_exportar.TabIndex = 12
        Me.btn_comparar_bd_local_exportar.Text = "Comparar BD Local con la exportar"
        Me.btn_comparar_bd_local_exportar.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(461, 124)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 13)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Con problemas"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(321, 124)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(119, 13)
        Me.Label31.TabIndex = 10
        Me.Label31.Text = "Pasados correctamente"
        '
        'lst_no_pasadas
        '
        Me.lst_no_pasadas.FormattingEnabled = True
        Me.lst_no_pasadas.Location = New System.Drawing.Point(463, 141)
        Me.lst_no_pasadas.Name = "lst_no_pasadas"
        Me.lst_no_pasadas.Size = New System.Drawing.Size(132, 199)
        Me.lst_no_pasadas.TabIndex = 9
        '
        'lst_tablas
        '
        Me.lst_tablas.FormattingEnabled = True
        Me.lst_tablas.Location = New System.Drawing.Point(322, 141)
        Me.lst_tablas.Name = "lst_tablas"
        Me.lst_tablas.Size = New System.Drawing.Size(132, 199)
        Me.lst_tablas.TabIndex = 8
        '
        'btn_exporta_BD_a_externa_conestructura_previa
        '
        Me.btn_exporta_BD_a_externa_conestructura_previa.Location = New System.Drawing.Point(18, 121)
        Me.btn_exporta_BD_a_externa_conestructura_previa.Name = "btn_exporta_BD_a_externa_conestructura_previa"
        Me.btn_exporta_BD_a_externa_conestructura_previa.Size = New System.Drawing.Size(298, 23)
        Me.btn_exporta_BD_a_externa_conestructura_previa.TabIndex = 7
        Me.btn_exporta_BD_a_externa_conestructura_previa.Text = "Exporta BD local a externa con estructura previa"
        Me.btn_exporta_BD_a_externa_conestructura_previa.UseVisualStyleBackColor = True
        '
        'txt_base_de_datos_destino
        '
        Me.txt_base_de_datos_destino.Location = New System.Drawing.Point(134, 182)
        Me.txt_base_de_datos_destino.Name = "txt_base_de_datos_destino"
        Me.txt_base_de_datos_destino.Size = New System.Drawing.Size(182, 20)
        Me.txt_base_de_datos_destino.TabIndex = 6
        Me.txt_base_de_datos_destino.Text = "exportar"
        '
        'lbl_base_de_datos_destino
        '
        Me.lbl_base_de_datos_destino.AutoSize = True
        Me.lbl_base_de_datos_destino.Location = New System.Drawing.Point(14, 185)
        Me.lbl_base_de_datos_destino.Name = "lbl_base_de_datos_destino"
        Me.lbl_base_de_datos_destino.Size = New System.Drawing.Size(115, 13)
        Me.lbl_base_de_datos_destino.TabIndex = 5
        Me.lbl_base_de_datos_destino.Text = "Base de datos destino:"
        '
        'btn_exporta_bd_local_a_bd_externa
        '
        Me.btn_exporta_bd_local_a_bd_externa.Location = New System.Drawing.Point(18, 150)
        Me.btn_exporta_bd_local_a_bd_externa.Name = "btn_exporta_bd_local_a_bd_externa"
        Me.btn_exporta_bd_local_a_bd_externa.Size = New System.Drawing.Size(298, 23)
        Me.btn_exporta_bd_local_a_bd_externa.TabIndex = 4
        Me.btn_exporta_bd_local_a_bd_externa.Text = "Exporta BD local a BD externa sin Indices"
        Me.btn_exporta_bd_local_a_bd_externa.UseVisualStyleBackColor = True
        '
        'btn_colocar_en_si_subidos_ftp
        '
        Me.btn_colocar_en_si_subidos_ftp.Location = New System.Drawing.Point(18, 274)
        Me.btn_colocar_en_si_subidos_ftp.Name = "btn_colocar_en_si_subidos_ftp"
        Me.btn_colocar_en_si_subidos_ftp.Size = New System.Drawing.Size(298, 23)
        Me.btn_colocar_en_si_subidos_ftp.TabIndex = 3
        Me.btn_colocar_en_si_subidos_ftp.Text = "Setear a Si subidos a ftp todos los autorizados"
        Me.btn_colocar_en_si_subidos_ftp.UseVisualStyleBackColor = True
        '
        'btn_colocar_en_si_enviados_email
        '
        Me.btn_colocar_en_si_enviados_email.Location = New System.Drawing.Point(18, 245)
        Me.btn_colocar_en_si_enviados_email.Name = "btn_colocar_en_si_enviados_email"
        Me.btn_colocar_en_si_enviados_email.Size = New System.Drawing.Size(298, 23)
        Me.btn_colocar_en_si_enviados_email.TabIndex = 2
        Me.btn_colocar_en_si_enviados_email.Text = "Setear a Si enviados a email todos los autorizados"
        Me.btn_colocar_en_si_enviados_email.UseVisualStyleBackColor = True
        '
        'lst_variables_globales
        '
        Me.lst_variables_globales.FormattingEnabled = True
        Me.lst_variables_globales.Location = New System.Drawing.Point(18, 31)
        Me.lst_variables_globales.Name = "lst_variables_globales"
        Me.lst_variables_globales.Size = New System.Drawing.Size(577, 82)
        Me.lst_variables_globales.TabIndex = 1
        '
        'lbl_variables_globales
        '
        Me.lbl_variables_globales.AutoSize = True
        Me.lbl_variables_globales.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_variables_globales.Location = New System.Drawing.Point(15, 15)
        Me.lbl_variables_globales.Name = "lbl_variables_globales"
        Me.lbl_variables_globales.Size = New System.Drawing.Size(181, 13)
        Me.lbl_variables_globales.TabIndex = 0
        Me.lbl_variables_globales.Text = "Variables globales del sistema:"
        '
        'btn_guardar_parametros
        '
        Me.btn_guardar_parametros.Location = New System.Drawing.Point(7, 404)
        Me.btn_guardar_parametros.Name = "btn_guardar_parametros"
        Me.btn_guardar_parametros.Size = New System.Drawing.Size(629, 25)
        Me.btn_guardar_parametros.TabIndex = 232
        Me.btn_guardar_parametros.Text = "Guardar o actualizar parametros para facturación electrónica"
        Me.btn_guardar_parametros.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.logopaypal
        Me.PictureBox2.Location = New System.Drawing.Point(665, 93)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(174, 185)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 234
        Me.PictureBox2.TabStop = False
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.ListBox1)
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Size = New System.Drawing.Size(1165, 578)
        Me.TabPage16.TabIndex = 2
        Me.TabPage16.Text = "Modificaciones"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {"Realease 04 para el 6 Nov 2022 - Codigo de calificación artesanal", "Realease 04 para el 9 Nov 2022 - Razon Social y Nombre Comercial en la pantalla principal", "Realease 04 para el 9 Nov 2022 - Exportar a XML con mensaje", "Realease 04 para el 19 Nov 2022 - Orden en ordenitem para PDF y XML", "Realease 04 para el 20 Nov 2022 - Fac 2.1.0  RET 2.0.0 ", "Realease 04 para el 14 Dic 2022 - Paso de agente a la pantalla principal ", "Realease 04 para el 14 Dic 2022 - Guardar y recuperar Agente y Tipo de contribuyen" &
            "te desde archivo ", "Realease 04 para el 20 Dic 2022 - Se añadio el campo detalle_autorizacion para mostrar" &
            " errores en envio SRI ", "Realease 04 para el 20 Dic 2022 - Se añadio la funcion crear_campos para compat" &
            "ibilidad en versiones EVRONOR antiguas", "Realease 04 para el 8 Mar 2023 - Al llamar a la retencion se filtra por la clave de a" &
            "cceso y tambien el validar duplicados"})
        Me.ListBox1.Location = New System.Drawing.Point(19, 34)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(1126, 524)
        Me.ListBox1.TabIndex = 0
        '
        'TabPage17
        '
        Me.TabPage17.Controls.Add(Me.btn_celdas)
        Me.TabPage17.Controls.Add(Me.TextBox1)
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Size = New System.Drawing.Size(1165, 578)
        Me.TabPage17.TabIndex = 3
        Me.TabPage17.Text = "Ayuda"
        Me.TabPage17.UseVisualStyleBackColor = True
        '
        'btn_celdas
        '
        Me.btn_celdas.Location = New System.Drawing.Point(15, 233)
        Me.btn_celdas.Name = "btn_celdas"
        Me.btn_celdas.Size = New System.Drawing.Size(160, 23)
        Me.btn_celdas.TabIndex = 1
        Me.btn_celdas.Text = "Celdas en PDF"
        Me.btn_celdas.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(15, 18)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(430, 209)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'btn_cerrar_facturacion_e
        '
        Me.btn_cerrar_facturacion_e.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cerrar_facturacion_e.Location = New System.Drawing.Point(917, 663)
        Me.btn_cerrar_facturacion_e.Name = "btn_cerrar_facturacion_e"
        Me.btn_cerrar_facturacion_e.Size = New System.Drawing.Size(138, 25)
        Me.btn_cerrar_facturacion_e.TabIndex = 1
        Me.btn_cerrar_facturacion_e.Text = "Cerrar"
        Me.btn_cerrar_facturacion_e.UseVisualStyleBackColor = True
        '
        'btn_minimizar_facturacion_e
        '
        Me.btn_minimizar_facturacion_e.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_minimizar_facturacion_e.Location = New System.Drawing.Point(1061, 663)
        Me.btn_minimizar_facturacion_e.Name = "btn_minimizar_facturacion_e"
        Me.btn_minimizar_facturacion_e.Size = New System.Drawing.Size(138, 25)
        Me.btn_minimizar_facturacion_e.TabIndex = 2
        Me.btn_minimizar_facturacion_e.Text = "Minimizar"
        Me.btn_minimizar_facturacion_e.UseVisualStyleBackColor = True
        '
        'dlg_archivo
        '
        Me.dlg_archivo.FileName = "SinArchivo"
        '
        'lst_empresas
        '
        Me.lst_empresas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lst_empresas.FormattingEnabled = True
        Me.lst_empresas.Location = New System.Drawing.Point(19, 44)
        Me.lst_empresas.Name = "lst_empresas"
        Me.lst_empresas.Size = New System.Drawing.Size(395, 459)
        Me.lst_empresas.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Listado de empresas"
        '
        'btn_modificar_empresa
        '
        Me.btn_modificar_empresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_modificar_empresa.Location = New System.Drawing.Point(205, 550)
        Me.btn_modificar_empresa.Name = "btn_modificar_empresa"
        Me.btn_modificar_empresa.Size = New System.Drawing.Size(209, 23)
        Me.btn_modificar_empresa.TabIndex = 39
        Me.btn_modificar_empresa.Text = "Modificar"
        Me.btn_modificar_empresa.UseVisualStyleBackColor = True
        '
        'btn_eliminar_empresa
        '
        Me.btn_eliminar_empresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_eliminar_empresa.Location = New System.Drawing.Point(135, 550)
        Me.btn_eliminar_empresa.Name = "btn_eliminar_empresa"
        Me.btn_eliminar_empresa.Size = New System.Drawing.Size(64, 23)
        Me.btn_eliminar_empresa.TabIndex = 38
        Me.btn_eliminar_empresa.Text = "Eliminar"
        Me.btn_eliminar_empresa.UseVisualStyleBackColor = True
        '
        'btn_agregar_empresa
        '
        Me.btn_agregar_empresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_agregar_empresa.Location = New System.Drawing.Point(65, 550)
        Me.btn_agregar_empresa.Name = "btn_agregar_empresa"
        Me.btn_agregar_empresa.Size = New System.Drawing.Size(64, 23)
        Me.btn_agregar_empresa.TabIndex = 37
        Me.btn_agregar_empresa.Text = "Añadir"
        Me.btn_agregar_empresa.UseVisualStyleBackColor = True
        '
        'Tab_listado_empresas
        '
        Me.Tab_listado_empresas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Tab_listado_empresas.Controls.Add(Me.TabPage7)
        Me.Tab_listado_empresas.Controls.Add(Me.TabPage9)
        Me.Tab_listado_empresas.Location = New System.Drawing.Point(26, 65)
        Me.Tab_listado_empresas.Name = "Tab_listado_empresas"
        Me.Tab_listado_empresas.SelectedIndex = 0
        Me.Tab_listado_empresas.Size = New System.Drawing.Size(449, 623)
        Me.Tab_listado_empresas.TabIndex = 40
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label1)
        Me.TabPage7.Controls.Add(Me.btn_modificar_empresa)
        Me.TabPage7.Controls.Add(Me.lst_empresas)
        Me.TabPage7.Controls.Add(Me.btn_eliminar_empresa)
        Me.TabPage7.Controls.Add(Me.btn_agregar_empresa)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(441, 597)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Empresas"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.btn_copiar_cadena)
        Me.TabPage9.Controls.Add(Me.Label7)
        Me.TabPage9.Controls.Add(Me.Label6)
        Me.TabPage9.Controls.Add(Me.Label5)
        Me.TabPage9.Controls.Add(Me.Label4)
        Me.TabPage9.Controls.Add(Me.Label3)
        Me.TabPage9.Controls.Add(Me.Label2)
        Me.TabPage9.Controls.Add(Me.PictureBox1)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(441, 597)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "Indicaciones para iniciar el sistema en modo Ejecución"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'btn_copiar_cadena
        '
        Me.btn_copiar_cadena.Location = New System.Drawing.Point(36, 442)
        Me.btn_copiar_cadena.Name = "btn_copiar_cadena"
        Me.btn_copiar_cadena.Size = New System.Drawing.Size(104, 29)
        Me.btn_copiar_cadena.TabIndex = 7
        Me.btn_copiar_cadena.Text = "Copiar cadena"
        Me.btn_copiar_cadena.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(33, 415)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(280, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Datos: ""C:\ZalvoTix-E\FE\Facturacion-E.exe"" EMPRESA"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(33, 392)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(116, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Nombre: Facturacion-E"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 368)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(186, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Agregar nuevo valor de cadena"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 298)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Buscar:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 320)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(393, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(228, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Ejecutar el regedit con las teclas Win-r"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.regedit
        Me.PictureBox1.Location = New System.Drawing.Point(14, 54)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(424, 224)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lbl_etiqueta_empresa_seleccionada
        '
        Me.lbl_etiqueta_empresa_seleccionada.AutoSize = True
        Me.lbl_etiqueta_empresa_seleccionada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_empresa_seleccionada.Location = New System.Drawing.Point(198, 17)
        Me.lbl_etiqueta_empresa_seleccionada.Name = "lbl_etiqueta_empresa_seleccionada"
        Me.lbl_etiqueta_empresa_seleccionada.Size = New System.Drawing.Size(59, 13)
        Me.lbl_etiqueta_empresa_seleccionada.TabIndex = 41
        Me.lbl_etiqueta_empresa_seleccionada.Text = "Empresa:"
        '
        'lbl_empresa_seleccionada
        '
        Me.lbl_empresa_seleccionada.AutoSize = True
        Me.lbl_empresa_seleccionada.Location = New System.Drawing.Point(257, 17)
        Me.lbl_empresa_seleccionada.Name = "lbl_empresa_seleccionada"
        Me.lbl_empresa_seleccionada.Size = New System.Drawing.Size(23, 13)
        Me.lbl_empresa_seleccionada.TabIndex = 42
        Me.lbl_empresa_seleccionada.Text = "s/d"
        '
        'lbl_modo_sistema
        '
        Me.lbl_modo_sistema.AutoSize = True
        Me.lbl_modo_sistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_modo_sistema.Location = New System.Drawing.Point(23, 17)
        Me.lbl_modo_sistema.Name = "lbl_modo_sistema"
        Me.lbl_modo_sistema.Size = New System.Drawing.Size(124, 13)
        Me.lbl_modo_sistema.TabIndex = 43
        Me.lbl_modo_sistema.Text = "Modo: Configuración"
        '
        'Timer_revisar
        '
        Me.Timer_revisar.Interval = 30000
        '
        'btn_listado_empresas
        '
        Me.btn_listado_empresas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_listado_empresas.Location = New System.Drawing.Point(773, 663)
        Me.btn_listado_empresas.Name = "btn_listado_empresas"
        Me.btn_listado_empresas.Size = New System.Drawing.Size(138, 25)
        Me.btn_listado_empresas.TabIndex = 44
        Me.btn_listado_empresas.Text = "Listado de empresas"
        Me.btn_listado_empresas.UseVisualStyleBackColor = True
        '
        'btn_pruebas
        '
        Me.btn_pruebas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_pruebas.Location = New System.Drawing.Point(936, 6)
        Me.btn_pruebas.Name = "btn_pruebas"
        Me.btn_pruebas.Size = New System.Drawing.Size(255, 24)
        Me.btn_pruebas.TabIndex = 45
        Me.btn_pruebas.Text = "Iniciar Timer para pruebas 20 seg."
        Me.btn_pruebas.UseVisualStyleBackColor = True
        '
        'lbl_etiqueta_conteo
        '
        Me.lbl_etiqueta_conteo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_etiqueta_conteo.AutoSize = True
        Me.lbl_etiqueta_conteo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_etiqueta_conteo.Location = New System.Drawing.Point(937, 39)
        Me.lbl_etiqueta_conteo.Name = "lbl_etiqueta_conteo"
        Me.lbl_etiqueta_conteo.Size = New System.Drawing.Size(51, 13)
        Me.lbl_etiqueta_conteo.TabIndex = 46
        Me.lbl_etiqueta_conteo.Text = "Conteo:"
        '
        'lbl_conteo
        '
        Me.lbl_conteo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_conteo.AutoSize = True
        Me.lbl_conteo.Location = New System.Drawing.Point(994, 39)
        Me.lbl_conteo.Name = "lbl_conteo"
        Me.lbl_conteo.Size = New System.Drawing.Size(13, 13)
        Me.lbl_conteo.TabIndex = 47
        Me.lbl_conteo.Text = "0"
        '
        'Timer_conteo
        '
        Me.Timer_conteo.Interval = 1000
        '
        'Timer_finaliza
        '
        Me.Timer_finaliza.Interval = 15000
        '
        'Timer_presenta_pdf
        '
        Me.Timer_presenta_pdf.Interval = 1000
        '
        'lbl_txt_registros_por_pasada
        '
        Me.lbl_txt_registros_por_pasada.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_txt_registros_por_pasada.AutoSize = True
        Me.lbl_txt_registros_por_pasada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_txt_registros_por_pasada.Location = New System.Drawing.Point(1043, 39)
        Me.lbl_txt_registros_por_pasada.Name = "lbl_txt_registros_por_pasada"
        Me.lbl_txt_registros_por_pasada.Size = New System.Drawing.Size(64, 13)
        Me.lbl_txt_registros_por_pasada.TabIndex = 48
        Me.lbl_txt_registros_por_pasada.Text = "Registros:"
        '
        'txt_registros_por_pasada
        '
        Me.txt_registros_por_pasada.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_registros_por_pasada.Location = New System.Drawing.Point(1112, 36)
        Me.txt_registros_por_pasada.Name = "txt_registros_por_pasada"
        Me.txt_registros_por_pasada.Size = New System.Drawing.Size(38, 20)
        Me.txt_registros_por_pasada.TabIndex = 49
        Me.txt_registros_por_pasada.Text = "3"
        '
        'Timer_iniciar_programa
        '
        Me.Timer_iniciar_programa.Interval = 20000
        '
        'lbl_esperando_carga
        '
        Me.lbl_esperando_carga.AutoSize = True
        Me.lbl_esperando_carga.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_esperando_carga.Location = New System.Drawing.Point(24, 35)
        Me.lbl_esperando_carga.Name = "lbl_esperando_carga"
        Me.lbl_esperando_carga.Size = New System.Drawing.Size(546, 24)
        Me.lbl_esperando_carga.TabIndex = 50
        Me.lbl_esperando_carga.Text = "Esperando la carga del servicio SQL SERVER.... (20 seg)"
        '
        'dlg_configuraciones
        '
        Me.dlg_configuraciones.FileName = "OpenFileDialog1"
        '
        'lbl_version
        '
        Me.lbl_version.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_version.AutoSize = True
        Me.lbl_version.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_version.Location = New System.Drawing.Point(514, 669)
        Me.lbl_version.Name = "lbl_version"
        Me.lbl_version.Size = New System.Drawing.Size(251, 13)
        Me.lbl_version.TabIndex = 143
        Me.lbl_version.Text = "Versión        click para ver actualizaciones"
        '
        'lbl_indica_expiracion_firma
        '
        Me.lbl_indica_expiracion_firma.AutoSize = True
        Me.lbl_indica_expiracion_firma.BackColor = System.Drawing.Color.Red
        Me.lbl_indica_expiracion_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_indica_expiracion_firma.ForeColor = System.Drawing.Color.White
        Me.lbl_indica_expiracion_firma.Location = New System.Drawing.Point(719, 17)
        Me.lbl_indica_expiracion_firma.Name = "lbl_indica_expiracion_firma"
        Me.lbl_indica_expiracion_firma.Size = New System.Drawing.Size(192, 13)
        Me.lbl_indica_expiracion_firma.TabIndex = 144
        Me.lbl_indica_expiracion_firma.Text = "La firma esta próxima a expirar..."
        Me.lbl_indica_expiracion_firma.Visible = False
        '
        'lbl_version_actual
        '
        Me.lbl_version_actual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_version_actual.AutoSize = True
        Me.lbl_version_actual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_version_actual.ForeColor = System.Drawing.Color.Blue
        Me.lbl_version_actual.Location = New System.Drawing.Point(562, 669)
        Me.lbl_version_actual.Name = "lbl_version_actual"
        Me.lbl_version_actual.Size = New System.Drawing.Size(25, 13)
        Me.lbl_version_actual.TabIndex = 145
        Me.lbl_version_actual.Text = "4.2"
        '
        'WB_version_internet
        '
        Me.WB_version_internet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WB_version_internet.Location = New System.Drawing.Point(190, 669)
        Me.WB_version_internet.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WB_version_internet.Name = "WB_version_internet"
        Me.WB_version_internet.Size = New System.Drawing.Size(76, 36)
        Me.WB_version_internet.TabIndex = 146
        Me.WB_version_internet.Url = New System.Uri("http://www.cydatec.example/ZalvoTix-E/version.php", System.UriKind.Absolute)
        Me.WB_version_internet.Visible = False
        '
        'lbl_pruebas_en_listado
        '
        Me.lbl_pruebas_en_listado.AutoSize = True
        Me.lbl_pruebas_en_listado.BackColor = System.Drawing.Color.Blue
        Me.lbl_pruebas_en_listado.ForeColor = System.Drawing.Color.White
        Me.lbl_pruebas_en_listado.Location = New System.Drawing.Point(621, 17)
        Me.lbl_pruebas_en_listado.Name = "lbl_pruebas_en_listado"
        Me.lbl_pruebas_en_listado.Size = New System.Drawing.Size(94, 13)
        Me.lbl_pruebas_en_listado.TabIndex = 147
        Me.lbl_pruebas_en_listado.Text = "Pruebas en listado"
        Me.lbl_pruebas_en_listado.Visible = False
        '
        'lst_archivos_disponibles
        '
        Me.lst_archivos_disponibles.HideSelection = False
        Me.lst_archivos_disponibles.Location = New System.Drawing.Point(-29, 358)
        Me.lst_archivos_disponibles.Name = "lst_archivos_disponibles"
        Me.lst_archivos_disponibles.Size = New System.Drawing.Size(34, 36)
        Me.lst_archivos_disponibles.TabIndex = 148
        Me.lst_archivos_disponibles.UseCompatibleStateImageBehavior = False
        '
        'lbl_realease
        '
        Me.lbl_realease.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_realease.AutoSize = True
        Me.lbl_realease.Location = New System.Drawing.Point(549, 687)
        Me.lbl_realease.Name = "lbl_realease"
        Me.lbl_realease.Size = New System.Drawing.Size(182, 13)
        Me.lbl_realease.TabIndex = 149
        Me.lbl_realease.Text = "+ Realease: 06,  Fecha: 06/03/2024"
        '
        'lbl_empresa_nombre_comercial
        '
        Me.lbl_empresa_nombre_comercial.AutoSize = True
        Me.lbl_empresa_nombre_comercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_empresa_nombre_comercial.Location = New System.Drawing.Point(385, 17)
        Me.lbl_empresa_nombre_comercial.Name = "lbl_empresa_nombre_comercial"
        Me.lbl_empresa_nombre_comercial.Size = New System.Drawing.Size(54, 13)
        Me.lbl_empresa_nombre_comercial.TabIndex = 150
        Me.lbl_empresa_nombre_comercial.Text = "Nombre:"
        '
        'pic_bloquea_pantalla
        '
        Me.pic_bloquea_pantalla.BackgroundImage = My.Resources.Resources.logopaypal
        Me.pic_bloquea_pantalla.Location = New System.Drawing.Point(3, 215)
        Me.pic_bloquea_pantalla.Name = "pic_bloquea_pantalla"
        Me.pic_bloquea_pantalla.Size = New System.Drawing.Size(92, 133)
        Me.pic_bloquea_pantalla.TabIndex = 51
        Me.pic_bloquea_pantalla.TabStop = False
        Me.pic_bloquea_pantalla.Visible = False
        '
        'Timer_respaldo_dia_semana
        '
        Me.Timer_respaldo_dia_semana.Enabled = True
        Me.Timer_respaldo_dia_semana.Interval = 600000
        '
        'frm_facturacion_electronica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1211, 706)
        Me.Controls.Add(Me.lbl_empresa_nombre_comercial)
        Me.Controls.Add(Me.lbl_realease)
        Me.Controls.Add(Me.lst_archivos_disponibles)
        Me.Controls.Add(Me.lbl_pruebas_en_listado)
        Me.Controls.Add(Me.WB_version_internet)
        Me.Controls.Add(Me.lbl_version_actual)
        Me.Controls.Add(Me.lbl_indica_expiracion_firma)
        Me.Controls.Add(Me.lbl_version)
        Me.Controls.Add(Me.pic_bloquea_pantalla)
        Me.Controls.Add(Me.txt_registros_por_pasada)
        Me.Controls.Add(Me.lbl_txt_registros_por_pasada)
        Me.Controls.Add(Me.lbl_conteo)
        Me.Controls.Add(Me.lbl_etiqueta_conteo)
        Me.Controls.Add(Me.btn_pruebas)
        Me.Controls.Add(Me.btn_listado_empresas)
        Me.Controls.Add(Me.lbl_modo_sistema)
        Me.Controls.Add(Me.lbl_empresa_seleccionada)
        Me.Controls.Add(Me.lbl_etiqueta_empresa_seleccionada)
        Me.Controls.Add(Me.btn_minimizar_facturacion_e)
        Me.Controls.Add(Me.btn_cerrar_facturacion_e)
        Me.Controls.Add(Me.tabc_principal)
        Me.Controls.Add(Me.Tab_listado_empresas)
        Me.Controls.Add(Me.lbl_esperando_carga)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_facturacion_electronica"
        Me.Text = "Facturación Electrónica Infacovnet Cydatec.com"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabc_principal.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.Dgv_listado_documentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.tabc_configuraciones_varias.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        CType(Me.DGV_listado_para_revisar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        CType(Me.pic_logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_ejemplo_logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_configura_pdf.ResumeLayout(False)
        Me.tab_configura_pdf.PerformLayout()
        Me.tab_ticketera.ResumeLayout(False)
        Me.tab_ticketera.PerformLayout()
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage15.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage16.ResumeLayout(False)
        Me.TabPage17.ResumeLayout(False)
        Me.TabPage17.PerformLayout()
        Me.Tab_listado_empresas.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_bloquea_pantalla, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
