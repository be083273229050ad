' Prints a product-list ticket for the invoice number in lbl_factura to the configured receipt
' printer, then closes itself. On load it checks that the configured printer is installed and that
' the copy count is valid. It then calls PD.Print once per copy, and can ask before each copy.
' Each print raises PD_PrintPage, which opens its own ADODB connection, reads the header, lines,
' discount, tip and authorization data through abrir_consulta, and draws them top-down in 15-unit
' steps. The form-level counter j tracks printed pages across those calls so the form can close
' after the last copy.
Imports System.Drawing.Printing
Imports ADODB


Public Class Frm_Imprime_Ticketera_lista
    ''' <summary>
    ''' These three fonts are rebuilt on every page in PD_PrintPage from the same family: the base
    ''' size, one point smaller and two points larger, or all three at the base size in text-only
    ''' mode.
    ''' </summary>
    Dim printFont As Font
    Dim printFont_peq As Font
    Dim printFont_gra As Font
    Private Sub Frm_Imprime_Ticketera_lista_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty printer setting skips the check, so PD keeps whatever printer it already has.
        If G_Impresora_ticketera.Trim <> "" Then
            Dim Impresora_encontrada As String = "NO"
            For Each Impresora As String In PrinterSettings.InstalledPrinters
                ' Exact comparison against the trimmed setting, the name that gets assigned below.
                If Impresora = G_Impresora_ticketera.Trim Then
                    Impresora_encontrada = "SI"
                End If
            Next
            ' When the printer is missing, Load returns after the message without printing, and
            ' the form stays open.
            If Impresora_encontrada = "NO" Then
                MsgBox("No se encuentra la impresora " & G_Impresora_ticketera & " instalada en el sistema...", MsgBoxStyle.Information)
                Exit Sub
            Else
                '/*******************Fijar la impresora seleccionada para la impression ********************************/
                PD.PrinterSettings.PrinterName = G_Impresora_ticketera.Trim
                '/******************************************************************************************************/
            End If
        End If


        ' Val turns empty or non-numeric text into 0, which stops here; text such as "2x" gives 2
        ' and passes.
        If Val(G_Copias_ticketera.Trim) = 0 Then
            MsgBox("Configure correctamente el numero de copias para ticket...", MsgBoxStyle.Information)
            Exit Sub

        End If

        ' In prompt mode a single copy prints without asking, and only several copies are
        ' confirmed one by one.
        If G_mostrar_mensaje_cada_impresion = "SI" Then
            If Val(G_Copias_ticketera.Trim) = 1 Then
                PD.Print()

            Else
                Dim respuesta As Integer
                ' For copies "3" the user sees "copy 1 of 3", "copy 2 of 3" and "copy 3 of 3", and
                ' each Yes prints one page.
                For i = 1 To Val(G_Copias_ticketera.Trim)
                    respuesta = MsgBox("¿ Desea imprimir copia " & i & " de " & G_Copias_ticketera & " ?", MsgBoxStyle.YesNoCancel)
                    ' Yes prints this copy and moves on to the next one.
                    If respuesta = MsgBoxResult.Yes Then
                        PD.Print()
                    End If

                    ' No and Cancel behave alike: the form closes and no later copy is printed, so
                    ' No does not just skip this copy.
                    If respuesta = MsgBoxResult.No Then
                        Me.Close()
                        Exit Sub
                    End If

                    If respuesta = MsgBoxResult.Cancel Then
                        Me.Close()
                        Exit Sub
                    End If
                Next

            End If

        Else

            ' Without prompts, every copy is sent straight to the printer as a separate PD.Print
            ' call.
            If Val(G_Copias_ticketera.Trim) = 1 Then
                PD.Print()
            Else

                For i = 1 To Val(G_Copias_ticketera.Trim)
                    PD.Print()
                Next

            End If

        End If
        ' End stops the whole application, not only this form, whenever the billing form's lock
        ' picture is visible after printing.
        If frm_facturacion_electronica.pic_bloquea_pantalla.Visible = True Then End

    End Sub

    ''' <summary>
    ''' Opens rs on conn with sql, binding its single ? placeholder to valor as an input varchar.
    ''' The size is valor's length but at least 1, so an empty string still gives a valid parameter
    ''' size. Callers pass a closed recordset and close it before the next call.
    ''' </summary>
    Private Sub abrir_consulta(rs As ADODB.Recordset, conn As ADODB.Connection, sql As String, valor As String)
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = conn
        cmd.CommandText = sql
        cmd.Parameters.Append(cmd.CreateParameter("valor", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(valor)), valor))
        rs.Open(cmd)
    End Sub

    ''' <summary>
    ''' Draws one whole ticket per call and sets HasMorePages to False, so each PD.Print produces
    ''' exactly one page however many lines the invoice has.
    ''' </summary>
    Private Sub PD_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PD.PrintPage
        Dim conn As New ADODB.Connection
        ' 3 is the ADODB client-side cursor location.
        conn.CursorLocation = 3
        conn.Open(Cadena_Conexion_SQL)


        Dim rs As New ADODB.Recordset

        '/*************************** selecciona fuente *********************************************************/
        If G_imprimir_solo_texto_tck = True Then
            printFont = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
            printFont_peq = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
            printFont_gra = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
        Else
            printFont = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera))
            printFont_peq = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera) - 1)
            printFont_gra = New Font(G_fuente_ticketera, Val(G_tamaño_fuente_ticketera) + 2)
        End If
        '/*************************** selecciona fuente *********************************************************/
        Dim margen_izq As Integer
        ' Every x coordinate below is an offset from this margin; Val turns a non-numeric setting
        ' into 0.
        margen_izq = Val(G_margen_izq_ticketera)

        '/******************************* prepara variables ****************************************************/

        Dim A_ruc As String = ""
        Dim A_nombre As String = ""
        Dim A_direccion As String = ""
        Dim A_telefono As String = ""
        Dim A_fecha As String = ""
        Dim A_ciudad As String = ""
        Dim A_descripcion As String = ""
        Dim A_pago As String = ""
        Dim A_subtotal As Double
        Dim A_descuento As Double
        Dim A_iva As Double
        Dim A_contado As Double
        Dim A_credito As Double
        Dim A_tipo_pago As String
        Dim A_total As Double
        Dim A_total_iva As Double
        Dim A_total_factura As Double
        Dim A_suma_lista As Double


        Dim A_codigo_pago_sri As String = ""
        '/***************************** Filtro para impresion datos resumen factura ***************************************/
        'Consulto datos factura
        abrir_consulta(rs, conn, "select tipopagosri,tvaloriva,ttotal,pago,contado,credito,tsubtotalconiva,tsubtotalsiniva,ruc,nombre,clientes.ciudad,direccion,descripcion,pago,telefono,fecha,descuento,iva,guiaremision from egresocab,clientes where egresocab.cliente=clientes.ruc and egresocab.refegreso=?", lbl_factura.Text.Trim)
        If rs.EOF = False Then
            A_ruc = rs.Fields("RUC").Value
            A_nombre = rs.Fields("NOMBRE").Value
            A_direccion = rs.Fields("DIRECCION").Value
            A_ciudad = rs.Fields("CIUDAD").Value
            A_descripcion = rs.Fields("DESCRIPCION").Value
            A_pago = rs.Fields("PAGO").Value
            A_telefono = rs.Fields("TELEFONO").Value
            A_fecha = rs.Fields("FECHA").Value
            A_descuento = rs.Fields("DESCUENTO").Value
            A_iva = rs.Fields("IVA").Value
            A_subtotal = rs.Fields("TSUBTOTALCONIVA").Value
            A_total = rs.Fields("TSUBTOTALSINIVA").Value
            A_contado = rs.Fields("contado").Value
            A_credito = rs.Fields("credito").Value
            A_tipo_pago = rs.Fields("PAGO").Value
            A_total_factura = rs.Fields("ttotal").Value
            A_total_iva = rs.Fields("tvaloriva").Value

            A_codigo_pago_sri = rs.Fields("TIPOPAGOSRI").Value

        End If
        rs.Close()
        Dim A_tipopago As String
        ' A zero cash amount is read as credit; any non-zero cash amount, even a partial one,
        ' counts as cash.
        If A_contado = 0 Then
            A_tipopago = "Credito"
        Else
            A_tipopago = "Efectivo"

        End If

        ' The vertical position advances 15 units per printed line whatever font the line uses.
        Dim actual_line As Long = 0
        e.Graphics.DrawString(E_nombre_comercial, printFont_gra, Brushes.Black, margen_izq, actual_line, New StringFormat)
        actual_line = actual_line + 15

        ' Addresses longer than 33 characters switch to the smaller font to fit the ticket width.
        If Len(E_direccion_empresa.Trim) > 33 Then
            e.Graphics.DrawString("MATRIZ: " & E_direccion_empresa, printFont_peq, Brushes.Black, margen_izq, actual_line, New StringFormat)

        Else
            e.Graphics.DrawString("MATRIZ: " & E_direccion_empresa, printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)

        End If

        actual_line = actual_line + 15

        e.Graphics.DrawString("Teléfono " & E_telefono_empresa, printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
        actual_line = actual_line + 15

        e.Graphics.DrawString("LISTA DE PRODUCTOS", printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)

        actual_line = actual_line + 15

        e.Graphics.DrawString("PARA: " & A_nombre, printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
        actual_line = actual_line + 15
        ' The date comes from the invoice, but the time is the machine's current time of day at
        ' printing.
        e.Graphics.DrawString("Fecha actual: " & A_fecha & " Hora Impresion: " & TimeOfDay, printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
        actual_line = actual_line + 15
        e.Graphics.DrawString("--------------------------------------------------------------------------", printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
        actual_line = actual_line + 15
        e.Graphics.DrawString("Cant Descripcion", printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)


        Dim valor_Medida_texto As Double
        ' Headers are right-aligned by subtracting their measured width: if "Precio" measures 40,
        ' it starts at margen_izq + 180 and ends at 220.
        valor_Medida_texto = (e.Graphics.MeasureString("Precio", printFont)).Width

        e.Graphics.DrawString("Precio", printFont, Brushes.Black, margen_izq + 220 - valor_Medida_texto, actual_line, New StringFormat)

        valor_Medida_texto = (e.Graphics.MeasureString("Subtotal", printFont)).Width
        e.Graphics.DrawString("Subtotal", printFont, Brushes.Black, margen_izq + 265 - valor_Medida_texto, actual_line, New StringFormat)

        actual_line = actual_line + 15
        e.Graphics.DrawString("--------------------------------------------------------------------------", printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)


        ' Detail lines are matched to products on both code and warehouse, so a line whose product
        ' row is missing in that warehouse is not printed.
        abrir_consulta(rs, conn, "select valorantesdesc,egresodet.descripcionp,egresodet.codigo,productos.conosiniva,descripcion,cantidad,egresodet.precio,cantidad*egresodet.precio as subtotal from egresodet,productos where egresodet.codigo=productos.codigo and productos.cbodega=egresodet.bodegas and egresodet.refegreso=?", lbl_factura.Text.Trim)

        Dim cantidad As String
        Dim desc As String
        Dim P_unitario As String

        Dim P_subtotal As String
        Dim valor_medida As Double
        While rs.EOF = False
            cantidad = rs.Fields("CANTIDAD").Value
            ' A zero description length shows this message once per line and prints a placeholder
            ' instead of text.
            If Val(G_caracteres_en_descripcion) = 0 Then
                MsgBox("La variable G_caracteres_en_descripcion=0, posiblemente se recorte toda la descripción por favor configure el valor correcto de caracteres en descripcion...")
                desc = "--cortado--"
            Else
                ' The line's own description wins when it is non-null and non-blank; otherwise the
                ' product's description is used, cut to the configured length.
                If IsDBNull(rs.Fields("DESCRIPCIONP").Value) = False Then
                    If rs.Fields("DESCRIPCIONP").Value.TRIM <> "" Then
                        desc = Mid(rs.Fields("DESCRIPCIONP").Value, 1, Val(G_caracteres_en_descripcion))
                    Else
                        desc = Mid(rs.Fields("DESCRIPCION").Value, 1, Val(G_caracteres_en_descripcion))
                    End If
                Else
                    desc = Mid(rs.Fields("DESCRIPCION").Value, 1, Val(G_caracteres_en_descripcion))
                End If

            End If


            ' Price and subtotal use VALORANTESDESC, the value before discount. For example, 3 ×
            ' 1.25 gives "3.750", which prints as 3.75. Format writes the machine's decimal
            ' separator, so they are read back with CDbl, which takes it too (Val stops at a comma).
            P_unitario = Format(rs.Fields("VALORANTESDESC").Value, "0.000")

            P_subtotal = Format(rs.Fields("CANTIDAD").Value * rs.Fields("VALORANTESDESC").Value, "0.000")

            actual_line = actual_line + 15
            e.Graphics.DrawString(cantidad, printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
            ' The first 20 characters go beside the quantity. The checks below wrap characters
            ' 21–40 and 41–60 onto extra lines at the left margin, and anything past 60 is not
            ' drawn.
            e.Graphics.DrawString(Mid(desc, 1, 20), printFont, Brushes.Black, margen_izq + 30, actual_line, New StringFormat)
            valor_medida = (e.Graphics.MeasureString(Format(P_unitario, "0.00"), printFont)).Width

            ' Price is right-aligned to end at 210 and subtotal at 270, which differ slightly from
            ' the 220 and 265 used for the headers.
            e.Graphics.DrawString(Format(CDbl(P_unitario), "0.00"), printFont, Brushes.Black, margen_izq + 210 - valor_medida, actual_line, New StringFormat)

            valor_medida = (e.Graphics.MeasureString(Format(P_subtotal, "0.00"), printFont)).Width
            e.Graphics.DrawString(Format(CDbl(P_subtotal), "0.00"), printFont, Brushes.Black, margen_izq + 270 - valor_medida, actual_line, New StringFormat)
            If Len(desc.Trim) > 20 Then
                actual_line = actual_line + 15
                e.Graphics.DrawString(Mid(desc, 21, 20), printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
            End If

            If Len(desc.Trim) > 40 Then
                actual_line = actual_line + 15
                e.Graphics.DrawString(Mid(desc, 41, 20), printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
            End If

            A_suma_lista = A_suma_lista + CDbl(Format(rs.Fields("CANTIDAD").Value * rs.Fields("precio").Value, "0.00"))
            rs.MoveNext()
        End While
        rs.Close()

        '/*********************************************************************************************************/
        rs = New ADODB.Recordset

        ' The discount is the difference between the pre-discount and the charged amount on each
        ' line. For example, 2 units at 5.00 before and 4.50 after give 1.00. SUM over no lines
        ' returns NULL, which the IIf turns into 0.
        abrir_consulta(rs, conn, "SELECT sum((CANTIDAD * valorantesdesc )- (CANTIDAD * PRECIO)) AS TOTALDESCUENTO FROM EGRESODET WHERE REFEGRESO =?", lbl_factura.Text.Trim)
        Dim totaldescuento As Double
        If rs.EOF = False Then
            totaldescuento = IIf(IsDBNull(rs.Fields("TOTALDESCUENTO").Value) = True, 0, rs.Fields("TOTALDESCUENTO").Value)
        Else
            totaldescuento = 0

        End If
        rs.Close()

        '/************************************ Calculo de propina *********************************************************/
        Dim propina_P As Double = buscar_valores_propina("porcentaje", lbl_factura.Text)
        Dim propina_val As Double = buscar_valores_propina("valor", lbl_factura.Text)

        '/************************************Fin de calculo propina *****************************************************/
        actual_line = actual_line + 15
        e.Graphics.DrawString("TOTAL: ", printFont_gra, Brushes.Black, margen_izq, actual_line, New StringFormat)

        ' The total adds both subtotals, the VAT value and the tip value. For example, 10.00 +
        ' 5.00 + 1.20 + 1.00 prints 17.20, right-aligned to end at 250 in the large font.
        valor_medida = (e.Graphics.MeasureString(Format(A_total + A_subtotal + A_total_iva + propina_val, "0.00"), printFont_gra)).Width
        e.Graphics.DrawString(Format(A_total + A_subtotal + A_total_iva + propina_val, "0.00"), printFont_gra, Brushes.Black, margen_izq + 250 - valor_medida, actual_line, New StringFormat)
        '/**************************** Carga datos autorizacion ************************************/

        Dim clave_acceso As String = ""
        Dim ambiente As String = ""
        ' Reads the access key and environment of the electronic invoice with this number; both
        ' stay empty when no row matches.
        abrir_consulta(rs, conn, "select * FROM Documentos_Electronicos WHERE TIPO_DOCUMENTO='Factura' AND NUMERO_DOCUMENTO=?", lbl_factura.Text.Trim)
        If rs.EOF = False Then
            clave_acceso = rs.Fields("clave_acceso").Value
            ambiente = rs.Fields("Ambiente").Value
        End If
        rs.Close()
        Dim tipopago As String = ""
        ' Looks up the payment-type description by the code read from the header; a missing header
        ' leaves the code empty.
        abrir_consulta(rs, conn, "select * FROM tipospagosSRI WHERE CODIGO=?", A_codigo_pago_sri)
        If rs.EOF = False Then
            tipopago = rs.Fields("DESCRIPCION").Value
        End If
        rs.Close()

        Dim cont As Integer
        ' Each padding line draws a single dot at the margin; a setting of 0 or less adds none.
        For cont = 1 To G_lineas_despues_impresion
            actual_line = actual_line + 15
            e.Graphics.DrawString(".", printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
        Next


        actual_line = actual_line + 15
        e.Graphics.DrawString("--------------------------------------------------------------------------", printFont, Brushes.Black, margen_izq, actual_line, New StringFormat)
        conn.Close()


        ' Ends this print job after one page.
        e.HasMorePages = False
        j += 1
        If Val(G_Copias_ticketera) = j Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the invoice's tip percentage when tipo is "porcentaje" and its tip value for any
    ''' other tipo, or 0 when there is no row or an error occurs.
    ''' </summary>
    Public Function buscar_valores_propina(tipo As String, numero_factura As String) As Double
        Try
            Dim conn As New ADODB.Connection
            conn.CursorLocation = 3
            conn.Open(Cadena_Conexion_SQL)
            Dim rs As New ADODB.Recordset
            If tipo = "porcentaje" Then
                abrir_consulta(rs, conn, "SELECT propina_porcentaje FROM EGRESOCAB where refegreso=?", numero_factura)
                If rs.EOF = False Then
                    buscar_valores_propina = rs.Fields("propina_porcentaje").Value
                Else
                    buscar_valores_propina = 0
                End If

            Else
                abrir_consulta(rs, conn, "SELECT propina_valor FROM EGRESOCAB where refegreso=?", numero_factura)
                If rs.EOF = False Then
                    buscar_valores_propina = rs.Fields("propina_valor").Value
                Else
                    buscar_valores_propina = 0
                End If
            End If
            rs.Close()
            conn.Close()
        Catch ex As Exception
            buscar_valores_propina = 0
        End Try

    End Function

    ''' <summary>
    ''' Form-level page counter raised once per PD_PrintPage and never reset. When it equals Val of
    ''' the copy setting, the form closes: with copies "2", the second page makes j 2 and closes it.
    ''' </summary>
    Private j As Integer
End Class
