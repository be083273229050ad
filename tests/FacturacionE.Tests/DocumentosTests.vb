''' <summary>The buttons of the documents tab, on a row of the sample company's list.</summary>
Public Class DocumentosTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    Private ReadOnly D As New Dialogos
    Private ReadOnly F As frm_facturacion_electronica = Entorno.Principal()
    ''' <summary>
    ''' This is the key of invoice 001-001-000000001. The tests rely on its layout: positions 11 to
    ''' 23 hold the company's RUC, 24 the environment, 25 to 30 the emission point, 40 to 47 the
    ''' random code and 49 the check digit.
    ''' </summary>
    Const Factura As String = "0112202601179001122300110010010000000011234567818"
    ''' <summary>
    ''' Each opened file or address is recorded on its own line here. Tests delete the file first,
    ''' then poll until it appears.
    ''' </summary>
    Private Shared ReadOnly Abiertos As String = Entorno.Raiz & "/visor/abiertos.txt"
    ''' <summary>
    ''' This download folder is recreated empty for every test.
    ''' </summary>
    Private Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "descargas-facturacion-e")

    Public Sub New()
        ConfiguracionTests.Preparar_listado(F)
        F.cmb_filtro_autorizados.Text = "Todos"
        F.presentar_listado_documentos()
        ' The constructor lists every row, whether authorized or not, and makes the invoice row
        ' current, so each button acts on that row.
        Seleccionar(Factura)
        File.Delete(Abiertos)
        If Directory.Exists(Carpeta) Then Directory.Delete(Carpeta, True)
        Directory.CreateDirectory(Carpeta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        F.Dispose()
        D.Dispose()
        Base.Dispose()
    End Sub

    Private Sub Seleccionar(clave As String)
        ' The row is found by its access key in column 4, and its first cell is made current.
        ' First throws if no row matches, which fails the test.
        F.Dgv_listado_documentos.CurrentCell = F.Dgv_listado_documentos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(4).Value) = clave).Cells(0)
    End Sub

    Private Shared Function Esperar(condicion As Func(Of Boolean)) As Boolean
        ' The function polls up to 120 times, half a second apart, so it waits about a minute for
        ' work done by launched programs. It returns False on timeout so that the caller's
        ' Assert.True fails.
        For i As Integer = 1 To 120
            If condicion() Then Return True
            EjecucionTests.Esperar(0.5)
        Next
        Return False
    End Function

    <Fact>
    Public Sub Sin_filas_cada_boton_avisa_y_no_hace_nada()
        F.Dgv_listado_documentos.Rows.Clear()
        Dim botones As String() = {"btn_generar_pdf", "btn_imprimir_ticket", "btn_imprimir_listado", "btn_reenviar", "btn_enviar_documento__sri", "btn_autorizar_documento",
                                   "btn_reenviar_email_cliente", "btn_subir_web", "btn_eliminar", "btn_pruebas_produccion", "btn_generar_aleatorios", "btn_ruc", "btn_punto_emision", "lbl_ver_envisor", "btn_descarga_archivos"}
        For Each boton As String In botones
            Entorno.Clic(F, boton)
        Next
        ' All fifteen buttons each warn once, and all eight rows still have no PDF, so nothing was
        ' done.
        Assert.Equal(botones.Length, D.Mensajes.Where(Function(m) m.StartsWith("No hay documentos en el listado")).Count())
        Assert.Equal(8, CInt(Entorno.Ejecutar("select count(*) from documentos_electronicos where Pdf_generado='NO'")))
    End Sub

    <Fact>
    Public Sub Hoy_semana_y_tres_meses_fijan_el_rango_y_listan()
        Entorno.Ejecutar("delete from documentos_electronicos")
        For Each dias As Integer In {0, 5, 60}
            ' The three invoices are dated 0, 5 and 60 days back, and each uses its day count as
            ' number and key. Today lists 1, the week lists 2 and three months (90 days) lists all
            ' 3.
            Entorno.Ejecutar("insert into documentos_electronicos (Ambiente,Fecha_registro,Tipo_documento,Numero_documento,Clave_acceso) values ('Pruebas','" & Format(Now.AddDays(-dias), "yyyyMMdd HH:mm:ss") & "','FACTURA','" & dias & "','" & dias & "')")
        Next
        Entorno.Clic(F, "btn_hoy")
        Assert.Equal("Registros: 1", F.lbl_numero_registros.Text)
        Assert.Equal(Date.Today, F.dtdesde.Value)
        ' The "today" range runs from midnight to one second before the next midnight.
        Assert.Equal(Date.Today.AddDays(1).AddSeconds(-1), F.dthasta.Value)
        Entorno.Clic(F, "btn_semana")
        Assert.Equal("Registros: 2", F.lbl_numero_registros.Text)
        Entorno.Clic(F, "btn_3_meses")
        Assert.Equal("Registros: 3", F.lbl_numero_registros.Text)
        Assert.Equal(Date.Today.AddDays(-90), F.dtdesde.Value)
    End Sub

    <Fact>
    Public Sub Genera_pdf_lanza_el_modo_pdf_de_la_fila()
        Dim pdf As String = Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & Factura & ".pdf"
        File.Delete(pdf)
        Entorno.Clic(F, "btn_generar_pdf")
        ' The PDF is made by a separate process, so the test waits for both the file and the
        ' viewer's record.
        Assert.True(Esperar(Function() File.Exists(pdf) AndAlso File.Exists(Abiertos)))
    End Sub

    <Fact>
    Public Sub Tck_y_tkl_imprimen_el_ticket_y_la_lista_de_la_fila()
        For Each ticket As String In Directory.GetFiles("/var/tmp/facturacion-e/tickets")
            File.Delete(ticket)
        Next
        Entorno.Clic(F, "btn_imprimir_ticket")
        Entorno.Clic(F, "btn_imprimir_listado")
        ' Each button writes one file to the tickets folder, so two files mean both ran.
        Assert.True(Esperar(Function() Directory.GetFiles("/var/tmp/facturacion-e/tickets").Length = 2))
    End Sub

    <Fact>
    Public Sub Reenviar_limpia_los_pasos_de_la_fila()
        ' Every row is marked, but resending resets only the selected one. Another key keeps its
        ' PDF flag as SI.
        Entorno.Ejecutar("update documentos_electronicos set Pdf_generado='SI', Xml_firmado='SI', Respuesta_SRI='DEVUELTA', Ultima_accion='x'")
        Entorno.Clic(F, "btn_reenviar")
        Assert.Equal("NO", Entorno.Estado("Pdf_generado", Factura))
        Assert.Equal("", Entorno.Estado("Respuesta_SRI", Factura))
        Assert.Equal("SI", Entorno.Estado("Pdf_generado", "0112202604179001122300110010010000000011234567817"))
    End Sub

    <Fact>
    Public Sub Enviar_al_sri_exige_la_firma_y_lanza_la_recepcion_y_la_autorizacion()
        Entorno.Clic(F, "btn_enviar_documento__sri")
        Assert.Contains("El documento aun no esta firmado, no se puede enviar al SRI...", D.Mensajes)
        ' The XML is generated and then signed by the external program, called with the company
        ' name plus "D" and the key. The signed file is copied to firmados and the row is marked
        ' signed.
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlfactura("001-001-000000001", "NO")
        Dim firmado As String = Entorno.Raiz & "/FIR-" & Factura & ".xml"
        File.Delete(firmado)
        ProgramasTests.Iniciar("firmarnuevo.exe", Entorno.EMPRESA & "D " & Factura).WaitForExit(30000)
        Assert.True(Esperar(Function() File.Exists(firmado)))
        File.Copy(firmado, Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/firmados/" & Factura & ".xml", True)
        Entorno.Ejecutar("update documentos_electronicos set Xml_firmado='SI' where Clave_acceso='" & Factura & "'")
        ' The grid holds the values read when it was listed, so the rows are listed again and the
        ' invoice is reselected before sending.
        F.presentar_listado_documentos()
        Seleccionar(Factura)
        Entorno.Clic(F, "btn_enviar_documento__sri")
        ' Sending leads to RECIBIDA and authorizing to Xml_autorizado SI, each reached
        ' asynchronously and waited for.
        Assert.True(Esperar(Function() Entorno.Estado("Respuesta_SRI", Factura) = "RECIBIDA"))
        Entorno.Clic(F, "btn_autorizar_documento")
        Assert.True(Esperar(Function() Entorno.Estado("Xml_autorizado", Factura) = "SI"))
    End Sub

    <Fact>
    Public Sub Reenviar_email_y_subir_a_web_entregan_los_archivos_de_la_fila()
        For Each carpeta As String In {"/var/tmp/facturacion-e/correo/new", "/var/tmp/facturacion-e/ftp/misfacturas"}
            For Each archivo As String In Directory.GetFiles(carpeta)
                File.Delete(archivo)
            Next
        Next
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & Factura & ".pdf", "%PDF")
        ' With the PDF and authorized XML in place, e-mail leaves one message and the web upload
        ' leaves two files.
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/autorizados/" & Factura & ".xml", "<autorizacion/>")
        Entorno.Clic(F, "btn_reenviar_email_cliente")
        Entorno.Clic(F, "btn_subir_web")
        Assert.True(Esperar(Function() Directory.GetFiles("/var/tmp/facturacion-e/correo/new").Length = 1 AndAlso Directory.GetFiles("/var/tmp/facturacion-e/ftp/misfacturas").Length = 2))
        Assert.Contains("To: juan.perez@clientes.test", File.ReadAllText(Directory.GetFiles("/var/tmp/facturacion-e/correo/new").Single()))
    End Sub

    <Fact>
    Public Sub Reenviar_email_sin_correo_del_cliente_avisa()
        ' A purchase liquidation, a type with no customer, and an invoice number with no row.
        Seleccionar("0112202603179001122300110010010000000011234567810")
        Entorno.Clic(F, "btn_reenviar_email_cliente")
        Entorno.Ejecutar("update documentos_electronicos set Numero_documento='001-001-000000099' where Clave_acceso='" & Factura & "'")
        ' Changing the number changes what the grid row holds, so the rows are listed again and
        ' the invoice reselected.
        F.presentar_listado_documentos()
        Seleccionar(Factura)
        Entorno.Clic(F, "btn_reenviar_email_cliente")
        ' Both cases, the type with no customer and the number with no invoice row, end in the
        ' same message.
        Assert.Equal(2, D.Mensajes.Where(Function(m) m = "El cliente no tiene un email valido...").Count())
    End Sub

    <Fact>
    Public Sub Eliminar_pide_confirmacion()
        D.Respuesta = DialogResult.No
        Entorno.Clic(F, "btn_eliminar")
        ' Answering No leaves all 8 rows. Yes deletes the selected row and lists again, leaving 7.
        Assert.Equal("Registros: 8", F.lbl_numero_registros.Text)
        D.Respuesta = DialogResult.Yes
        Entorno.Clic(F, "btn_eliminar")
        Assert.Equal("Registros: 7", F.lbl_numero_registros.Text)
        Assert.Equal(0, CInt(Entorno.Ejecutar("select count(*) from documentos_electronicos where Clave_acceso='" & Factura & "'")))
    End Sub

    ''' <summary>The key that now stands in the row of the invoice, checked for its check digit.</summary>
    Private Shared Function Clave_nueva() As String
        ' The key changes, so the row is found by type and number instead. The check digit is then
        ' recomputed from the first 48 digits and compared with position 49.
        Dim clave As String = CStr(Entorno.Ejecutar("select Clave_acceso from documentos_electronicos where Tipo_documento='FACTURA' and Numero_documento='001-001-000000001'"))
        Assert.Equal(digito_verificador(Mid(clave, 1, 48)), Mid(clave, 49, 1))
        Return clave
    End Function

    <Fact>
    Public Sub Produccion_cambia_el_ambiente_de_la_clave_y_de_la_fila()
        Entorno.Clic(F, "btn_pruebas_produccion")
        Dim clave As String = Clave_nueva()
        ' Only position 24 changes, from 1 to 2, and the check digit is recalculated.
        Assert.Equal(Mid(Factura, 1, 23) & "2" & Mid(Factura, 25, 24), Mid(clave, 1, 48))
        Assert.Equal("Produccion", Entorno.Estado("Ambiente", clave))
        Assert.Equal("Clave de acceso convertida a produccion", Entorno.Estado("Ultima_accion", clave))
    End Sub

    <Fact>
    Public Sub Aleatorios_cambia_solo_el_codigo_numerico()
        Entorno.Clic(F, "btn_generar_aleatorios")
        Dim clave As String = Clave_nueva()
        ' Positions 1 to 39 and 48 are kept, so only the random code in 40 to 47 can differ. The
        ' environment stays Pruebas.
        Assert.Equal(Mid(Factura, 1, 39), Mid(clave, 1, 39))
        Assert.Equal(Mid(Factura, 48, 1), Mid(clave, 48, 1))
        Assert.Equal("Pruebas", Entorno.Estado("Ambiente", clave))
    End Sub

    <Fact>
    Public Sub Ruc_pone_el_de_la_empresa()
        ' The RUC positions 11 to 23 are overwritten with nines. The button puts back the
        ' company's RUC, so the first 48 digits match the original key again.
        Entorno.Ejecutar("update documentos_electronicos set Clave_acceso='0112202601099999999999910010010000000011234567811' where Clave_acceso='" & Factura & "'")
        F.presentar_listado_documentos()
        Seleccionar("0112202601099999999999910010010000000011234567811")
        Entorno.Clic(F, "btn_ruc")
        Assert.Equal(Mid(Factura, 1, 48), Mid(Clave_nueva(), 1, 48))
    End Sub

    <Fact>
    Public Sub Punto_de_emision_rellena_con_ceros_lo_que_se_ingresa()
        D.Entradas.Enqueue("2")
        ' The two answers "2" and "15" are padded to three digits each, giving 002 and 015 at
        ' positions 25 to 30.
        D.Entradas.Enqueue("15")
        Entorno.Clic(F, "btn_punto_emision")
        Assert.Equal("002015", Mid(Clave_nueva(), 25, 6))
    End Sub

    <Fact>
    Public Sub Ver_en_visor_abre_el_xml_firmado()
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/firmados/" & Factura & ".xml", "<factura>firmada</factura>")
        Entorno.Clic(F, "lbl_ver_envisor")
        Dim visor As FrmVerXml = Application.OpenForms.OfType(Of FrmVerXml).Last()
        ' The label shows the program's own path form while the test writes the file under Raiz.
        ' The matching content shows that both name the same file.
        Assert.Equal("C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\firmados\" & Factura & ".xml", visor.lbl_nombre_archivo.Text)
        Assert.Equal("<factura>firmada</factura>", visor.txt_xml.Text)
        visor.Close()
    End Sub

    <Fact>
    Public Sub Exportar_xls_escribe_el_listado_separado_por_tabuladores()
        F.dlg_carpeta.SelectedPath = Carpeta
        Entorno.Clic(F, "btn_exportar_xls")
        Dim lineas As String() = File.ReadAllLines(Directory.GetFiles(Carpeta, "listado-*.xls").Single())
        ' The file has nine lines, a header plus the eight rows, and 14 tabs per line for the 15
        ' grid columns. The invoice key appears on the last line.
        Assert.Equal(9, lineas.Length)
        Assert.Equal(14, lineas(0).Count(Function(c) c = vbTab))
        Assert.Contains(vbTab & Factura & vbTab, lineas.Last())
    End Sub

    <Fact>
    Public Sub Buscar_ci_modificar_celular_y_whatsapp()
        D.Entradas.Enqueue("1710034065")
        Entorno.Clic(F, "btn_buscar_ci")
        Assert.Equal("JUAN PEREZ", F.lbl_nombre_ws.Text)
        Assert.Equal("0991234567", F.lbl_cel_ws.Text)
        ' A known CI fills in the name and mobile number and enables the WhatsApp button.
        Assert.True(F.btn_whatsapp.Enabled)
        D.Entradas.Enqueue("0987000111")
        Entorno.Invocar(F, "lbl_modifica_celular_Click", EventArgs.Empty)
        Assert.Equal("0987000111", CStr(Entorno.Ejecutar("select celular from clientes where ruc='1710034065'")))
        Entorno.Clic(F, "btn_whatsapp")
        Assert.True(Esperar(Function() File.Exists(Abiertos)))
        ' The saved number 0987000111 is opened with 593 in place of its leading 0, so the
        ' recorded address ends in 593987000111.
        Assert.Equal("https://wa.me/593987000111", File.ReadAllLines(Abiertos).Last())
        D.Entradas.Enqueue("0000000000")
        Entorno.Clic(F, "btn_buscar_ci")
        ' An unknown CI disables the button again.
        Assert.False(F.btn_whatsapp.Enabled)
    End Sub

    <Fact>
    Public Sub Descargar_copia_pdf_y_xml_autorizado()
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & Factura & ".pdf", "%PDF")
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/autorizados/" & Factura & ".xml", "<autorizacion/>")
        F.dlg_carpeta.SelectedPath = Carpeta
        ' Both the PDF and the authorized XML of the row are copied under their key names into the
        ' chosen folder.
        Entorno.Clic(F, "btn_descarga_archivos")
        Assert.Equal("%PDF", File.ReadAllText(Path.Combine(Carpeta, Factura & ".pdf")))
        Assert.Equal("<autorizacion/>", File.ReadAllText(Path.Combine(Carpeta, Factura & ".xml")))
    End Sub

    <Fact>
    Public Sub Centro_de_conocimiento_y_azure_abren_el_navegador()
        Entorno.Clic(F, "btn_centro_conocimiento")
        Entorno.Clic(F, "btn_azure")
        Assert.True(Esperar(Function() File.Exists(Abiertos) AndAlso File.ReadAllLines(Abiertos).Length = 2))
        ' The two launches may be recorded in either order, so the lines are sorted before
        ' comparing.
        Assert.Equal({"http://www.centro-errores.example", "https://portal.azure.com"}, File.ReadAllLines(Abiertos).OrderBy(Function(l) l))
    End Sub

    <Fact>
    Public Sub Otro_browser_guarda_el_programa_elegido()
        D.Dialogo = F.dlg_archivo
        D.Archivo = Entorno.Raiz & "/visor/visor"
        ' The program chosen in the file dialog is stored both in the registry setting and in the
        ' global that the program uses afterwards.
        Entorno.Clic(F, "btn_borrar_browser")
        Assert.Equal(D.Archivo, GetSetting("Facturacion-E", Entorno.EMPRESA, "Acrobat_reader_ubicacion"))
        Assert.Equal(D.Archivo, G_Acrobat_reader_ubicacion)
    End Sub
End Class
