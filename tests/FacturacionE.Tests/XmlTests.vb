Imports System.Xml.Linq

''' <summary>Step 2 of the review: the unsigned XML of each document type, checked against the required elements of its SRI schema.</summary>
Public Class XmlTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in order, so Base and Dialogos exist before Principal is created;
    ''' Dispose releases them in reverse order.
    ''' </summary>
    Private ReadOnly Base As New Entorno
    Private ReadOnly Dialogos As New Dialogos
    Private ReadOnly Principal As frm_facturacion_electronica = Entorno.Principal()

    Public Sub Dispose() Implements IDisposable.Dispose
        Principal.Dispose()
        Dialogos.Dispose()
        Base.Dispose()
    End Sub

    ''' <summary>
    ''' Elements every document type must carry under infoTributaria, whatever its schema.
    ''' </summary>
    Private Shared ReadOnly Campos_tributaria As String() = {"ambiente", "tipoEmision", "razonSocial", "ruc", "claveAcceso", "codDoc", "estab", "ptoEmi", "secuencial", "dirMatriz"}

    ''' <summary>Reads ORI-clave.xml and checks the root, the infoTributaria and the required elements under bloque.</summary>
    Private Shared Function Leer(clave As String, raiz As String, codigo As String, bloque As String, requeridos As String()) As XElement
        ' Reads the file the generator wrote to Entorno.Raiz, named "ORI-" followed by the access
        ' key.
        Dim xml As XElement = XElement.Load(Entorno.Raiz & "/ORI-" & clave & ".xml")
        Assert.Equal(raiz, xml.Name.LocalName)
        Assert.Equal("comprobante", xml.@id)
        Dim tributaria As XElement = xml.Element("infoTributaria")
        For Each nombre As String In Campos_tributaria
            Assert.NotNull(tributaria.Element(nombre))
        Next
        ' Every document type in these tests is expected to carry ambiente "1".
        Assert.Equal("1", tributaria.Element("ambiente").Value)
        Assert.Equal(clave, tributaria.Element("claveAcceso").Value)
        Assert.Equal(codigo, tributaria.Element("codDoc").Value)
        ' Mid is 1-based: characters 31 to 39 of the 49-digit key must equal secuencial; for the
        ' invoice key 0112202601179001122300110010010000000011234567818 that is "000000001".
        Assert.Equal(Mid(clave, 31, 9), tributaria.Element("secuencial").Value)
        For Each nombre As String In requeridos
            ' The message names the missing block/element path, so a failure shows which element
            ' is absent.
            Assert.True(xml.Element(bloque).Element(nombre) IsNot Nothing, bloque & "/" & nombre)
        Next
        Return xml
    End Function

    <Fact>
    Public Sub Factura_con_impuestos_pagos_y_detalles()
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlfactura("001-001-000000001", "NO")
        Dim xml As XElement = Leer("0112202601179001122300110010010000000011234567818", "factura", "01", "infoFactura",
            {"fechaEmision", "obligadoContabilidad", "tipoIdentificacionComprador", "razonSocialComprador", "identificacionComprador", "totalSinImpuestos", "totalDescuento", "totalConImpuestos", "propina", "importeTotal", "pagos"})
        ' The ... axis searches all descendants and Value takes the first match.
        Assert.Equal("37.00", xml...<importeTotal>.Value)
        Assert.Equal("05", xml...<tipoIdentificacionComprador>.Value)
        ' Exactly two totalImpuesto blocks, in this order, with codes 4 then 0.
        Assert.Equal({"4", "0"}, xml...<totalImpuesto>.<codigoPorcentaje>.Select(Function(c) c.Value))
        Dim detalle As XElement = xml...<detalle>.First()
        ' Compares the whole child sequence, so an extra, missing or reordered element in detalle
        ' fails.
        Assert.Equal({"codigoPrincipal", "descripcion", "cantidad", "precioUnitario", "descuento", "precioTotalSinImpuesto", "impuestos"}, detalle.Elements().Select(Function(e) e.Name.LocalName))
        Assert.Equal("3.00", detalle...<valor>.Value)
        ' Only the first campoAdicional is checked.
        Assert.Equal("juan.perez@clientes.test", xml...<campoAdicional>.First().Value)
    End Sub

    <Fact>
    Public Sub Nota_de_credito_con_documento_modificado()
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlncredito("001-001-000000001", "NO")
        Dim xml As XElement = Leer("0112202604179001122300110010010000000011234567817", "notaCredito", "04", "infoNotaCredito",
            {"fechaEmision", "tipoIdentificacionComprador", "razonSocialComprador", "identificacionComprador", "codDocModificado", "numDocModificado", "fechaEmisionDocSustento", "totalSinImpuestos", "valorModificacion", "moneda", "totalConImpuestos", "motivo"})
        Assert.Equal("5.75", xml...<valorModificacion>.Value)
        Assert.Single(xml...<detalle>)
    End Sub

    <Fact>
    Public Sub Retencion_toma_la_tabla_de_su_tipo()
        ' Unlike the other generators, this call takes the source table name and the access key as
        ' arguments.
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlretencion("001-001-000000002", "NO", "LCOMPRACAB", "0112202607179001122300110010010000000021234567811")
        Dim xml As XElement = Leer("0112202607179001122300110010010000000021234567811", "comprobanteRetencion", "07", "infoCompRetencion",
            {"fechaEmision", "tipoIdentificacionSujetoRetenido", "parteRel", "razonSocialSujetoRetenido", "identificacionSujetoRetenido", "periodoFiscal"})
        Assert.Equal("MARIA LOPEZ", xml...<razonSocialSujetoRetenido>.Value)
        Assert.Equal("03", xml...<codDocSustento>.Value)
        ' Exactly one retention line, with code 303.
        Assert.Equal({"303"}, xml...<retencion>.<codigoRetencion>.Select(Function(c) c.Value))
        Assert.Equal("12/2026", xml...<periodoFiscal>.Value)
    End Sub

    <Fact>
    Public Sub Guia_de_remision_con_destinatario_de_la_factura()
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlguiaremision("001-001-000000001", "NO")
        Dim xml As XElement = Leer("0112202606179001122300110010010000000011234567811", "guiaRemision", "06", "infoGuiaRemision",
            {"dirPartida", "razonSocialTransportista", "tipoIdentificacionTransportista", "rucTransportista", "fechaIniTransporte", "fechaFinTransporte", "placa"})
        Assert.Equal("0990012345001", xml...<identificacionDestinatario>.Value)
        Assert.Equal("001-001-000000002", xml...<numDocSustento>.Value)
        ' Exactly one detalle nested under destinatario.
        Assert.Single(xml...<destinatario>...<detalle>)
    End Sub

    <Fact>
    Public Sub Liquidacion_de_compra_con_totales_de_sus_lineas()
        Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generaxmllcompra("001-001-000000001", "NO")
        Dim xml As XElement = Leer("0112202603179001122300110010010000000011234567810", "liquidacionCompra", "03", "infoLiquidacionCompra",
            {"fechaEmision", "tipoIdentificacionProveedor", "razonSocialProveedor", "identificacionProveedor", "totalSinImpuestos", "totalDescuento", "totalConImpuestos", "importeTotal", "moneda", "pagos"})
        Assert.Equal("50.00", xml...<importeTotal>.Value)
        ' Single also fails if there is more than one totalImpuesto block.
        Assert.Equal("0", xml...<totalImpuesto>.<codigoPorcentaje>.Single().Value)
    End Sub
End Class
