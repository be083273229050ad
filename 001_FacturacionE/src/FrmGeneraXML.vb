Imports System.Globalization
Imports System.Xml.Linq

''' <summary>
''' Writes C:\ZalvoTix-E\ORI-clave.xml, the unsigned XML of a document in the SRI offline schema of its
''' type, from its rows in the database. The access key comes from documentos_electronicos, and the
''' establishment, emission point and sequence are read from it. mensaje = "SI" tells when it is done.
''' </summary>
Public Class FrmGeneraXML

    ''' <summary>
    ''' Builds the invoice (codDoc 01) through generar, which passes in an open connection and the
    ''' access key looked up under type FACTURA. The lambda reads the egresocab header first, then
    ''' the egresodet lines, and returns the finished tree.
    ''' </summary>
    Public Sub generarxmlfactura(numero As String, mensaje As String)
        generar(numero, "FACTURA", mensaje,
            Function(cn, clave)
                ' abrir throws when no header matches numero, so an unknown invoice ends in the
                ' log written by generar and no file is produced. The inner join does the same for
                ' an invoice whose cliente has no row in clientes.
                Dim cab As ADODB.Recordset = abrir(cn, "select cab.*, cli.nombre, cli.direccion, cli.telefono, cli.email from egresocab cab inner join clientes cli on cli.ruc=cab.cliente where cab.refegreso=?", numero)
                ' Val keeps only the leading number, so a rate of "15" gives 15. A non-numeric
                ' value gives 0, which codigo_porcentaje_iva turns into code "0".
                Dim tarifa As Double = Val(E_iva_empresa)
                Dim propina As Double = valor(cab, "propina_valor")
                ' importeTotal adds the tip to both subtotals and the stored IVA. For example,
                ' 100.00 with IVA, 20.00 without, 15.00 IVA and a 2.00 tip give 137.00, which is
                ' also written as the single payment total.
                Dim total As Double = valor(cab, "tsubtotalconiva") + valor(cab, "tsubtotalsiniva") + valor(cab, "tvaloriva") + propina
                ' Header totals come from the stored columns of egresocab and are not recomputed
                ' from the lines. guiaRemision is emitted only when its column is not blank, and
                ' the zero-rate totalImpuesto only when the untaxed subtotal is not zero.
                Dim xml As XElement =
                    <factura id="comprobante" version="2.1.0">
                        <%= info_tributaria(clave, "01") %>
                        <infoFactura>
                            <fechaEmision><%= fecha(cab, "fecha") %></fechaEmision>
                            <dirEstablecimiento><%= E_direccion_empresa %></dirEstablecimiento>
                            <obligadoContabilidad><%= G_Obligado_contabilidad %></obligadoContabilidad>
                            <tipoIdentificacionComprador><%= tipo_identificacion(texto(cab, "cliente")) %></tipoIdentificacionComprador>
                            <%= If(texto(cab, "guiaremision") <> "", <guiaRemision><%= texto(cab, "guiaremision") %></guiaRemision>, Nothing) %>
                            <razonSocialComprador><%= texto(cab, "nombre") %></razonSocialComprador>
                            <identificacionComprador><%= texto(cab, "cliente") %></identificacionComprador>
                            <direccionComprador><%= texto(cab, "direccion") %></direccionComprador>
                            <totalSinImpuestos><%= dinero(valor(cab, "tsubtotalconiva") + valor(cab, "tsubtotalsiniva")) %></totalSinImpuestos>
                            <totalDescuento><%= dinero(valor(cab, "descuento")) %></totalDescuento>
                            <totalConImpuestos>
                                <%= total_impuesto(tarifa, valor(cab, "tsubtotalconiva"), valor(cab, "tvaloriva")) %>
                                <%= If(valor(cab, "tsubtotalsiniva") <> 0, total_impuesto(0, valor(cab, "tsubtotalsiniva"), 0), Nothing) %>
                            </totalConImpuestos>
                            <propina><%= dinero(propina) %></propina>
                            <importeTotal><%= dinero(total) %></importeTotal>
                            <moneda>DOLAR</moneda>
                            <pagos>
                                <pago>
                                    <formaPago><%= texto(cab, "tipopagosri") %></formaPago>
                                    <total><%= dinero(total) %></total>
                                </pago>
                            </pagos>
                        </infoFactura>
                        <detalles/>
                        <%= info_adicional(texto(cab, "email"), texto(cab, "direccion"), texto(cab, "telefono")) %>
                    </factura>
                ' Every header value has already been copied into the tree, so the recordset can
                ' be closed before the detail query runs on the same connection.
                cab.Close()
                ' The left join keeps lines whose product is missing; their conosiniva and product
                ' description then come back null and texto turns them into "", so such a line is
                ' taxed at 0. abrir throws if there are no lines, so an invoice without detail
                ' yields no file.
                Dim det As ADODB.Recordset = abrir(cn, "select det.*, pro.descripcion as descripcion_producto, pro.conosiniva from egresodet det left join productos pro on pro.codigo=det.codigo and pro.cbodega=det.bodegas where det.refegreso=? order by det.ordenitem", numero)
                Do While Not det.EOF
                    ' The line base is rounded to cents before it feeds both
                    ' precioTotalSinImpuesto and the line tax. For example, 3 units at 9.00 give
                    ' 27.00, and at a rate of 15 impuesto adds 4.05.
                    Dim base As Double = Math.Round(valor(det, "cantidad") * valor(det, "precio"), 2)
                    Dim tarifa_linea As Double = If(texto(det, "conosiniva") = "S", tarifa, 0)
                    ' valorantesdesc is the unit price shown, and the discount is the quantity
                    ' times the drop to precio. For example, 3 units going from 10.00 down to 9.00
                    ' give descuento 3.00 and base 27.00.
                    xml.Element("detalles").Add(detalle("codigoPrincipal", det, descripcion(det), valor(det, "valorantesdesc"), valor(det, "cantidad") * (valor(det, "valorantesdesc") - valor(det, "precio")), base, tarifa_linea))
                    det.MoveNext()
                Loop
                det.Close()
                Return xml
            End Function)
    End Sub

    ''' <summary>
    ''' Builds the credit note (codDoc 04) in the same way from notacreditocab and notacreditodet,
    ''' with the key looked up under type NC.
    ''' </summary>
    Public Sub generarxmlncredito(numero As String, mensaje As String)
        generar(numero, "NC", mensaje,
            Function(cn, clave)
                Dim cab As ADODB.Recordset = abrir(cn, "select cab.*, cli.nombre, cli.direccion, cli.telefono, cli.email from notacreditocab cab inner join clientes cli on cli.ruc=cab.cliente where cab.refegreso=?", numero)
                Dim tarifa As Double = Val(E_iva_empresa)
                ' codDocModificado is fixed at 01, so the note always refers to an invoice,
                ' numbered and dated from the factura and fechafactura columns. valorModificacion
                ' is the stored ttotal rather than a sum of the parts.
                Dim xml As XElement =
                    <notaCredito id="comprobante" version="1.1.0">
                        <%= info_tributaria(clave, "04") %>
                        <infoNotaCredito>
                            <fechaEmision><%= fecha(cab, "fecha") %></fechaEmision>
                            <dirEstablecimiento><%= E_direccion_empresa %></dirEstablecimiento>
                            <tipoIdentificacionComprador><%= tipo_identificacion(texto(cab, "cliente")) %></tipoIdentificacionComprador>
                            <razonSocialComprador><%= texto(cab, "nombre") %></razonSocialComprador>
                            <identificacionComprador><%= texto(cab, "cliente") %></identificacionComprador>
                            <obligadoContabilidad><%= G_Obligado_contabilidad %></obligadoContabilidad>
                            <codDocModificado>01</codDocModificado>
                            <numDocModificado><%= texto(cab, "factura") %></numDocModificado>
                            <fechaEmisionDocSustento><%= fecha(cab, "fechafactura") %></fechaEmisionDocSustento>
                            <totalSinImpuestos><%= dinero(valor(cab, "tsubtotalconiva") + valor(cab, "tsubtotalsiniva")) %></totalSinImpuestos>
                            <valorModificacion><%= dinero(valor(cab, "ttotal")) %></valorModificacion>
                            <moneda>DOLAR</moneda>
                            <totalConImpuestos>
                                <%= total_impuesto(tarifa, valor(cab, "tsubtotalconiva"), valor(cab, "tvaloriva")) %>
                                <%= If(valor(cab, "tsubtotalsiniva") <> 0, total_impuesto(0, valor(cab, "tsubtotalsiniva"), 0), Nothing) %>
                            </totalConImpuestos>
                            <motivo><%= texto(cab, "motivo") %></motivo>
                        </infoNotaCredito>
                        <detalles/>
                        <%= info_adicional(texto(cab, "email"), texto(cab, "direccion"), texto(cab, "telefono")) %>
                    </notaCredito>
                cab.Close()
                ' As with invoices, a note without detail rows makes abrir throw and no file is
                ' written.
                Dim det As ADODB.Recordset = abrir(cn, "select det.*, pro.descripcion as descripcion_producto, pro.conosiniva from notacreditodet det left join productos pro on pro.codigo=det.codigo and pro.cbodega=det.bodegas where det.refegreso=? order by det.ordenitem", numero)
                Do While Not det.EOF
                    Dim base As Double = Math.Round(valor(det, "cantidad") * valor(det, "precio"), 2)
                    ' Credit-note lines carry precio as the unit price and a zero discount, so
                    ' precioTotalSinImpuesto is simply quantity times price, rounded to cents.
                    xml.Element("detalles").Add(detalle("codigoInterno", det, descripcion(det), valor(det, "precio"), 0, base, If(texto(det, "conosiniva") = "S", tarifa, 0)))
                    det.MoveNext()
                Loop
                det.Close()
                Return xml
            End Function)
    End Sub

    ''' <summary>
    ''' tabla is where the retention lives: INGRESOCAB (purchase), LCOMPRACAB (purchase settlement) or
    ''' INGRESONVCAB (sales note received); clave is its access key.
    ''' </summary>
    Public Sub generarxmlretencion(numero As String, mensaje As String, tabla As String, clave As String)
        ' clave is passed as the optional argument of generar, so no lookup in
        ' documentos_electronicos is made; the lambda receives that same key as clave_documento.
        generar(numero, "RETENCION", mensaje,
            Function(cn, clave_documento)
                ' tabla is joined into the statement text while only numero is bound as a
                ' parameter, so tabla must be the plain name of a header table. That table must
                ' have every column read below, such as tipodocumento, documento, fechadocumento,
                ' tsubtotal and ttotal.
                Dim cab As ADODB.Recordset = abrir(cn, "select cab.*, pro.nombre, pro.direccion, pro.telefono, pro.email from " & tabla & " cab inner join proveedores pro on pro.ruc=cab.proveedor where cab.numeroretencion=?", numero)
                ' The rate shown for the supporting document is the company rate only when the
                ' header holds some IVA. When tvaloriva is 0, the rate is 0 and its code becomes
                ' "0".
                Dim tarifa As Double = If(valor(cab, "tvaloriva") <> 0, Val(E_iva_empresa), 0)
                ' The supporting document gets one tax entry with the whole tsubtotal as its base
                ' and one payment of ttotal. periodoFiscal is the month and year of fecha, and
                ' dashes are stripped from documento so its number becomes one run of digits.
                Dim xml As XElement =
                    <comprobanteRetencion id="comprobante" version="2.0.0">
                        <%= info_tributaria(clave_documento, "07") %>
                        <infoCompRetencion>
                            <fechaEmision><%= fecha(cab, "fecha") %></fechaEmision>
                            <dirEstablecimiento><%= E_direccion_empresa %></dirEstablecimiento>
                            <obligadoContabilidad><%= G_Obligado_contabilidad %></obligadoContabilidad>
                            <tipoIdentificacionSujetoRetenido><%= tipo_identificacion(texto(cab, "proveedor")) %></tipoIdentificacionSujetoRetenido>
                            <parteRel>NO</parteRel>
                            <razonSocialSujetoRetenido><%= texto(cab, "nombre") %></razonSocialSujetoRetenido>
                            <identificacionSujetoRetenido><%= texto(cab, "proveedor") %></identificacionSujetoRetenido>
                            <periodoFiscal><%= Format(cab.Fields("fecha").Value, "MM/yyyy") %></periodoFiscal>
                        </infoCompRetencion>
                        <docsSustento>
                            <docSustento>
                                <codSustento>01</codSustento>
                                <codDocSustento><%= texto(cab, "tipodocumento") %></codDocSustento>
                                <numDocSustento><%= texto(cab, "documento").Replace("-", "") %></numDocSustento>
                                <fechaEmisionDocSustento><%= fecha(cab, "fechadocumento") %></fechaEmisionDocSustento>
                                <pagoLocExt>01</pagoLocExt>
                                <totalSinImpuestos><%= dinero(valor(cab, "tsubtotal")) %></totalSinImpuestos>
                                <importeTotal><%= dinero(valor(cab, "ttotal")) %></importeTotal>
                                <impuestosDocSustento>
                                    <impuestoDocSustento>
                                        <codImpuestoDocSustento>2</codImpuestoDocSustento>
                                        <codigoPorcentaje><%= codigo_porcentaje_iva(tarifa) %></codigoPorcentaje>
                                        <baseImponible><%= dinero(valor(cab, "tsubtotal")) %></baseImponible>
                                        <tarifa><%= dinero(tarifa) %></tarifa>
                                        <valorImpuesto><%= dinero(valor(cab, "tvaloriva")) %></valorImpuesto>
                                    </impuestoDocSustento>
                                </impuestosDocSustento>
                                <retenciones/>
                                <pagos>
                                    <pago>
                                        <formaPago>20</formaPago>
                                        <total><%= dinero(valor(cab, "ttotal")) %></total>
                                    </pago>
                                </pagos>
                            </docSustento>
                        </docsSustento>
                        <%= info_adicional(texto(cab, "email"), texto(cab, "direccion"), texto(cab, "telefono")) %>
                    </comprobanteRetencion>
                cab.Close()
                ' Retention lines come from retencionesdet by the same numeroretencion, whatever
                ' tabla was. abrir throws if there are none.
                Dim det As ADODB.Recordset = abrir(cn, "select * from retencionesdet where numeroretencion=?", numero)
                Do While Not det.EOF
                    ' The descendant axis is needed because retenciones sits inside
                    ' docsSustento/docSustento rather than directly under the root. First picks
                    ' the single one built above.
                    xml...<retenciones>.First().Add(
                        <retencion>
                            <codigo><%= texto(det, "codigo") %></codigo>
                            <codigoRetencion><%= texto(det, "codigoretencion") %></codigoRetencion>
                            <baseImponible><%= dinero(valor(det, "baseimponible")) %></baseImponible>
                            <porcentajeRetener><%= dinero(valor(det, "porcentaje")) %></porcentajeRetener>
                            <valorRetenido><%= dinero(valor(det, "valor")) %></valorRetenido>
                        </retencion>)
                    det.MoveNext()
                Loop
                det.Close()
                Return xml
            End Function, clave)
    End Sub

    ''' <summary>
    ''' Builds the delivery guide (codDoc 06) from guiaderemision, taking the recipient and the
    ''' supporting document from the invoice it references.
    ''' </summary>
    Public Sub generarxmlguiaremision(numero As String, mensaje As String)
        generar(numero, "GUIA", mensaje,
            Function(cn, clave)
                ' Both joins are inner, so a guide whose invoice, or whose invoice's client, is
                ' missing makes abrir throw.
                Dim cab As ADODB.Recordset = abrir(cn, "select gui.*, fac.cliente, fac.fecha as fechafactura, cli.nombre, cli.direccion, cli.telefono, cli.email from guiaderemision gui inner join egresocab fac on fac.refegreso=gui.factura inner join clientes cli on cli.ruc=fac.cliente where gui.numguia=?", numero)
                ' The invoice number is kept before the header is closed, because it is needed
                ' again to fetch the goods carried from egresodet.
                Dim factura As String = texto(cab, "factura")
                Dim xml As XElement =
                    <guiaRemision id="comprobante" version="1.1.0">
                        <%= info_tributaria(clave, "06") %>
                        <infoGuiaRemision>
                            <dirEstablecimiento><%= E_direccion_empresa %></dirEstablecimiento>
                            <dirPartida><%= texto(cab, "dirpartida") %></dirPartida>
                            <razonSocialTransportista><%= texto(cab, "razonsocialtransportista") %></razonSocialTransportista>
                            <tipoIdentificacionTransportista><%= tipo_identificacion(texto(cab, "ructransportista")) %></tipoIdentificacionTransportista>
                            <rucTransportista><%= texto(cab, "ructransportista") %></rucTransportista>
                            <obligadoContabilidad><%= G_Obligado_contabilidad %></obligadoContabilidad>
                            <fechaIniTransporte><%= fecha(cab, "fechainicio") %></fechaIniTransporte>
                            <fechaFinTransporte><%= fecha(cab, "fechafin") %></fechaFinTransporte>
                            <placa><%= texto(cab, "placa") %></placa>
                        </infoGuiaRemision>
                        <destinatarios>
                            <destinatario>
                                <identificacionDestinatario><%= texto(cab, "cliente") %></identificacionDestinatario>
                                <razonSocialDestinatario><%= texto(cab, "nombre") %></razonSocialDestinatario>
                                <dirDestinatario><%= texto(cab, "dirllegada") %></dirDestinatario>
                                <motivoTraslado><%= texto(cab, "motivo") %></motivoTraslado>
                                <codDocSustento>01</codDocSustento>
                                <numDocSustento><%= factura %></numDocSustento>
                                <fechaEmisionDocSustento><%= fecha(cab, "fechafactura") %></fechaEmisionDocSustento>
                                <detalles/>
                            </destinatario>
                        </destinatarios>
                        <%= info_adicional(texto(cab, "email"), texto(cab, "direccion"), texto(cab, "telefono")) %>
                    </guiaRemision>
                cab.Close()
                ' Every line of the referenced invoice is listed, in ordenitem order. An invoice
                ' with no lines makes abrir throw.
                Dim det As ADODB.Recordset = abrir(cn, "select det.*, pro.descripcion as descripcion_producto from egresodet det left join productos pro on pro.codigo=det.codigo and pro.cbodega=det.bodegas where det.refegreso=? order by det.ordenitem", factura)
                Do While Not det.EOF
                    ' detalle is called with zero amounts only to reuse its layout, since the
                    ' prices are dropped on the next line.
                    Dim linea As XElement = detalle("codigoInterno", det, descripcion(det), 0, 0, 0, 0)
                    ' Removing every child after the third leaves codigoInterno, descripcion and
                    ' cantidad, which are all a guide line carries.
                    linea.Elements().Skip(3).Remove()
                    ' detalles is nested inside destinatarios/destinatario, hence the descendant
                    ' axis instead of Element on the root.
                    xml...<detalles>.First().Add(linea)
                    det.MoveNext()
                Loop
                det.Close()
                Return xml
            End Function)
    End Sub

    ''' <summary>
    ''' Builds the purchase settlement (codDoc 03). Unlike the invoice, its totals are left empty
    ''' here and filled in after the lines are summed.
    ''' </summary>
    Public Sub generaxmllcompra(numero As String, mensaje As String)
        generar(numero, "LCOMPRA", mensaje,
            Function(cn, clave)
                Dim cab As ADODB.Recordset = abrir(cn, "select cab.*, pro.nombre, pro.direccion, pro.telefono, pro.email from lcompracab cab inner join proveedores pro on pro.ruc=cab.proveedor where cab.documento=?", numero)
                Dim tarifa As Double = Val(E_iva_empresa)
                ' totalSinImpuestos, totalConImpuestos, importeTotal and the payment total are
                ' placeholders that the code after the loop fills. totalDescuento stays at 0.00
                ' because these lines carry no discount.
                Dim xml As XElement =
                    <liquidacionCompra id="comprobante" version="1.1.0">
                        <%= info_tributaria(clave, "03") %>
                        <infoLiquidacionCompra>
                            <fechaEmision><%= fecha(cab, "fecha") %></fechaEmision>
                            <dirEstablecimiento><%= E_direccion_empresa %></dirEstablecimiento>
                            <obligadoContabilidad><%= G_Obligado_contabilidad %></obligadoContabilidad>
                            <tipoIdentificacionProveedor><%= tipo_identificacion(texto(cab, "proveedor")) %></tipoIdentificacionProveedor>
                            <razonSocialProveedor><%= texto(cab, "nombre") %></razonSocialProveedor>
                            <identificacionProveedor><%= texto(cab, "proveedor") %></identificacionProveedor>
                            <direccionProveedor><%= texto(cab, "direccion") %></direccionProveedor>
                            <totalSinImpuestos/>
                            <totalDescuento>0.00</totalDescuento>
                            <totalConImpuestos/>
                            <importeTotal/>
                            <moneda>DOLAR</moneda>
                            <pagos>
                                <pago>
                                    <formaPago><%= texto(cab, "tipopagosri") %></formaPago>
                                    <total/>
                                </pago>
                            </pagos>
                        </infoLiquidacionCompra>
                        <detalles/>
                        <%= info_adicional(texto(cab, "email"), texto(cab, "direccion"), texto(cab, "telefono")) %>
                    </liquidacionCompra>
                cab.Close()
                ' Lines are read from lcompradet alone, so descripcionp and conosiniva must be
                ' columns of that table.
                Dim det As ADODB.Recordset = abrir(cn, "select * from lcompradet where documento=? order by ordenitem", numero)
                Dim con_iva, sin_iva As Double
                Do While Not det.EOF
                    Dim base As Double = Math.Round(valor(det, "cantidad") * valor(det, "precio"), 2)
                    Dim tarifa_linea As Double = If(texto(det, "conosiniva") = "S", tarifa, 0)
                    ' Each rounded base goes to exactly one accumulator, depending on whether the
                    ' line is taxed.
                    If tarifa_linea <> 0 Then con_iva += base Else sin_iva += base
                    xml.Element("detalles").Add(detalle("codigoPrincipal", det, texto(det, "descripcionp"), valor(det, "precio"), 0, base, tarifa_linea))
                    det.MoveNext()
                Loop
                det.Close()
                ' The IVA is computed once on the summed taxed base and rounded to cents, so it
                ' can differ by rounding from the sum of the per-line valor amounts.
                Dim valor_iva As Double = Math.Round(con_iva * tarifa / 100, 2)
                Dim info As XElement = xml.Element("infoLiquidacionCompra")
                ' For example, a taxed base of 27.00 and an untaxed base of 5.00 at a rate of 15
                ' give totalSinImpuestos 32.00, IVA 4.05 and importeTotal 36.05.
                info.Element("totalSinImpuestos").Value = dinero(con_iva + sin_iva)
                If con_iva <> 0 Then info.Element("totalConImpuestos").Add(total_impuesto(tarifa, con_iva, valor_iva))
                ' The zero-rate entry is also added when nothing is taxed, so totalConImpuestos
                ' never stays empty. A settlement with only untaxed lines gets one entry with code
                ' "0".
                If sin_iva <> 0 Or con_iva = 0 Then info.Element("totalConImpuestos").Add(total_impuesto(0, sin_iva, 0))
                info.Element("importeTotal").Value = dinero(con_iva + sin_iva + valor_iva)
                ' The descendant axis reaches the total inside pagos/pago, the only element of
                ' that name within infoLiquidacionCompra, so the payment always equals
                ' importeTotal.
                info...<total>.First().Value = dinero(con_iva + sin_iva + valor_iva)
                Return xml
            End Function)
    End Sub

    ''' <summary>
    ''' Looks up the access key of the document (unless given), builds its XML with armar and writes
    ''' C:\ZalvoTix-E\ORI-clave.xml. An error is logged as the other steps do, and no file is written.
    ''' </summary>
    Private Sub generar(numero As String, tipo As String, mensaje As String, armar As Func(Of ADODB.Connection, String, XElement), Optional clave As String = "")
        ' Failures in the lookup, the build or the save all land in the Catch, so callers never
        ' see an exception and learn of a failure only from the log.
        Try
            Dim cn As New ADODB.Connection
            ' A client-side cursor is set before opening, and every recordset opened later on this
            ' connection, including those from abrir, inherits it.
            cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            cn.Open(Cadena_Conexion_SQL)
            ' An empty key means the caller passed none; only the retention path supplies its own
            ' key.
            If clave = "" Then
                Dim comando As New ADODB.Command
                comando.ActiveConnection = cn
                comando.CommandText = "select Clave_acceso from documentos_electronicos where Tipo_documento=? and Numero_documento=?"
                comando.Parameters.Append(comando.CreateParameter("tipo", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 20, tipo))
                comando.Parameters.Append(comando.CreateParameter("numero", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 20, numero))
                Dim rs As New ADODB.Recordset
                rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                ' If no row matches tipo and numero, reading the field at end of file raises an
                ' ADO error. That error goes to the log and no file is written.
                clave = Trim(rs.Fields("Clave_acceso").Value)
                rs.Close()
            End If
            ' armar runs while the connection is still open and must close the recordsets it
            ' opens; the connection is closed after it returns.
            Dim xml As XElement = armar(cn, clave)
            cn.Close()
            Dim documento As New XDocument(New XDeclaration("1.0", "UTF-8", Nothing), xml)
            ' The file name is ORI- followed by the key, so generating the same document again
            ' overwrites the earlier file. Save throws if the folder is missing, because only the
            ' log folder is created.
            documento.Save("C:\ZalvoTix-E\ORI-" & clave & ".xml")
            ' Any value of mensaje other than "SI" keeps the run silent.
            If mensaje = "SI" Then MsgBox("Se genero el archivo C:\ZalvoTix-E\ORI-" & clave & ".xml", vbInformation)
        Catch ex As Exception
            ' CreateDirectory does nothing if the folder already exists, so the log write can
            ' follow it without a check.
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            ' The name carries the date and a 12-hour time to the second. The final True appends,
            ' so two failures in the same second go into one file.
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", "Generando XML " & tipo & " " & numero & " desde Facturacion-E.exe" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
    End Sub

    Private Function info_tributaria(clave As String, codigo_documento As String) As XElement
        Dim agente As String = ""
        ' Only the last eight characters of the trimmed text count; a text ending in "00000001"
        ' gives "1". If those characters are not a number, Val yields 0 and "0" is still emitted.
        If Trim(G_texto_agente_retencion) <> "" Then agente = CStr(Val(Strings.Right(Trim(G_texto_agente_retencion), 8)))
        ' estab, ptoEmi and secuencial are cut from the key by 1-based position: characters 25–27,
        ' 28–30 and 31–39. Optional elements appear only when their If yields an element. At most
        ' one contribuyenteRimpe appears, since G_Tipo_empresa can match only one text.
        Return <infoTributaria>
                   <ambiente><%= Xml_ambiente_numero %></ambiente>
                   <tipoEmision>1</tipoEmision>
                   <razonSocial><%= E_nombre_empresa %></razonSocial>
                   <nombreComercial><%= E_nombre_comercial %></nombreComercial>
                   <ruc><%= E_ruc_empresa %></ruc>
                   <claveAcceso><%= clave %></claveAcceso>
                   <codDoc><%= codigo_documento %></codDoc>
                   <estab><%= Mid(clave, 25, 3) %></estab>
                   <ptoEmi><%= Mid(clave, 28, 3) %></ptoEmi>
                   <secuencial><%= Mid(clave, 31, 9) %></secuencial>
                   <dirMatriz><%= E_direccion_empresa %></dirMatriz>
                   <%= If(agente <> "", <agenteRetencion><%= agente %></agenteRetencion>, Nothing) %>
                   <%= If(G_Tipo_empresa.Trim = "RIMPE EMPRENDEDORES", <contribuyenteRimpe>CONTRIBUYENTE RÉGIMEN RIMPE</contribuyenteRimpe>, Nothing) %>
                   <%= If(G_Tipo_empresa.Trim = "RIMPE NEGOCIOS POPULARES", <contribuyenteRimpe>CONTRIBUYENTE NEGOCIO POPULAR - RÉGIMEN RIMPE</contribuyenteRimpe>, Nothing) %>
               </infoTributaria>
    End Function

    Private Shared Function info_adicional(email As String, direccion As String, telefono As String) As XElement
        ' The configured address text is removed wherever it occurs in the email field. If that
        ' leaves only spaces, the Email field is dropped below.
        If G_emails_reenvio_invisibles <> "" Then email = email.Replace(G_emails_reenvio_invisibles, "")
        Dim info As New XElement("infoAdicional")
        ' Fields keep the order Email, Direccion, Telefono, and blank ones are skipped. With all
        ' three blank, the element is returned with no children.
        For Each campo As String() In {New String() {"Email", email}, New String() {"Direccion", direccion}, New String() {"Telefono", telefono}}
            If campo(1).Trim <> "" Then info.Add(<campoAdicional nombre=<%= campo(0) %>><%= campo(1).Trim %></campoAdicional>)
        Next
        Return info
    End Function

    ''' <summary>SRI code of the VAT rate: 0 % is 0, 12 % is 2, 14 % is 3, 15 % is 4, 5 % is 5, 13 % is 10.</summary>
    Private Shared Function codigo_porcentaje_iva(tarifa As Double) As String
        ' Only exact rates match; any rate not listed falls to Case Else and gets "8".
        Select Case tarifa
            Case 0 : Return "0"
            Case 12 : Return "2"
            Case 14 : Return "3"
            Case 15 : Return "4"
            Case 5 : Return "5"
            Case 13 : Return "10"
            Case Else : Return "8"
        End Select
    End Function

    ''' <summary>
    ''' A detail line of the document from its row; codigo names the element of the code, codigoPrincipal
    ''' or codigoInterno as the schema asks.
    ''' </summary>
    Private Shared Function detalle(codigo As String, det As ADODB.Recordset, descripcion As String, precio As Double, descuento As Double, base As Double, tarifa As Double) As XElement
        ' The first child takes its name from codigo, so one builder serves both schemas. The
        ' guide relies on this child order when it keeps only the first three.
        Return <detalle>
                   <<%= codigo %>><%= texto(det, "codigo") %></>
                   <descripcion><%= descripcion %></descripcion>
                   <cantidad><%= numero6(valor(det, "cantidad")) %></cantidad>
                   <precioUnitario><%= numero6(precio) %></precioUnitario>
                   <descuento><%= dinero(descuento) %></descuento>
                   <precioTotalSinImpuesto><%= dinero(base) %></precioTotalSinImpuesto>
                   <impuestos><%= impuesto(tarifa, base) %></impuestos>
               </detalle>
    End Function

    ''' <summary>The line's own description, or else the product's.</summary>
    Private Shared Function descripcion(det As ADODB.Recordset) As String
        ' A descripcionp that is blank after trimming falls back to the product's description,
        ' which is also "" when the product was not found.
        Return If(texto(det, "descripcionp") <> "", texto(det, "descripcionp"), texto(det, "descripcion_producto"))
    End Function

    ''' <summary>
    ''' Builds the header total for one rate. The IVA amount arrives already computed, whereas
    ''' impuesto derives it from the base.
    ''' </summary>
    Private Shared Function total_impuesto(tarifa As Double, base As Double, iva As Double) As XElement
        Return <totalImpuesto>
                   <codigo>2</codigo>
                   <codigoPorcentaje><%= codigo_porcentaje_iva(tarifa) %></codigoPorcentaje>
                   <baseImponible><%= dinero(base) %></baseImponible>
                   <valor><%= dinero(iva) %></valor>
               </totalImpuesto>
    End Function

    ''' <summary>
    ''' The line tax is the base times the rate over 100, rounded to cents. For example, 27.00 at 15
    ''' gives 4.05.
    ''' </summary>
    Private Shared Function impuesto(tarifa As Double, base As Double) As XElement
        Return <impuesto>
                   <codigo>2</codigo>
                   <codigoPorcentaje><%= codigo_porcentaje_iva(tarifa) %></codigoPorcentaje>
                   <tarifa><%= dinero(tarifa) %></tarifa>
                   <baseImponible><%= dinero(base) %></baseImponible>
                   <valor><%= dinero(Math.Round(base * tarifa / 100, 2)) %></valor>
               </impuesto>
    End Function

    ''' <summary>SRI identification type: 04 RUC, 05 cedula, 07 final consumer, 06 passport for anything else.</summary>
    Private Shared Function tipo_identificacion(identificacion As String) As String
        ' This check comes first because that value is 13 characters long and would otherwise be
        ' taken as a RUC.
        If identificacion = "9999999999999" Then Return "07"
        If Len(identificacion) = 13 Then Return "04"
        If Len(identificacion) = 10 Then Return "05"
        ' Any other length, including an empty identification, is treated as a passport.
        Return "06"
    End Function

    ''' <summary>
    ''' The single parameter fills the one placeholder in every caller's query and is sent as a
    ''' wide-character string of up to 255 characters.
    ''' </summary>
    Private Shared Function abrir(cn As ADODB.Connection, sql As String, numero As String) As ADODB.Recordset
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cn
        comando.CommandText = sql
        comando.Parameters.Append(comando.CreateParameter("numero", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, numero))
        Dim rs As New ADODB.Recordset
        rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        ' Throwing on an empty result stops a document from being built from missing rows. The
        ' message names the number and the query for the log.
        If rs.EOF Then Throw New Exception("No se encontro el documento " & numero & " con: " & sql)
        Return rs
    End Function

    Private Shared Function texto(rs As ADODB.Recordset, campo As String) As String
        Dim v As Object = rs.Fields(campo).Value
        ' Nulls become "" and values are trimmed, so every comparison with "" in this class also
        ' treats text of only spaces as empty.
        Return If(IsDBNull(v), "", Trim(CStr(v)))
    End Function

    Private Shared Function valor(rs As ADODB.Recordset, campo As String) As Double
        Dim v As Object = rs.Fields(campo).Value
        ' A null amount counts as 0, so a missing subtotal or discount is written as 0.00 instead
        ' of failing.
        Return If(IsDBNull(v), 0, CDbl(v))
    End Function

    Private Shared Function fecha(rs As ADODB.Recordset, campo As String) As String
        ' Dates are written day first with a four-digit year; every date element in these
        ' documents goes through here.
        Return Format(rs.Fields(campo).Value, "dd/MM/yyyy")
    End Function

    ' The SRI takes a point for decimals whatever the regional settings.
    Private Shared Function dinero(v As Double) As String
        ' Rounding before formatting gives exactly two decimals with a point: 3.456 becomes "3.46"
        ' and 5 becomes "5.00".
        Return Math.Round(v, 2).ToString("0.00", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function numero6(v As Double) As String
        ' Quantities and unit prices keep between two and six decimals: 2.5 gives "2.50" and
        ' 1.1234567 gives "1.123457".
        Return v.ToString("0.00####", CultureInfo.InvariantCulture)
    End Function
End Class
