''' <summary>Execution mode: the start timer and the review that takes each pending row through every step.</summary>
Public Class EjecucionTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test reloads the sample
    ''' database from schema.sql and datos_ejemplo.sql. It also backs up the registry settings, and
    ''' Base puts them back when the test ends.
    ''' </summary>
    Private ReadOnly Base As New Entorno
    ''' <summary>
    ''' Dialogos answers message boxes from a WinForms timer, which only ticks while messages are
    ''' pumped, for example inside Esperar or a modal dialog's own loop.
    ''' </summary>
    Private ReadOnly Dialogos As New Dialogos

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposal runs in the reverse order of creation, so the dialog clock stops before the
        ' settings are put back.
        Dialogos.Dispose()
        Base.Dispose()
    End Sub

    ''' <summary>Lets the window's timers and the launched programs run for a while.</summary>
    Public Shared Sub Esperar(segundos As Double)
        ' Loops on DoEvents instead of one long Sleep, so WinForms timers, including Dialogos'
        ' clock, keep firing on this thread. It checks every 50 ms, so Esperar(3) returns after
        ' about three seconds.
        Dim hasta As Date = Now.AddSeconds(segundos)
        Do While Now < hasta
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>One review of the sample company, as Timer_revisar runs it, without refreshing the list.</summary>
    Private Shared Sub Revisar_una_vez()
        ' Principal opens the sample company as configuration mode leaves it. The Using block
        ' disposes the form, and its timers with it, right after the single tick.
        Using f As frm_facturacion_electronica = Entorno.Principal()
            f.chk_actualizar_cada_revision.Checked = False
            ' The handler is called by reflection, so exactly one review runs synchronously here
            ' instead of waiting for the timer's interval.
            Entorno.Invocar(f, "Timer_revisar_Tick", EventArgs.Empty)
        End Using
    End Sub

    <Fact>
    Public Sub Inicio_carga_la_empresa_de_la_linea_de_comando_y_arranca_la_revision()
        Using f As New frm_facturacion_electronica
            ConfiguracionTests.Preparar_listado(f)
            ' The start tick is expected to take the company from linea_comando; the asserts below
            ' check that the sample company was selected and that execution mode was entered.
            linea_comando = Entorno.EMPRESA
            Entorno.Invocar(f, "Timer_iniciar_programa_Tick", EventArgs.Empty)
            ' The start timer must switch itself off so it fires only once. The review timer is
            ' then expected to run every 30000 ms, which is 30 seconds.
            Assert.False(f.Timer_iniciar_programa.Enabled)
            Assert.Equal(Entorno.EMPRESA, f.lbl_empresa_seleccionada.Text)
            Assert.Equal("Modo: Ejecución", f.lbl_modo_sistema.Text)
            Assert.Equal(30000, f.Timer_revisar.Interval)
            Assert.True(f.Timer_revisar.Enabled AndAlso f.Timer_conteo.Enabled)
            Assert.Equal("Registros: 8", f.lbl_numero_registros.Text)
            ' Two direct ticks must leave the counter at "2", so each tick adds one starting from
            ' zero.
            Entorno.Invocar(f, "Timer_conteo_Tick", EventArgs.Empty)
            Entorno.Invocar(f, "Timer_conteo_Tick", EventArgs.Empty)
            Assert.Equal("2", f.lbl_conteo.Text)
            ' The start tick left both timers running, so they are stopped by hand before the form
            ' is disposed.
            f.Timer_revisar.Enabled = False
            f.Timer_conteo.Enabled = False
        End Using
    End Sub

    <Fact>
    Public Sub Revision_lleva_cada_fila_hasta_autorizarla_y_devuelve_la_clave_errada()
        Const guia As String = "0112202606179001122300110010010000000011234567811"
        Const errada As String = "0112202601179001122300110010010000000011234567812"
        ' The first delete keeps only rows that are GUIA or numbered 001-001-000000001. The second
        ' delete then drops every type other than GUIA and FACTURA. What is left is the guide rows
        ' plus invoice 001-001-000000001.
        Entorno.Ejecutar("delete from documentos_electronicos where Tipo_documento<>'GUIA' and Numero_documento<>'001-001-000000001'")
        Entorno.Ejecutar("delete from documentos_electronicos where Tipo_documento not in ('GUIA','FACTURA')")
        ' The invoice gets errada as its access key; the test expects SRI to return it with a
        ' detail that mentions the check digit.
        Entorno.Ejecutar("update documentos_electronicos set Clave_acceso='" & errada & "' where Tipo_documento='FACTURA'")
        ' Deleting every file under the company's Docs folder forces each step to be redone, so
        ' any file found later was written by this review.
        For Each archivo As String In Directory.GetFiles(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA, "*", SearchOption.AllDirectories)
            File.Delete(archivo)
        Next
        Using f As frm_facturacion_electronica = Entorno.Principal()
            f.chk_actualizar_cada_revision.Checked = False
            ' Runs up to 8 reviews, 3 seconds apart, because each review is expected to move a row
            ' forward only by steps while the programs it starts run during Esperar. The loop ends
            ' early once the guide is authorised and stored and the invoice is returned.
            For vuelta As Integer = 1 To 8
                Entorno.Invocar(f, "Timer_revisar_Tick", EventArgs.Empty)
                Esperar(3)
                If Entorno.Estado("Xml_autorizado", guia) = "SI" AndAlso Entorno.Estado("Respuesta_SRI", errada) = "DEVUELTA" AndAlso
                   File.Exists(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/autorizados/" & guia & ".xml") Then Exit For
            Next
        End Using
        ' The guide must have every step set to SI, from PDF through authorisation.
        For Each paso As String In {"Pdf_generado", "Xml_generado", "Xml_firmado", "Xml_autorizado"}
            Assert.Equal("SI", Entorno.Estado(paso, guia))
        Next
        Assert.True(File.Exists(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & guia & ".pdf"))
        Assert.Contains("<estado>AUTORIZADO</estado>", File.ReadAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/autorizados/" & guia & ".xml"))
        Assert.Equal("DEVUELTA", Entorno.Estado("Respuesta_SRI", errada))
        Assert.Contains("digito verificador", Entorno.Estado("detalle_autorizacion", errada))
        Assert.Equal("NO", Entorno.Estado("Xml_autorizado", errada))
    End Sub

    <Fact>
    Public Sub Fila_con_un_nulo_no_detiene_los_pasos_siguientes()
        Const nula As String = "0112202604179001122300110010010000000011234567817"
        Const factura As String = "0112202601179001122300110010010000000011234567818"
        ' Only the two rows remain, so the review handles nothing but them.
        Entorno.Ejecutar("delete from documentos_electronicos where Clave_acceso not in ('" & nula & "','" & factura & "')")
        ' This row reads as generated, signed and authorised but has a NULL Ultima_accion, so the
        ' review meets a null while reading it.
        Entorno.Ejecutar("update documentos_electronicos set Ultima_accion=NULL, Xml_generado='SI', Xml_firmado='SI', Respuesta_SRI='AUTORIZADO' where Clave_acceso='" & nula & "'")
        ' The invoice has only its PDF done, so its next step is XML generation.
        Entorno.Ejecutar("update documentos_electronicos set Pdf_generado='SI' where Clave_acceso='" & factura & "'")
        Revisar_una_vez()
        ' One review must still generate the invoice's XML even though the other row held a null.
        Assert.Equal("SI", Entorno.Estado("Xml_generado", factura))
    End Sub

    <Fact>
    Public Sub Ambiente_desconocido_detiene_la_revision_antes_de_enviar_al_sri()
        Const nota As String = "0112202604179001122300110010010000000011234567817"
        Entorno.Ejecutar("delete from documentos_electronicos where Clave_acceso<>'" & nota & "'")
        ' 'Otro' is neither Pruebas nor Produccion. With PDF, XML and signature already SI, the
        ' next step for this row would be sending it to SRI.
        Entorno.Ejecutar("update documentos_electronicos set Pdf_generado='SI', Xml_generado='SI', Xml_firmado='SI', Ambiente='Otro' where Clave_acceso='" & nota & "'")
        Revisar_una_vez()
        ' The message is caught and recorded by Dialogos, which answers it with OK.
        Assert.Contains("En la tabla Documentos electronicos el campo ambiente tiene que estar Pruebas o Produccion", Dialogos.Mensajes)
        ' Ultima_accion must read as empty, so nothing was recorded for a send.
        Assert.Equal("", Entorno.Estado("Ultima_accion", nota))
    End Sub
End Class
