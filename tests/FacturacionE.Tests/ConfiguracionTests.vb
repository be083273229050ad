''' <summary>Configuration mode: the company list, the company's configuration and closing.</summary>
Public Class ConfiguracionTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so every test gets its own environment, and
    ''' Dispose releases it when the test ends.
    ''' </summary>
    Private ReadOnly Base As New Entorno

    Public Sub Dispose() Implements IDisposable.Dispose
        Base.Dispose()
    End Sub

    <Fact>
    Public Sub Anadir_empresa_la_guarda_tras_las_existentes_y_crea_sus_carpetas()
        Using d As New Dialogos, f As New frm_facturacion_electronica
            f.lst_empresas.Items.Add(Entorno.EMPRESA)
            ' The list already holds the sample company, so the new one is saved as Empresa2. The
            ' typed answer "rx lab" is stored as RX_LAB, upper-cased with the space turned into an
            ' underscore, and its folder tree under Docs is created.
            d.Entradas.Enqueue("rx lab")
            Entorno.Clic(f, "btn_agregar_empresa")
            Assert.Equal(Entorno.EMPRESA, GetSetting("Facturacion-E", "Empresas", "Empresa1"))
            Assert.Equal("RX_LAB", GetSetting("Facturacion-E", "Empresas", "Empresa2"))
            Assert.True(Directory.Exists(Entorno.Raiz & "/Docs/RX_LAB/autorizados"))
        End Using
    End Sub

    <Fact>
    Public Sub Eliminar_empresa_reescribe_la_lista_sin_ella()
        Using d As New Dialogos, f As New frm_facturacion_electronica
            f.lst_empresas.Items.AddRange({"AA", "BB", "CC"})
            ' Removing BB (index 1) from AA, BB, CC rewrites the whole list in order. CC moves up
            ' from Empresa3 to Empresa2, and Empresa3 reads back empty.
            f.lst_empresas.SelectedIndex = 1
            Entorno.Clic(f, "btn_eliminar_empresa")
            Assert.Equal("CC", GetSetting("Facturacion-E", "Empresas", "Empresa2"))
            Assert.Equal("", GetSetting("Facturacion-E", "Empresas", "Empresa3"))
            ' With no selection the button only warns and deletes nothing.
            f.lst_empresas.SelectedIndex = -1
            Entorno.Clic(f, "btn_eliminar_empresa")
            Assert.Contains("Primero seleccione una Empresa...", d.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub Modificar_carga_la_configuracion_y_los_datos_de_la_empresa()
        ' Opening the main form this way announces configuration mode, loads the sample company
        ' and leaves the configuration tab (index 1) selected.
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            Assert.Contains(d.Mensajes, Function(m) m.StartsWith("Entro en Modo configuración"))
            Assert.Equal(Entorno.EMPRESA, f.lbl_empresa_seleccionada.Text)
            Assert.True(f.opt_pruebas.Checked)
            ' The test environment option corresponds to ambiente number 1. The production test in
            ' DocumentosTests shows that production puts 2 into the access key instead.
            Assert.Equal(1, Xml_ambiente_numero)
            Assert.Equal("C:\ZalvoTix-E\firma\" & Entorno.EMPRESA & "D", f.lbl_directorio_firma_path.Text)
            Assert.Contains("E_ruc_empresa: 1790011223001", f.lst_variables_globales.Items.Cast(Of String))
            Assert.Equal(1, f.tabc_principal.SelectedIndex)
            ' A company row with no fax, phone or e-mail still loads.
            Entorno.Ejecutar("update empresas set fax=NULL, telefono=NULL, email=NULL")
            Entorno.Clic(f, "btn_modificar_empresa")
            Assert.Contains("Fax nulo", d.Mensajes)
            Assert.Contains("E_telefono_empresa: ", f.lst_variables_globales.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub Guardar_parametros_escribe_ajustes_y_archivo_de_auditoria()
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            f.opt_produccion.Checked = True
            f.txt_segundos_de_espera.Text = "10"
            f.txt_clave_ftp_dominio.Text = "secreta"
            ' Saving writes the registry settings and a dated audit file. The file name uses
            ' unpadded month and day, so a month of 3 gives "-3-" rather than "-03-".
            Entorno.Clic(f, "btn_guardar_parametros")
            Assert.Equal("Produccion", GetSetting("Facturacion-E", Entorno.EMPRESA, "Ambiente"))
            ' The saved wait is 30, not the 10 that was typed, so the form replaces this entry
            ' before storing it.
            Assert.Equal("30", GetSetting("Facturacion-E", Entorno.EMPRESA, "Segundos_de_espera"))
            Dim conf As String = File.ReadAllText("C:\ZalvoTix-E\configuraciones\" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Entorno.EMPRESA & "D.conf")
            Assert.Contains("G_Ambiente=Produccion", conf)
            ' Passwords reach the audit file only in a transformed form: neither the typed FTP
            ' password nor the stored e-mail password appears as plain text.
            Assert.Contains("G_Clave_ftp_dominio=g7#_", conf)
            Assert.DoesNotContain("secreta", conf)
            Assert.DoesNotContain(GetSetting("Facturacion-E", Entorno.EMPRESA, "Clave_email"), conf)
        End Using
    End Sub

    <Fact>
    Public Sub Agente_de_retencion_sin_numero_de_resolucion_no_se_guarda()
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            ' The empty default makes a missing setting compare as "", both before and after the
            ' save.
            Dim antes As String = GetSetting("Facturacion-E", Entorno.EMPRESA, "texto_agente_retencion", "")
            ' Retention-agent text without a resolution number is rejected: a format message is
            ' shown and the setting keeps its earlier value.
            f.txt_texto_agente_retencion.Text = "Agente de retención"
            Entorno.Clic(f, "btn_guardar_parametros")
            Assert.Equal(antes, GetSetting("Facturacion-E", Entorno.EMPRESA, "texto_agente_retencion", ""))
            Assert.Contains(d.Mensajes, Function(m) m.StartsWith("El formato debe ser"))
        End Using
    End Sub

    <Fact>
    Public Sub Listado_filtra_por_tipo_autorizacion_y_fechas()
        ' The update runs before the form opens, so the first listing already sees invoice 2 as
        ' authorized.
        Entorno.Ejecutar("update documentos_electronicos set Xml_autorizado='SI' where Numero_documento='001-001-000000002' and Tipo_documento='FACTURA'")
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            Preparar_listado(f)
            f.cmb_tipo_documento.Text = "FACTURA"
            f.cmb_filtro_autorizados.Text = "Todos"
            f.presentar_listado_documentos()
            Assert.Equal(2, f.Dgv_listado_documentos.Rows.Count)
            ' Column 3 of the grid holds the document number; DocumentosTests finds rows by column
            ' 4, the access key.
            Assert.Equal("001-001-000000002", f.Dgv_listado_documentos.Rows(0).Cells(3).Value)
            ' The "NO" filter drops the invoice marked SI, leaving one row.
            f.cmb_filtro_autorizados.Text = "NO"
            f.presentar_listado_documentos()
            Assert.Equal(1, f.Dgv_listado_documentos.Rows.Count)
            f.cmb_tipo_documento.Text = "Todos"
            f.dtdesde.Value = New Date(2026, 12, 3)
            ' The end of the range is set to 23:59:59 so that the whole last day counts. Across
            ' all types, this three-day window holds three documents.
            f.dthasta.Value = New Date(2026, 12, 5, 23, 59, 59)
            f.presentar_listado_documentos()
            Assert.Equal("Registros: 3", f.lbl_numero_registros.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Cerrar_reinicia_los_no_autorizados_y_marca_entregados_los_autorizados()
        Const autorizada As String = "0112202601179001122300110010010000000021234567813"
        Const pendiente As String = "0112202606179001122300110010010000000011234567811"
        Entorno.Ejecutar("update documentos_electronicos set Xml_autorizado='SI', Pdf_generado='SI' where Clave_acceso='" & autorizada & "'")
        Entorno.Ejecutar("update documentos_electronicos set Pdf_generado='SI', Ultima_accion='Generando PDF' where Clave_acceso='" & pendiente & "'")
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            ' Calling the closing handler directly, with UserClosing and Cancel False, runs the
            ' same steps as the user closing the window.
            Entorno.Invocar(f, "frm_facturacion_electronica_FormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
        End Using
        ' The document that is not authorized loses its PDF flag and last action, so it is
        ' processed again. The authorized one keeps its PDF and is marked as e-mailed and
        ' uploaded.
        Assert.Equal("NO", Entorno.Estado("Pdf_generado", pendiente))
        Assert.Equal("", Entorno.Estado("Ultima_accion", pendiente))
        Assert.Equal("SI", Entorno.Estado("Pdf_generado", autorizada))
        Assert.Equal("SI", Entorno.Estado("Documentos_enviados_email", autorizada))
        Assert.Equal("SI", Entorno.Estado("Documentos_subidos_ftp", autorizada))
    End Sub

    ''' <summary>The grid columns and date range that Load prepares.</summary>
    Friend Shared Sub Preparar_listado(f As frm_facturacion_electronica)
        ' Fifteen columns let the listing fill cells up to index 14. The export test counts 14
        ' tabs per line, one between each pair of these columns.
        f.Dgv_listado_documentos.ColumnCount = 15
        ' Without this the grid keeps a blank new-row line, which would raise every Rows.Count the
        ' tests check by one.
        f.Dgv_listado_documentos.AllowUserToAddRows = False
        f.dtdesde.Value = New Date(2026, 11, 1)
        f.dthasta.Value = New Date(2026, 12, 31, 23, 59, 59)
    End Sub
End Class
