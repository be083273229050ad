Imports Microsoft.Win32

''' <summary>The buttons of the configuration tabs, on the sample company.</summary>
Public Class ConfiguracionTabsTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    Private ReadOnly D As New Dialogos
    Private ReadOnly F As frm_facturacion_electronica = Entorno.Principal()
    ''' <summary>
    ''' Root folder of the uploaded files: later tests read its respaldos and misfacturas subfolders
    ''' to see what the buttons sent.
    ''' </summary>
    Const Ftp As String = "/var/tmp/facturacion-e/ftp"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so emptying Mensajes here makes index 0 in the
    ''' assertions below the first entry this test produced.
    ''' </summary>
    Public Sub New()
        D.Mensajes.Clear()
    End Sub

    ''' <summary>
    ''' Runs after each test and releases the three fields in the reverse of the order they were
    ''' created.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        F.Dispose()
        D.Dispose()
        Base.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes only the files directly inside the folder and leaves subfolders alone;
    ''' Directory.GetFiles throws if the folder does not exist.
    ''' </summary>
    Private Shared Sub Vaciar(carpeta As String)
        For Each archivo As String In Directory.GetFiles(carpeta)
            File.Delete(archivo)
        Next
    End Sub

    <Fact>
    Public Sub Busca_odbcs_lista_el_origen_de_datos_de_la_maquina()
        ' The list is emptied first, so the Contains below can pass only if this click fills it
        ' again.
        F.cmb_nombre_odbc_empresa.Items.Clear()
        Entorno.Clic(F, "btn_busca_odbcs")
        ' GetSetting reads the stored Nombre_odbc of the company section, and that name must be
        ' among the listed items.
        Assert.Contains(GetSetting("Facturacion-E", Entorno.EMPRESA, "Nombre_odbc"), F.cmb_nombre_odbc_empresa.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Access_informa_exito_o_el_error()
        ' The first click uses the password as loaded and the second uses a wrong one, so the
        ' success message is expected at index 0 and the failure at index 1.
        Entorno.Clic(F, "btn_access")
        F.txt_clave_odbc.Text = "errada"
        Entorno.Clic(F, "btn_access")
        Assert.StartsWith("Acceso correcto a la base de datos", D.Mensajes(0))
        Assert.StartsWith("No se pudo acceder a la base de datos", D.Mensajes(1))
    End Sub

    <Fact>
    Public Sub Firma_y_clave_se_copian_y_muestran_su_expiracion()
        F.txt_nombre_sistema_relacionado.Text = "PRUEBAFIRMA"
        F.cargar_configuracion_a_variables_globales()
        ' The test expects the copy in a folder named after the system name with a trailing D;
        ' removing it first means the existence check proves this click made it.
        Dim carpeta As String = Entorno.Raiz & "/firma/PRUEBAFIRMAD"
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        D.Dialogo = F.dlg_archivo
        D.Archivo = Entorno.Raiz & "/firma/certificado.p12"
        ' Queued before the click so the password answer is ready when the button asks for it.
        D.Entradas.Enqueue(File.ReadAllText(Entorno.Raiz & "/firma/clave.txt"))
        Entorno.Clic(F, "btn_configura_firma_clave")
        Assert.True(File.Exists(carpeta & "/certificado.p12"))
        Assert.Equal(File.ReadAllText(Entorno.Raiz & "/firma/clave.txt"), File.ReadAllText(carpeta & "/clave.txt"))
        ' ParseExact throws if the field is not in dd/MM/yyyy, so the format is checked as well as
        ' the value.
        Dim expira As Date = Date.ParseExact(F.txt_fecha_expiracion_firma.Text, "dd/MM/yyyy", Nothing)
        Assert.True(expira > Date.Today.AddDays(30))
        Assert.False(F.lbl_indica_expiracion_firma.Visible)
        ' With the copied password broken, the review must fail, leave the typed text as it was
        ' and add the error as the last message.
        File.WriteAllText(carpeta & "/clave.txt", "errada")
        F.txt_fecha_expiracion_firma.Text = "01/01/2020"
        Entorno.Clic(F, "btn_revisar_fecha_firma")
        Assert.Equal("01/01/2020", F.txt_fecha_expiracion_firma.Text)
        Assert.StartsWith("No se pudo leer la fecha de expiracion de la firma", D.Mensajes.Last())
    End Sub

    <Fact>
    Public Sub Configuracion_guardada_se_carga_de_su_archivo()
        F.txt_clave_ftp_dominio.Text = "secreta"
        F.txt_usuario_ftp_dominio.Text = "usuario"
        F.cmb_tipo_empresa.Text = "RIMPE EMPRENDEDORES"
        ' Saving writes the .conf file that the load below reads back.
        Entorno.Clic(F, "btn_guardar_parametros")
        F.txt_clave_ftp_dominio.Text = ""
        F.txt_usuario_ftp_dominio.Text = ""
        F.cmb_tipo_empresa.Text = ""
        ' Every asserted field is blanked or switched first, so the values and the test choice can
        ' only come back from the file.
        F.opt_produccion.Checked = True
        D.Dialogo = F.dlg_configuraciones
        ' Month and day are joined without zero padding, so month 3 and day 7 give "-3-7-" and not
        ' "-03-07-".
        D.Archivo = Entorno.Raiz & "/configuraciones/" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Entorno.EMPRESA & "D.conf"
        Entorno.Clic(F, "btn_cargar_configuracion_de_archivo")
        Assert.Equal("secreta", F.txt_clave_ftp_dominio.Text)
        Assert.Equal("usuario", F.txt_usuario_ftp_dominio.Text)
        Assert.Equal("RIMPE EMPRENDEDORES", F.cmb_tipo_empresa.Text)
        Assert.True(F.opt_pruebas.Checked)
    End Sub

    <Fact>
    Public Sub Si_y_no_ponen_y_quitan_el_texto_de_agente_de_retencion()
        Entorno.Clic(F, "btn_borrar_ejemplo")
        Assert.Equal("", F.txt_texto_agente_retencion.Text)
        Entorno.Clic(F, "btn_cargar_ejemplo")
        Assert.Equal("Agente de retención según resolución NAC-DNCRASC20-00000001", F.txt_texto_agente_retencion.Text)
    End Sub

    <Fact>
    Public Sub Iniciar_con_windows_escribe_el_valor_run()
        Entorno.Clic(F, "btn_iniciar_con_windows")
        ' OpenSubKey returns Nothing when the key is missing, and the GetValue call would then
        ' throw instead of failing the assertion.
        Using inicio As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            Assert.Equal("""C:\ZalvoTix-E\FE\Facturacion-E.exe"" " & Entorno.EMPRESA, inicio.GetValue("Facturacion-E"))
        End Using
    End Sub

    <Fact>
    Public Sub Copiar_cadena_copia_la_linea_de_la_empresa_elegida()
        F.lst_empresas.SelectedIndex = 0
        Entorno.Clic(F, "btn_copiar_cadena")
        Assert.Equal("""C:\ZalvoTix-E\FE\Facturacion-E.exe"" " & Entorno.EMPRESA, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub Respaldar_en_la_nube_sube_respaldos_y_configuraciones()
        ' The folder is emptied so that each Contains proves this run uploaded the file, and
        ' saving first makes sure a .conf file exists to upload.
        Vaciar(Ftp & "/respaldos")
        Entorno.Clic(F, "btn_guardar_parametros")
        Entorno.Clic(F, "btn_respaldar_nube")
        Dim subidos As String() = Directory.GetFiles(Ftp & "/respaldos").Select(Function(a) Path.GetFileName(a)).ToArray()
        ' Format with yyyyMMdd pads with zeros, unlike the unpadded .conf name checked two lines
        ' below.
        Assert.Contains("clientes-" & Entorno.EMPRESA & "-" & Format(Now, "yyyyMMdd") & ".txt", subidos)
        Assert.Contains("proveedores-" & Entorno.EMPRESA & "-" & Format(Now, "yyyyMMdd") & ".txt", subidos)
        Assert.Contains(Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Entorno.EMPRESA & "D.conf", subidos)
    End Sub

    <Fact>
    Public Sub Probar_salida_ftp_sube_un_archivo_de_prueba()
        ' File.Delete does not throw when the file is absent, so the existence check after the
        ' click proves the upload.
        File.Delete(Ftp & "/misfacturas/prueba-ftp.txt")
        Entorno.Clic(F, "btn_probar_salida_ftp")
        Assert.True(File.Exists(Ftp & "/misfacturas/prueba-ftp.txt"))
        F.txt_clave_ftp_dominio.Text = "errada"
        Entorno.Clic(F, "btn_probar_salida_ftp")
        Assert.StartsWith("Salida FTP correcta", D.Mensajes(0))
        Assert.StartsWith("Error en la salida FTP", D.Mensajes(1))
    End Sub

    <Fact>
    Public Sub Activar_web_general_pone_la_web_del_proveedor()
        Entorno.Clic(F, "btn_activar_web_general")
        Assert.Equal("www.vendor.example/clientes", F.txt_web_descarga.Text)
    End Sub

    <Fact>
    Public Sub Presentar_lista_los_ultimos_autorizados()
        ' Marking both types as authorized gives the listing rows to pick from, and the limit of 2
        ' must bring the count down to 2 with an NC row first.
        Entorno.Ejecutar("update documentos_electronicos set Xml_autorizado='SI' where Tipo_documento in ('FACTURA','NC')")
        F.txt_registros_a_presentar.Text = "2"
        Entorno.Clic(F, "btn_presentar")
        Assert.Equal("2", F.lbl_conteo_total.Text)
        Assert.Equal("NC", F.DGV_listado_para_revisar.Rows(0).Cells(0).Value)
        Assert.Equal("0112202604179001122300110010010000000011234567817", F.DGV_listado_para_revisar.Rows(0).Cells(2).Value)
    End Sub

    <Fact>
    Public Sub Prueba_de_envio_manda_un_correo_a_la_cuenta_configurada()
        ' Emptied so that Single finds exactly one message; it throws if there are none or more
        ' than one.
        Vaciar("/var/tmp/facturacion-e/correo/new")
        Entorno.Clic(F, "btn_prueba_envio")
        Dim mensaje As String = File.ReadAllText(Directory.GetFiles("/var/tmp/facturacion-e/correo/new").Single())
        Assert.Contains("To: facturas@ejemplo.test", mensaje)
        Assert.Contains("Subject: Prueba de envio de Facturacion-E", mensaje)
    End Sub

    <Fact>
    Public Sub Ejemplos_de_correo_llenan_servidor_puerto_y_ssl()
        Entorno.Clic(F, "btn_ejemplo_conf_marcaria")
        ' Assert.Equal on arrays compares the server and port pairwise.
        Assert.Equal({"mail.marcaria.com", "587"}, {F.txt_host_email.Text, F.txt_puerto_email.Text})
        Entorno.Clic(F, "btn_ejemplo_conf_office365")
        Assert.Equal({"smtp.office365.com", "587"}, {F.txt_host_email.Text, F.txt_puerto_email.Text})
        Assert.True(F.chk_ssl_envio_email.Checked)
    End Sub

    <Fact>
    Public Sub Buscar_chrome_toma_el_primero_que_existe()
        ' The first click runs with no file at this path and must report that none was found; the
        ' empty file written afterwards must then be chosen and shown in the Windows form of the
        ' path.
        Dim chrome As String = "/C:/Program Files (x86)/Google/Chrome/Application/chrome.exe"
        Entorno.Clic(F, "btn_busar_chrome")
        Assert.Contains("No se encontro Google Chrome en esta maquina...", D.Mensajes)
        Directory.CreateDirectory(Path.GetDirectoryName(chrome))
        File.WriteAllText(chrome, "")
        Try
            Entorno.Clic(F, "btn_busar_chrome")
            Assert.Equal("C:\Program Files (x86)\Google\Chrome\Application\chrome.exe", F.txt_acrobat_reader_ubicacion.Text)
        Finally
            ' Finally removes the whole created tree even when an assertion fails, so later tests
            ' see no such file.
            Directory.Delete("/C:/Program Files (x86)", True)
        End Try
    End Sub
End Class
