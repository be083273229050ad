''' <summary>The XML and Data tabs, FrmPdfCeldas and the weekly backup.</summary>
Public Class DatosTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in declaration order: environment, then dialog capture, then the main
    ''' form. Dispose releases them in the reverse order.
    ''' </summary>
    Private ReadOnly Base As New Entorno
    Private ReadOnly D As New Dialogos
    Private ReadOnly F As frm_facturacion_electronica = Entorno.Principal()

    Public Sub New()
        ' Messages raised while the form opens are dropped, so assertions using Single() or Last()
        ' see only what the test itself caused.
        D.Mensajes.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The export target is dropped after each test so that later runs start without it. The
        ' export test also drops it first, in case an earlier run left it behind.
        Entorno.Ejecutar("drop database if exists copia_prueba")
        F.Dispose()
        D.Dispose()
        Base.Dispose()
    End Sub

    <Fact>
    Public Sub Digito_verificador_de_la_clave_del_ejemplo()
        ' The 48-digit key without a check digit gets 8 appended, giving the 49-digit key. A
        ' 4-digit input such as "0112" only produces the length message.
        F.txt_clave_sin_digito_verificador.Text = "011220260117900112230011001001000000001123456781"
        Entorno.Clic(F, "btn_generar_digito_verificador")
        Assert.Equal("8", F.txt_digito_verificador.Text)
        Assert.Equal("0112202601179001122300110010010000000011234567818", F.txt_clave_con_digito_verificador.Text)
        F.txt_clave_sin_digito_verificador.Text = "0112"
        Entorno.Clic(F, "btn_generar_digito_verificador")
        Assert.StartsWith("La clave sin digito verificador debe tener 48 digitos", D.Mensajes.Single())
    End Sub

    <Fact>
    Public Sub Caracteres_de_control_en_la_base_y_en_un_archivo()
        ' char(9) puts a tab inside a customer name. The scan reports it by table, field and the
        ' row's ruc.
        Entorno.Ejecutar("update clientes set nombre=concat('JUAN', char(9), 'PEREZ') where ruc='1710034065'")
        Entorno.Clic(F, "Button1")
        Assert.Contains("Tabla: clientes Campo: nombre Registro: 1710034065", D.Mensajes.Single())
        Dim archivo As String = Path.Combine(Path.GetTempPath(), "control.txt")
        File.WriteAllText(archivo, "linea limpia" & vbLf & "con" & Chr(31) & "control" & vbLf)
        ' The captured file dialog is made to return this temporary file when Button2 asks for
        ' one.
        D.Dialogo = F.dlg_archivo
        D.Archivo = archivo
        Entorno.Clic(F, "Button2")
        Assert.Contains("Linea 2: con" & Chr(31) & "control", D.Mensajes.Last())
        Assert.DoesNotContain("Linea 1", D.Mensajes.Last())
    End Sub

    <Fact>
    Public Sub Respaldos_de_clientes_y_proveedores()
        Entorno.Clic(F, "btn_resp_cli")
        Entorno.Clic(F, "btn_resp_prov")
        ' Backup files are named by table, company and the date as yyyyMMdd. The customers file
        ' has four lines: a tab-separated header starting with ruc and nombre, then three
        ' customers.
        Dim clientes As String() = File.ReadAllLines(Entorno.Raiz & "/respaldos/clientes-" & Entorno.EMPRESA & "-" & Format(Now, "yyyyMMdd") & ".txt")
        Assert.Equal(4, clientes.Length)
        Assert.StartsWith("ruc" & vbTab & "nombre", clientes(0))
        Assert.Contains("1710034065" & vbTab & "JUAN PEREZ", clientes(1) & clientes(2) & clientes(3))
        Assert.Equal(3, File.ReadAllLines(Entorno.Raiz & "/respaldos/proveedores-" & Entorno.EMPRESA & "-" & Format(Now, "yyyyMMdd") & ".txt").Length)
    End Sub

    <Fact>
    Public Sub Exportar_a_otra_base_y_comparar()
        Entorno.Ejecutar("drop database if exists copia_prueba")
        F.txt_base_de_datos_destino.Text = "copia_prueba"
        ' Exporting to a database that does not exist builds it with structure and data. Every
        ' table is listed, none is reported as not passed, and all 8 document rows arrive.
        Entorno.Clic(F, "btn_exporta_bd_local_a_bd_externa")
        Dim tablas As String() = F.lst_tablas.Items.Cast(Of String).ToArray()
        Assert.Contains("documentos_electronicos", tablas)
        Assert.Empty(F.lst_no_pasadas.Items)
        Assert.Equal(8, CInt(Entorno.Ejecutar("select count(*) from copia_prueba.documentos_electronicos")))
        For Each tabla As String In tablas
            Entorno.Ejecutar("delete from copia_prueba." & tabla)
        Next
        ' With every copied table emptied, this button fills the existing structure again. It
        ' lists the same tables and restores the three customers.
        Entorno.Clic(F, "btn_exporta_BD_a_externa_conestructura_previa")
        Assert.Equal(tablas, F.lst_tablas.Items.Cast(Of String))
        Assert.Equal(3, CInt(Entorno.Ejecutar("select count(*) from copia_prueba.clientes")))
        Entorno.Clic(F, "btn_comparar_bd_local_exportar")
        Assert.Equal(tablas, F.lst_tablas.Items.Cast(Of String))
        Entorno.Ejecutar("drop table copia_prueba.vendedores")
        ' Once vendedores is dropped from the copy, the comparison reports it alone as not passed,
        ' and the table list is one shorter.
        Entorno.Clic(F, "btn_comparar_bd_local_exportar")
        Assert.StartsWith("vendedores: ", F.lst_no_pasadas.Items.Cast(Of String).Single())
        Assert.Equal(tablas.Length - 1, F.lst_tablas.Items.Count)
    End Sub

    <Fact>
    Public Sub Colocar_en_si_solo_cambia_los_autorizados()
        Const autorizada As String = "0112202604179001122300110010010000000011234567817"
        Entorno.Ejecutar("update documentos_electronicos set Xml_autorizado='SI' where Clave_acceso='" & autorizada & "'")
        ConfiguracionTests.Preparar_listado(F)
        ' Both buttons change only rows whose XML is authorized. The other seven rows keep NO for
        ' both e-mail and FTP.
        Entorno.Clic(F, "btn_colocar_en_si_enviados_email")
        Entorno.Clic(F, "btn_colocar_en_si_subidos_ftp")
        Assert.Equal("SI", Entorno.Estado("Documentos_enviados_email", autorizada))
        Assert.Equal("SI", Entorno.Estado("Documentos_subidos_ftp", autorizada))
        Assert.Equal(7, CInt(Entorno.Ejecutar("select count(*) from documentos_electronicos where Documentos_enviados_email='NO' and Documentos_subidos_ftp='NO'")))
    End Sub

    <Fact>
    Public Sub Celdas_en_pdf_cada_boton_escribe_su_pdf()
        ' An empty input makes any console read in the PDF form return at once instead of waiting.
        ' The captured output is then searched for the reported heights.
        Console.SetIn(New StringReader(""))
        Dim consola As New StringWriter
        Console.SetOut(consola)
        ' Old PDFs are deleted so that each file read later must have been written during this
        ' run.
        Dim pdfs As String() = {"/z:/output.pdf", "/z:/output1.pdf", "/z:/output2.pdf", "/z:/output3.pdf", "/z:/output4.pdf", "/z:/output5.pdf", "/z:/output6.pdf", "/z:/output7.pdf", "/tabla.pdf", "/ruta_del_archivo.pdf", "/z:/tabla.pdf", "/z:/alto_tabla.pdf"}
        For Each pdf As String In pdfs
            File.Delete(pdf)
        Next
        Entorno.Clic(F, "btn_celdas")
        Dim celdas As FrmPdfCeldas = Application.OpenForms.OfType(Of FrmPdfCeldas).Single()
        For Each boton As String In {"btn_generar", "btn_generar1", "btn_generar2", "btn_tabla", "anchos_columnas", "btn_varias_paginas", "btn_inicio_tabla", "btn_tabla_sin_bordes", "btn_tabla_fuentes", "btn_tabla_borde", "btn_alto_celda", "btn_alto_tabla"}
            Try
                Entorno.Clic(celdas, boton)
            Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
                ' btn_tabla_fuentes and btn_tabla_borde then open their PDF through the desktop, which Mono cannot do here.
            End Try
        Next
        celdas.Close()
        ' Standard output is restored with AutoFlush, so later writes are not held in a buffer.
        Console.SetOut(New StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True})
        For Each pdf As String In pdfs
            Assert.True(File.ReadAllText(pdf).StartsWith("%PDF"), pdf)
        Next
        ' The cell is drawn at its place as well as in the flow of the page.
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(PdfTests.Texto("/z:/output2.pdf"), "Texto en la posici").Count)
        ' The bordered table starting at x = 100 ends within the A4 page.
        Assert.True(PdfTests.Rectangulos("/ruta_del_archivo.pdf").Max(Function(r) r(0) + r(2)) <= iTextSharp.text.PageSize.A4.Width)
        ' The reported heights are those of the cells and rows drawn: every row of the height table, the last one completed.
        Dim alto_celda As Single = Single.Parse(Text.RegularExpressions.Regex.Match(consola.ToString(), "Alto de la celda 1: (\S+)").Groups(1).Value)
        ' A precision of 1 compares the two heights rounded to one decimal place.
        Assert.Equal(PdfTests.Rectangulos("/z:/tabla.pdf")(0)(3), alto_celda, 1)
        Dim celdas_alto_tabla As Single()() = PdfTests.Rectangulos("/z:/alto_tabla.pdf")
        Assert.Equal(6, celdas_alto_tabla.Length)
        Dim alto_tabla As Single = Single.Parse(Text.RegularExpressions.Regex.Match(consola.ToString(), "Alto total de la tabla: (\S+)").Groups(1).Value)
        ' The six cell rectangles make up the table. The reported total equals the heights of
        ' rectangles 0 and 3 added together, one from each row.
        Assert.Equal(celdas_alto_tabla(0)(3) + celdas_alto_tabla(3)(3), alto_tabla, 1)
    End Sub

    <Fact>
    Public Sub Respaldo_semanal_corre_a_los_siete_dias()
        Dim respaldos As String = "/var/tmp/facturacion-e/ftp/respaldos"
        For Each archivo As String In Directory.GetFiles(respaldos)
            File.Delete(archivo)
        Next
        ' A last backup two days ago is too recent, so the tick writes nothing.
        SaveSetting("Facturacion-E", Entorno.EMPRESA, "Fecha_ultimo_respaldo", Format(Date.Today.AddDays(-2), "yyyy-MM-dd"))
        Entorno.Invocar(F, "Timer_respaldo_dia_semana_Tick", EventArgs.Empty)
        Assert.Empty(Directory.GetFiles(respaldos))
        ' At seven days the tick writes the backup to the FTP folder and stores today's date in
        ' the same yyyy-MM-dd form it reads.
        SaveSetting("Facturacion-E", Entorno.EMPRESA, "Fecha_ultimo_respaldo", Format(Date.Today.AddDays(-7), "yyyy-MM-dd"))
        Entorno.Invocar(F, "Timer_respaldo_dia_semana_Tick", EventArgs.Empty)
        Assert.NotEmpty(Directory.GetFiles(respaldos))
        Assert.Equal(Format(Date.Today, "yyyy-MM-dd"), GetSetting("Facturacion-E", Entorno.EMPRESA, "Fecha_ultimo_respaldo"))
    End Sub
End Class
