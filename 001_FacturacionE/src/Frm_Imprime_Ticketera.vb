' Prints one invoice as a receipt on a ticket printer through the PrintDocument PD. On load, the
' form picks the configured printer and calls PD.Print once per configured copy, optionally asking
' before each one. Each Print raises PD_PrintPage. That handler opens its own connection and reads
' the header, detail lines, discount sum, tip, electronic-document key and payment type for the
' invoice number in lbl_factura, then draws them top to bottom as a single page. Every query goes
' through abrir_consulta with exactly one bound parameter. The field h counts pages rendered
' across these Print calls and closes the form when it reaches the copy count.
Imports System.Drawing.Printing

Public Class Frm_Imprime_Ticketera
    ''' <summary>
    ''' Body, small and large fonts, rebuilt at the start of every PD_PrintPage call before anything
    ''' is drawn.
    ''' </summary>
    Dim printFont As Font
    Dim printFont_peq As Font
    Dim printFont_gra As Font
    ''' <summary>
    ''' Pages rendered by this form instance. It persists across the PD.Print calls made in Load and
    ''' is compared with the copy count at the end of PD_PrintPage.
    ''' </summary>
    Dim h As Integer
    ''' <summary>
    ''' Runs all printing as soon as the form loads. The loops here only decide how many times
    ''' PD.Print is called, and each call renders the whole ticket through PD_PrintPage.
    ''' </summary>
    Private Sub Frm_Imprime_Ticketera_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If G_Impresora_ticketera.Trim <> "" Then
            Dim Impresora_encontrada As String
            Impresora_encontrada = "NO"
            ' The match is exact and case-sensitive against the trimmed setting, the name that gets
            ' assigned. An empty setting skips this check and leaves the default printer.
            For Each strPrinter As String In PrinterSettings.InstalledPrinters
                If strPrinter = G_Impresora_ticketera.Trim Then
                    Impresora_encontrada = "SI"
                End If
            Next
            ' When the named printer is missing, the method returns before any Print call, so
            ' nothing prints and the form stays open.
            If Impresora_encontrada = "NO" Then
                MsgBox("No se encuentra la impresora " & G_Impresora_ticketera & " instalada en el sistema...", vbInformation)
                Exit Sub
            Else
                PD.PrinterSettings.PrinterName = G_Impresora_ticketera.Trim
            End If
        End If

        ' Val reads only the leading number, so a blank or non-numeric setting gives 0 and prints
        ' nothing, while "2x" would give 2.
        If Val(G_Copias_ticketera.Trim) = 0 Then
            MsgBox("Configure correctamente el numero de copias para ticket...", vbInformation)
        Else

            If G_mostrar_mensaje_cada_impresion = "SI" Then
                If Val(G_Copias_ticketera.Trim) = 1 Then
                    PD.Print()
                Else
                    ' Asks before every copy, including the first. Yes prints; No and Cancel both
                    ' close the form and skip the remaining copies. With 3 copies, answering Yes,
                    ' Yes, No prints two tickets.
                    For i = 1 To Val(G_Copias_ticketera.Trim)
                        Dim respuesta = MsgBox("¿ Desea imprimir copia " & i & " de " & G_Copias_ticketera & " ?", vbYesNoCancel)
                        If respuesta = vbYes Then
                            'despues de imprimir 
                            PD.Print()
                        End If
                        If respuesta = vbNo Then
                            Me.Close()
                            Exit Sub
                        End If
                        If respuesta = vbCancel Then
                            Me.Close()
                            Exit Sub
                        End If
                    Next
                End If
            Else 'no muestra mensaje

                If Val(G_Copias_ticketera.Trim) = 1 Then
                    PD.Print()
                Else
                    ' Prints the configured count with no prompts; each iteration raises one
                    ' PrintPage event.
                    For i = 1 To Val(G_Copias_ticketera.Trim)
                        PD.Print()
                    Next
                End If

            End If

            ' End terminates the whole application, not just this form, whenever the billing
            ' form's lock picture is visible after printing.
            If frm_facturacion_electronica.pic_bloquea_pantalla.Visible = True Then
                End
            End If

        End If

    End Sub

    ''' <summary>
    ''' Binds valor to the single "?" placeholder as a Unicode string of up to 255 characters and
    ''' opens rs forward-only and read-only. The recordset passed in must be closed, which is why
    ''' callers close rs before each reuse.
    ''' </summary>
    Private Sub abrir_consulta(ByVal rs As ADODB.Recordset, ByVal cn As ADODB.Connection, ByVal sql As String, ByVal valor As String)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = cn
        cmd.CommandText = sql
        cmd.Parameters.Append(cmd.CreateParameter("valor", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, valor))
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
    End Sub

    ''' <summary>
    ''' Builds the full ticket on one page. The header comes first, then the item rows, then the
    ''' totals, the SRI payment and authorization data, the free-text notes and the footer. Layout
    ''' is a running vertical cursor with fixed horizontal offsets from the left margin.
    ''' </summary>
    Private Sub PD_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PD.PrintPage

        Dim cn As ADODB.Connection = New ADODB.Connection

        cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' A connection is opened per rendered page and closed at the end of the handler, so each
        ' copy re-reads the database.
        cn.Open(Cadena_Conexion_SQL)

        Dim rs As ADODB.Recordset = New ADODB.Recordset

        ' Text-only mode makes all three fonts the same size. Otherwise the small font is one
        ' point below the configured size and the large one two points above, e.g. 8 gives 7 and
        ' 10.
        If G_imprimir_solo_texto_tck = True Then
            printFont = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
            printFont_peq = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
            printFont_gra = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
        Else
            printFont = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
            printFont_peq = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera) - 1)
            printFont_gra = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera) + 2)
        End If


        ' Every x position below is offset from this margin; a non-numeric setting gives 0.
        Dim margen_left As Integer = Val(G_margen_izq_ticketera)

        Dim ruc_c As String = ""
        Dim nombre_c As String = ""
        Dim direccion_c As String = ""
        Dim telefono_c As String = ""
        Dim fecha_c As String = ""
        Dim ciudad_c As String = ""
        Dim descripcion_c As String = ""

        Dim tcontado_c As Double
        Dim tcredito_c As Double
        Dim pago_c As String

        Dim tvaloriva_c As Double
        Dim ttotal_c As Double

        Dim iva_c As Double
        Dim descuento_c As Double

        Dim tsubtotal_sin_iva As Double
        Dim tsubtotal_con_iva As Double

        Dim tipo_pago_sri As String = ""

        ' When no header row matches the invoice, the strings stay empty and the amounts stay 0,
        ' so the ticket still prints with a blank client and zero totals.
        abrir_consulta(rs, cn, "select tipopagosri,tvaloriva,ttotal,pago,contado,credito,tsubtotalconiva,tsubtotalsiniva,ruc,nombre,clientes.ciudad,direccion,descripcion,pago,telefono,fecha,descuento,iva,guiaremision from egresocab,clientes where egresocab.cliente=clientes.ruc and egresocab.refegreso=?", lbl_factura.Text.Trim)
        If Not rs.EOF Then
            ruc_c = rs.Fields("RUC").Value
            nombre_c = rs.Fields("NOMBRE").Value
            direccion_c = rs.Fields("DIRECCION").Value
            ciudad_c = rs.Fields("CIUDAD").Value
            descripcion_c = rs.Fields("DESCRIPCION").Value
            pago_c = rs.Fields("PAGO").Value
            telefono_c = rs.Fields("TELEFONO").Value
            fecha_c = rs.Fields("FECHA").Value

            descuento_c = rs.Fields("DESCUENTO").Value
            iva_c = rs.Fields("IVA").Value
            tsubtotal_con_iva = rs.Fields("TSUBTOTALCONIVA").Value
            tsubtotal_sin_iva = rs.Fields("TSUBTOTALSINIVA").Value

            tcontado_c = rs.Fields("contado").Value
            tcredito_c = rs.Fields("credito").Value
            pago_c = rs.Fields("PAGO").Value
            ttotal_c = rs.Fields("ttotal").Value
            tvaloriva_c = rs.Fields("tvaloriva").Value
            tipo_pago_sri = rs.Fields("TIPOPAGOSRI").Value
        End If
        rs.Close()

        Dim tipo_pag As String

        If tcontado_c = 0 Then
            'credito
            tipo_pag = "Credito"
        Else
            tipo_pag = "Efectivo"
        End If

        ' Vertical cursor in the page's graphics units. Each line advances it by 15, and section
        ' breaks advance it by 20 or 30.
        Dim pag_y2 As Long = 0

        e.Graphics.DrawString(E_nombre_comercial, printFont_gra, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString(E_nombre_empresa, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("RUC: " & E_ruc_empresa, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15


        ' A company address longer than 33 characters after trimming is drawn in the small font.
        If Len(E_direccion_empresa.Trim()) > 33 Then
            e.Graphics.DrawString("MATRIZ: " & E_direccion_empresa, printFont_peq, Brushes.Black, margen_left, pag_y2, New StringFormat())
        Else
            e.Graphics.DrawString("MATRIZ: " & E_direccion_empresa, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        End If


        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("OBLIGADO A LLEVAR CONTABILIDAD: " & G_Obligado_contabilidad, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("Contribuyente Régimen " & frm_facturacion_electronica.cmb_tipo_empresa.Text, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        ' The artisan-number line and its extra spacing appear only when that setting is
        ' non-blank.
        If G_numero_artesanal.Trim <> "" Then
            pag_y2 = pag_y2 + 15
            e.Graphics.DrawString(G_numero_artesanal, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        End If
        pag_y2 = pag_y2 + 20
        e.Graphics.DrawString("FACTURA # " & lbl_factura.Text, printFont_gra, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("CLIENTE: " & nombre_c, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("CI: " & ruc_c & " Telf:" & telefono_c, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        ' The client address is cut to its first 35 characters to fit the ticket width.
        e.Graphics.DrawString("DIR: " & Mid(direccion_c, 1, 35), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15

        e.Graphics.DrawString("Fecha Factura: " & fecha_c & " Hora Impresion: " & TimeOfDay, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("----------------------------------", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15

        e.Graphics.DrawString("Cant Descripcion", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())

        ' Right alignment works by subtracting the measured text width from a fixed right edge:
        ' "Precio" ends at margin + 220 and "Subtotal" at margin + 275.
        Dim offset1 As Double = e.Graphics.MeasureString("Precio", printFont).Width
        e.Graphics.DrawString("Precio", printFont, Brushes.Black, margen_left + 220 - offset1, pag_y2, New StringFormat())

        offset1 = e.Graphics.MeasureString("Subtotal", printFont).Width
        e.Graphics.DrawString("Subtotal", printFont, Brushes.Black, margen_left + 275 - offset1, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("-----------------------------------", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())

        Dim total As Double
        Dim cantidad As String
        Dim DESCRIPCION As String
        Dim pres_u As String
        Dim subtotal As String
        Dim total_descuento As Double = 0

        ' Item rows join each detail line to its product by both code and warehouse. rs is reused
        ' here because it was closed above.
        abrir_consulta(rs, cn, "select valorantesdesc,egresodet.descripcionp,egresodet.codigo,productos.conosiniva,descripcion,cantidad,egresodet.precio,cantidad*egresodet.precio as subtotal from egresodet,productos where egresodet.codigo=productos.codigo and productos.cbodega=egresodet.bodegas and egresodet.refegreso=?", lbl_factura.Text.Trim)
        Do While rs.EOF = False
            cantidad = rs.Fields("CANTIDAD").Value

            ' A zero character limit shows the message once per item row and prints a placeholder
            ' instead of the description.
            If Val(G_caracteres_en_descripcion) = 0 Then
                MsgBox("La variable G_caracteres_en_descripcion=0, posiblemente se recorte toda la descripción por favor configure el valor correcto de caracteres en descripcion...")
                DESCRIPCION = "--cortado--"
            Else
                ' The per-line description DESCRIPCIONP wins when it is non-null and non-blank;
                ' otherwise the product description is used. Either is cut to the configured
                ' length.
                If IsDBNull(rs.Fields("DESCRIPCIONP").Value) = False Then

                    If rs.Fields("DESCRIPCIONP").Value.TRIM <> "" Then
                        DESCRIPCION = Mid(rs.Fields("DESCRIPCIONP").Value, 1, Val(G_caracteres_en_descripcion))
                    Else
                        DESCRIPCION = Mid(rs.Fields("DESCRIPCION").Value, 1, Val(G_caracteres_en_descripcion))
                    End If

                Else
                    DESCRIPCION = Mid(rs.Fields("DESCRIPCION").Value, 1, Val(G_caracteres_en_descripcion))
                End If
            End If

            ' Format writes the machine's decimal separator, so the amounts are read back with CDbl,
            ' which takes it too (Val stops at a comma).
            pres_u = Format(rs.Fields("VALORANTESDESC").Value, "0.000")
            subtotal = Format(rs.Fields("CANTIDAD").Value * rs.Fields("VALORANTESDESC").Value, "0.000")
            pag_y2 = pag_y2 + 15


            ' Quantity goes at the margin and the first 20 description characters start 30 units
            ' to the right.
            e.Graphics.DrawString(cantidad, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            e.Graphics.DrawString(Mid(DESCRIPCION, 1, 20), printFont, Brushes.Black, margen_left + 30, pag_y2, New StringFormat())


            Dim offset2 As Double = e.Graphics.MeasureString(Format(pres_u, "0.00"), printFont).Width

            ' Unit price ends at margin + 210 and line subtotal at margin + 250. Both use the
            ' pre-discount price VALORANTESDESC.
            e.Graphics.DrawString(Format(CDbl(pres_u), "0.00"), printFont, Brushes.Black, margen_left + 210 - offset2, pag_y2, New StringFormat())

            offset2 = e.Graphics.MeasureString(Format(subtotal, "0.00"), printFont).Width

            e.Graphics.DrawString(Format(CDbl(subtotal), "0.00"), printFont, Brushes.Black, margen_left + 250 - offset2, pag_y2, New StringFormat())

            ' Longer descriptions continue on up to two extra lines at the margin, 20 characters
            ' each. A 45-character description prints as 20 + 20 + 5. Characters past 60 are never
            ' drawn.
            If Len(DESCRIPCION.Trim) > 20 Then
                pag_y2 = pag_y2 + 15
                e.Graphics.DrawString(Mid(DESCRIPCION, 21, 20), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            End If

            If Len(DESCRIPCION.Trim) > 40 Then
                pag_y2 = pag_y2 + 15
                e.Graphics.DrawString(Mid(DESCRIPCION, 41, 20), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            End If

            ' The item discount is the pre-discount amount minus the charged amount, rounded to
            ' cents. For quantity 2, VALORANTESDESC 5.00 and precio 4.50, it gives 1.00, and the
            ' extra line shows "Sub - Desc: $9.00".
            total_descuento = Format((cantidad * rs.Fields("valorantesdesc").Value) - (cantidad * rs.Fields("precio").Value), "0.00")

            If total_descuento > 0 Then
                pag_y2 = pag_y2 + 15
                e.Graphics.DrawString("Descuento en este item: $" & Format(total_descuento, "0.00") & " Sub - Desc: $" & Format(subtotal - total_descuento, "0.00"), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            End If


            ' Accumulates each line's charged amount, rounding each line to cents before adding.
            total = total + CDbl(Format(rs.Fields("CANTIDAD").Value * rs.Fields("precio").Value, "0.00"))

            rs.MoveNext()
        Loop
        rs.Close()


        ' A fresh recordset object is used for the discount-sum query.
        rs = New ADODB.Recordset

        abrir_consulta(rs, cn, "SELECT sum((CANTIDAD * valorantesdesc )- (CANTIDAD * PRECIO)) AS TOTALDESCUENTO FROM EGRESODET WHERE REFEGRESO =?", lbl_factura.Text.Trim)

        Dim total_descuento_general As Double
        ' SUM returns NULL when the invoice has no detail rows, which IIf turns into 0.
        If Not rs.EOF Then total_descuento_general = IIf(IsDBNull(rs.Fields("TOTALDESCUENTO").Value), 0, rs.Fields("TOTALDESCUENTO").Value) Else total_descuento_general = 0
        rs.Close()


        Dim offset3 As Double

        'SUMAR LOS VALORES TRANTES DESC

        pag_y2 = pag_y2 + 20
        ' Each total row puts its label at the margin and right-aligns its amount to end at margin
        ' + 250.
        e.Graphics.DrawString("Descuento total:", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        offset3 = e.Graphics.MeasureString(Format(total_descuento_general, "0.00"), printFont).Width
        e.Graphics.DrawString(Format(total_descuento_general, "0.00"), printFont, Brushes.Black, margen_left + 250 - offset3, pag_y2, New StringFormat())


        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("Subtotal con iva:", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        offset3 = e.Graphics.MeasureString(Format(tsubtotal_con_iva, "0.00"), printFont).Width
        e.Graphics.DrawString(Format(tsubtotal_con_iva, "0.00"), printFont, Brushes.Black, margen_left + 250 - offset3, pag_y2, New StringFormat())

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("Subtotal sin iva:", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        offset3 = e.Graphics.MeasureString(Format(tsubtotal_sin_iva, "0.00"), printFont).Width
        e.Graphics.DrawString(Format(tsubtotal_sin_iva, "0.00"), printFont, Brushes.Black, margen_left + 250 - offset3, pag_y2, New StringFormat())

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("Valor del iva:", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        offset3 = e.Graphics.MeasureString(Format(tvaloriva_c, "0.00"), printFont).Width
        e.Graphics.DrawString(Format(tvaloriva_c, "0.00"), printFont, Brushes.Black, margen_left + 250 - offset3, pag_y2, New StringFormat())


        Dim porcentaje_propina As Double
        Dim valor_propina As Double
        ' Each lookup opens its own connection and yields 0 when no row matches or the read fails.
        porcentaje_propina = buscar_valores_propina("porcentaje", lbl_factura.Text)
        valor_propina = buscar_valores_propina("valor", lbl_factura.Text)

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("SERVICIO: ", printFont_gra, Brushes.Black, margen_left, pag_y2, New StringFormat())
        offset3 = e.Graphics.MeasureString(Format(valor_propina, "0.00"), printFont_gra).Width
        e.Graphics.DrawString(Format(valor_propina, "0.00"), printFont_gra, Brushes.Black, margen_left + 250 - offset3, pag_y2, New StringFormat())

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("TOTAL: ", printFont_gra, Brushes.Black, margen_left, pag_y2, New StringFormat())
        ' TOTAL is rebuilt from the printed parts plus the tip. For example, 10.00 without VAT +
        ' 20.00 with VAT + 2.40 VAT + 3.00 service = 35.40.
        offset3 = e.Graphics.MeasureString(Format(tsubtotal_sin_iva + tsubtotal_con_iva + tvaloriva_c + valor_propina, "0.00"), printFont_gra).Width
        e.Graphics.DrawString(Format(tsubtotal_sin_iva + tsubtotal_con_iva + tvaloriva_c + valor_propina, "0.00"), printFont_gra, Brushes.Black, margen_left + 250 - offset3, pag_y2, New StringFormat())
        Dim XMLAUTORIZACION_traer As String = ""
        Dim Ambiente_traer As String = ""

        ' Access key and environment for this invoice's electronic document. Both stay empty when
        ' no record exists.
        abrir_consulta(rs, cn, "select * FROM Documentos_Electronicos WHERE TIPO_DOCUMENTO='Factura' AND NUMERO_DOCUMENTO=?", lbl_factura.Text.Trim)
        If Not rs.EOF Then
            XMLAUTORIZACION_traer = rs.Fields("clave_acceso").Value
            Ambiente_traer = rs.Fields("Ambiente").Value
        End If
        rs.Close()

        Dim desc_pago As String = ""
        ' Looks up the payment description by the code stored on the header. When no row matches,
        ' only the code is printed.
        abrir_consulta(rs, cn, "select * FROM tipospagosSRI WHERE CODIGO=?", tipo_pago_sri)
        If Not rs.EOF Then
            desc_pago = rs.Fields("DESCRIPCION").Value
        End If
        rs.Close()

        pag_y2 = pag_y2 + 30
        e.Graphics.DrawString("TIPO PAGO SRI: ", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString(tipo_pago_sri & " " & desc_pago, printFont_peq, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        ' The access key is split across two lines: characters 1 to 25 after the label, then
        ' characters 26 to 75.
        e.Graphics.DrawString("AUTORIZACION:" & Mid(XMLAUTORIZACION_traer, 1, 25), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString(Mid(XMLAUTORIZACION_traer, 26, 50), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("AMBIENTE: " & Ambiente_traer & " EMISION: Normal", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())

        Dim c As Char = "+"
        Dim i As Integer
        ' A "+" in the invoice note breaks it into separate trimmed lines, so "Mesa 4+Sin cebolla"
        ' prints as two lines. Empty pieces, such as one from a trailing "+", still take a line. A
        ' note without "+" prints once, prefixed with "DESC:", and only when non-blank.
        If descripcion_c.Contains(c) Then
            Dim desc_fac() As String = descripcion_c.Split(c)
            For ef = 0 To desc_fac.Count - 1
                pag_y2 = pag_y2 + 15
                e.Graphics.DrawString(Trim(desc_fac(ef)), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            Next
        Else
            If Trim(descripcion_c) <> "" Then
                pag_y2 = pag_y2 + 15
                e.Graphics.DrawString("DESC:" & Trim(descripcion_c), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            End If

        End If

        ' The cursor advances even when no web line is drawn, leaving a blank gap.
        pag_y2 = pag_y2 + 15

        ' A non-blank replacement text always takes the place of the configured download site.
        If G_reemplazar_webdescarga_por.Trim = "" Then
            If G_Web_descarga.Trim <> "" Then
                e.Graphics.DrawString("WEB: " & G_Web_descarga, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            End If

        Else
            e.Graphics.DrawString("WEB: " & G_reemplazar_webdescarga_por, printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        End If

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("DOCUMENTO SIN VALIDEZ TRIBUTARIA", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())


        ' The retention-agent text prints as its first 36 characters, then characters 37 to 136 on
        ' the next line.
        If Trim(frm_facturacion_electronica.txt_texto_agente_retencion.Text) <> "" Then
            pag_y2 = pag_y2 + 15
            e.Graphics.DrawString(Mid(frm_facturacion_electronica.txt_texto_agente_retencion.Text, 1, 36), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
            pag_y2 = pag_y2 + 15
            e.Graphics.DrawString(Mid(frm_facturacion_electronica.txt_texto_agente_retencion.Text, 37, 100), printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        End If

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("SISTEMA GALLELIX :: CYDATEC.EXAMPLE", printFont_peq, Brushes.Black, margen_left, pag_y2, New StringFormat())
        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("GRACIAS POR SU COMPRA VUELVA PRONTO...", printFont_peq, Brushes.Black, margen_left, pag_y2, New StringFormat())


        ' Adds one dot line per configured count to lengthen the ticket; 0 or a negative count
        ' adds none.
        For i = 1 To G_lineas_despues_impresion
            pag_y2 = pag_y2 + 15
            e.Graphics.DrawString(".", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        Next

        pag_y2 = pag_y2 + 15
        e.Graphics.DrawString("-----------------------------------", printFont, Brushes.Black, margen_left, pag_y2, New StringFormat())
        cn.Close()
        ' Here, set HasMorePages to true if there are more pages to print
        ' otherwise set HasMorePages to false
        e.HasMorePages = False
        ' With copies set to "2", the first render makes h 1 and the second makes h 2, which
        ' closes the form.
        h = h + 1
        If Val(G_Copias_ticketera) = h Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Returns the tip percentage when tipo is "porcentaje", and the tip amount for any other tipo,
    ''' for the given invoice. It uses its own connection.
    ''' </summary>
    Public Function buscar_valores_propina(ByVal tipo As String, ByVal numero_factura As String) As Double
        Try
            Dim cn As New ADODB.Connection


            cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            cn.Open(Cadena_Conexion_SQL)

            Dim rs As New ADODB.Recordset

            If tipo = "porcentaje" Then
                abrir_consulta(rs, cn, "SELECT propina_porcentaje FROM EGRESOCAB where refegreso=?", numero_factura)

                ' No matching header gives 0.
                If Not rs.EOF Then
                    buscar_valores_propina = rs.Fields("propina_porcentaje").Value
                Else
                    buscar_valores_propina = 0
                End If

            Else
                abrir_consulta(rs, cn, "SELECT propina_valor FROM EGRESOCAB where refegreso=?", numero_factura)

                If Not rs.EOF Then
                    buscar_valores_propina = rs.Fields("propina_valor").Value
                Else
                    buscar_valores_propina = 0
                End If
            End If

            rs.Close()
            cn.Close()

        Catch ex As Exception
            ' Any failure gives 0 instead of an error, including a failed connection or a null
            ' column that cannot convert to Double.
            buscar_valores_propina = 0
        End Try
    End Function
End Class
