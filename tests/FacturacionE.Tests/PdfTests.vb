''' <summary>The PDF of each document type, written through FrmGeneraPDF as the pipeline starts it.</summary>
Public Class PdfTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    Private ReadOnly Dialogos As New Dialogos
    Private ReadOnly Principal As frm_facturacion_electronica

    Public Sub New()
        ' Principal opens the sample company. Tests change its controls and call
        ' cargar_configuracion_a_variables_globales so that FrmGeneraPDF draws with those
        ' settings.
        Principal = Entorno.Principal()
        ' An existing PDF is not rewritten, so every test must start with an empty pdfs folder for
        ' its PDF to be drawn.
        For Each pdf As String In Directory.GetFiles(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs")
            File.Delete(pdf)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Principal.Dispose()
        Dialogos.Dispose()
        Base.Dispose()
    End Sub

    ''' <summary>Runs FrmGeneraPDF as step 1 of the pipeline fills it; returns the PDF's text, "" when none was written.</summary>
    Public Shared Function Generar(clave As String, numero As String, tipo As String) As String
        ' The key goes into three of the boxes; the others get the number, the current time, the
        ' type code and NO.
        Using fr As New FrmGeneraPDF
            fr.TextBox1.Text = clave
            fr.TextBox2.Text = numero
            fr.TextBox3.Text = clave
            fr.TextBox4.Text = Date.Now
            fr.TextBox5.Text = clave
            fr.TextBox6.Text = tipo
            fr.TextBox7.Text = "NO"
            ' Load runs first, then one direct Timer1_Tick, so the PDF is written synchronously
            ' before the form is disposed.
            Entorno.Invocar(fr, "FrmGeneraPDF_Load", EventArgs.Empty)
            Entorno.Invocar(fr, "Timer1_Tick", EventArgs.Empty)
        End Using
        Return TextoPdf(clave)
    End Function

    Public Shared Function TextoPdf(clave As String) As String
        Dim pdf As String = Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & clave & ".pdf"
        If Not File.Exists(pdf) Then Return ""
        Return Texto(pdf)
    End Function

    Public Shared Function Texto(pdf As String) As String
        ' The -layout option keeps each row's columns on one line, which the \s+ patterns in the
        ' asserts rely on, and "-" sends the text to standard output. The output is read to the
        ' end before WaitForExit, so a full pipe cannot block the child.
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim salida As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return salida
    End Function

    <Fact>
    Public Sub Factura_con_cliente_detalle_descuento_propina_y_codigo_de_barras()
        ' With three price decimals, the line expects the price as 5.250 while quantity and line
        ' total keep two decimals.
        Principal.chk_reducir_fuente_descripcion_pdf.Checked = True
        Principal.cmb_numero_decimales_en_precio.Text = "3"
        Principal.txt_campo_codigo_alterno.Text = "codigoalterno"
        Principal.txt_texto_debo_pagare.Text = "Debo y pagare a la orden"
        Principal.cargar_configuracion_a_variables_globales()
        Dim texto As String = Generar("0112202601179001122300110010010000000011234567818", "001-001-000000001", "FA")
        Assert.Contains("FACTURA N.001-001-000000001", texto)
        Assert.Contains("JUAN PEREZ", texto)
        Assert.Contains("7861234500011", texto)
        Assert.Matches("CUADERNO UNIVERSITARIO 100 HOJAS \(UNIDAD\)\s+5.250\s+1.00\s+20.00", texto)
        Assert.Matches("PROPINA\s+2.00", texto)
        Assert.Matches("VALOR TOTAL\s+37.00", texto)
        Assert.Contains("Debo y pagare a la orden", texto)
        Assert.Contains("CARLOS RUIZ", texto)
        ' The barcode is expected as foto_FA.jpg in the pdfs folder, and the PDF must embed an
        ' image. Spaces are removed first, so either spacing of /Subtype /Image matches.
        Assert.True(File.Exists(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/foto_FA.jpg"))
        Assert.Contains("/Subtype/Image", File.ReadAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/0112202601179001122300110010010000000011234567818.pdf").Replace(" ", ""))
    End Sub

    <Fact>
    Public Sub Nota_de_credito_con_la_factura_que_modifica()
        Dim texto As String = Generar("0112202604179001122300110010010000000011234567817", "001-001-000000001", "NC")
        Assert.Contains("NOTA DE CREDITO N.001-001-000000001", texto)
        Assert.Contains("COMPROBANTE QUE SE MODIFICA: FACTURA 001-001-000000001", texto)
        Assert.Matches("VALOR TOTAL\s+5.75", texto)
    End Sub

    <Fact>
    Public Sub Retenciones_de_las_tres_tablas()
        ' RE, RE1 and RE2 each read a different retention table, and each is checked by its
        ' supplier or referenced document and its total.
        Dim compra As String = Generar("0112202607179001122300110010010000000011234567816", "001-001-000000001", "RE")
        Assert.Contains("SUMINISTROS ANDINOS S.A.", compra)
        Assert.Matches("TOTAL RETENIDO\s+12.50", compra)
        Dim liquidacion As String = Generar("0112202607179001122300110010010000000021234567811", "001-001-000000002", "RE1")
        Assert.Contains("COMPROBANTE: LIQUIDACION DE COMPRA 001-001-000000001", liquidacion)
        Assert.Matches("TOTAL RETENIDO\s+5.00", liquidacion)
        Dim nota_venta As String = Generar("0112202607179001122300110010010000000031234567817", "001-001-000000003", "RE2")
        Assert.Contains("COMPROBANTE: NOTA DE VENTA 001-001-000000321", nota_venta)
    End Sub

    <Fact>
    Public Sub Guia_de_remision_con_transportista_y_mercaderia_de_la_factura()
        Dim texto As String = Generar("0112202606179001122300110010010000000011234567811", "001-001-000000001", "GR")
        Assert.Contains("GUIA DE REMISION N.001-001-000000001", texto)
        Assert.Contains("TRANSPORTES RAPIDOS S.A.", texto)
        Assert.Contains("SERVICIO DE TRANSPORTE LOCAL", texto)
    End Sub

    <Fact>
    Public Sub Liquidacion_de_compra_suma_sin_iva()
        Dim texto As String = Generar("0112202603179001122300110010010000000011234567810", "001-001-000000001", "LC")
        Assert.Contains("LIQUIDACION DE COMPRA N.001-001-000000001", texto)
        Assert.Matches("SUBTOTAL 0%\s+50.00", texto)
        Assert.Matches("VALOR TOTAL\s+50.00", texto)
    End Sub

    <Fact>
    Public Sub Documento_sin_registro_no_escribe_pdf_y_deja_log()
        ' The start is set one second back, so logs written in the same second as the test still
        ' count despite the timestamp resolution.
        Dim inicio As Date = Now.AddSeconds(-1)
        ' This key and number have no row in the sample data, so no PDF is written and Generar
        ' returns "".
        Assert.Equal("", Generar("0112202601179001122300110010010000000991234567811", "001-001-000000099", "FA"))
        Dim escritos As IEnumerable(Of String) = Directory.GetFiles(Entorno.Raiz & "/log").Where(Function(l) File.GetLastWriteTime(l) >= inicio)
        Assert.Contains(escritos, Function(l) File.ReadAllText(l).Contains("001-001-000000099"))
    End Sub

    <Fact>
    Public Sub Nota_de_debito_y_sin_email_del_cliente_no_deja_pdf()
        Const nota As String = "0112202605179001122300110010010000000011234567812"
        ' A header and a detail line are added so the debit note has data. The expected total
        ' 11.50 equals the header's 10 plus 0 plus 1.5.
        Entorno.Ejecutar("insert into notacreditoNDcab values ('001-001-000000001','2026-12-01','1710034065',10,0,1.5)")
        Entorno.Ejecutar("insert into notacreditoNDdet values ('001-001-000000001','P001',2,5,'INTERES POR MORA')")
        Dim texto As String = Generar(nota, "001-001-000000001", "ND")
        Assert.Contains("NOTA DE DEBITO N.001-001-000000001", texto)
        ' The detail line multiplies 2 by 5, giving the 5.00 price and the 10.00 line total that
        ' the pattern expects.
        Assert.Matches("INTERES POR MORA\s+5.00\s+10.00", texto)
        Assert.Matches("VALOR TOTAL\s+11.50", texto)
        ' An error while drawing leaves no PDF, so the next review writes it again.
        File.Delete(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & nota & ".pdf")
        ' With the client's e-mail set to NULL, drawing the same note again must leave no PDF.
        Entorno.Ejecutar("update clientes set email=NULL where ruc='1710034065'")
        Generar(nota, "001-001-000000001", "ND")
        Assert.False(File.Exists(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & nota & ".pdf"))
    End Sub

    <Fact>
    Public Sub Pdf_existente_no_se_reescribe()
        Dim pdf As String = Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/0112202604179001122300110010010000000011234567817.pdf"
        ' Because a file already exists at that path, generation must leave it as it is, even
        ' though it is not a PDF.
        File.WriteAllText(pdf, "anterior")
        Generar("0112202604179001122300110010010000000011234567817", "001-001-000000001", "NC")
        Assert.Equal("anterior", File.ReadAllText(pdf))
    End Sub

    ''' <summary>The rectangles drawn on the first page of a PDF, each as x, y, width and height.</summary>
    Public Shared Function Rectangulos(pdf As String) As Single()()
        ' Reads the raw content stream of page 1. The pattern takes the four operands written
        ' before each "re" operator, and \b keeps it from matching longer operators that begin
        ' with re.
        Dim lector As New iTextSharp.text.pdf.PdfReader(pdf)
        Dim contenido As String = Text.Encoding.ASCII.GetString(lector.GetPageContent(1))
        lector.Close()
        ' The operands are parsed with the invariant culture because PDF content writes numbers
        ' with a dot.
        Return Text.RegularExpressions.Regex.Matches(contenido, "(\S+) (\S+) (\S+) (\S+) re\b").Cast(Of Text.RegularExpressions.Match).Select(
            Function(m) m.Groups.Cast(Of Text.RegularExpressions.Group).Skip(1).Select(Function(g) Single.Parse(g.Value, Globalization.CultureInfo.InvariantCulture)).ToArray()).ToArray()
    End Function

    Private Shared Function Rectangulos_documento(clave As String) As Integer
        Return Rectangulos(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & clave & ".pdf").Length
    End Function

    <Fact>
    Public Sub Factura_con_formato_sri_con_tablas_pone_las_lineas_en_celdas()
        Const clave As String = "0112202601179001122300110010010000000011234567818"
        ' The SRI format is drawn first and its rectangles counted. The PDF is then deleted, since
        ' an existing PDF is not rewritten, so the tables format can be drawn. The tables format
        ' must add exactly 3 * 6 = 18 rectangles.
        Principal.rb_formato_factura_sri.Checked = True
        Principal.cargar_configuracion_a_variables_globales()
        Generar(clave, "001-001-000000001", "FA")
        Dim rectangulos_sri As Integer = Rectangulos_documento(clave)
        File.Delete(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & clave & ".pdf")
        Principal.rb_formato_factura_sri_tablas.Checked = True
        Principal.cargar_configuracion_a_variables_globales()
        Dim tablas As String = Generar(clave, "001-001-000000001", "FA")
        Assert.Contains("ARROZ FLOR 2 KG PROMOCION", tablas)
        Assert.Equal(rectangulos_sri + 3 * 6, Rectangulos_documento(clave))
    End Sub

    <Fact>
    Public Sub Nota_de_credito_con_el_producto_en_dos_bodegas_lista_la_linea_una_vez()
        Const clave As String = "0112202604179001122300110010010000000011234567817"
        ' Adds product P001 in a second warehouse, B2, so a join on the product code could repeat
        ' the note's line.
        Entorno.Ejecutar("insert into productos values ('P001','B2','CUADERNO EN OTRA BODEGA','S','UNIDAD','')")
        Dim texto As String = Generar(clave, "001-001-000000001", "NC")
        ' The credit note's XML is generated through the form's default instance, and it is
        ' expected under Raiz as ORI- followed by the key.
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlncredito("001-001-000000001", "NO")
        Assert.Single(Text.RegularExpressions.Regex.Matches(texto, "P001"))
        ' Both the PDF text and the XML must list the line once: one P001 and one detalle element.
        Assert.Single(Text.RegularExpressions.Regex.Matches(File.ReadAllText(Entorno.Raiz & "/ORI-" & clave & ".xml"), "<detalle>"))
    End Sub
End Class
