Imports Facturacion_E.BarCode

Imports ADODB
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Globalization


Imports iTextSharp.text.html


Partial Public Class FrmGeneraPDF
    Inherits System.Windows.Forms.Form

    Private ActualCode As eTiposCodigo
    Friend WithEvents MaskedTextBox2 As MaskedTextBox
    Friend WithEvents MaskedTextBox1 As MaskedTextBox
    Friend WithEvents CheckBox1 As CheckBox

    ''' <summary>
    ''' Opens a forward-only, read-only recordset for a query with one "?" placeholder bound to
    ''' refegreso. A Nothing refegreso is sent as an empty string, and the caller must close the
    ''' recordset.
    ''' </summary>
    Private Function AbreRecordsetPorRefegreso(sql As String, conexion As Connection, refegreso As String) As Recordset
        Dim comando As New ADODB.Command
        comando.ActiveConnection = conexion
        comando.CommandText = sql
        comando.Parameters.Append(comando.CreateParameter("refegreso", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, If(refegreso, "")))
        Dim rs As New ADODB.Recordset
        rs.Open(comando, Type.Missing, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Return rs
    End Function

    ''' <summary>
    ''' numerofac names the PDF file and is the barcode content. factura is the refegreso key for
    ''' both queries and the printed note number. Any error is written to the log, and the form
    ''' still closes.
    ''' </summary>
    Public Sub pdfndebito(numerofac As String, factura As String, numeroautoriza As String, fechaautoriza As String, horaautoriza As String)

        ' An existing PDF is never overwritten. This exit also returns before the timer hand-off
        ' at the end, so Timer_presenta_pdf and Timer_finaliza are not enabled from here.
        If System.IO.File.Exists(G_Directorio_pdfs & "\" & numerofac & ".pdf") = True Then
            Me.Close()
            Exit Sub
        End If

        Try
            ' The barcode image goes through a fixed file name shared by every note. Deleting it
            ' first means a failed save below cannot leave the previous note's barcode to be
            ' embedded. A failed delete is ignored.
            If System.IO.File.Exists(G_Directorio_pdfs & "\" & "foto_nd.jpg") = True Then
                System.IO.File.Delete(G_Directorio_pdfs & "\" & "foto_nd.jpg")
            End If
        Catch ex As Exception
        End Try


        Try

            '-------------- codigo de barras--------------------------------------
            ActualCode = eTiposCodigo.Code128
            Dim rotation As Single = 0
            If MaskedTextBox1.Text.Trim <> "" Then
                ' Text that is not numeric makes Convert.ToSingle throw, which is caught and
                ' logged below.
                rotation = Convert.ToSingle(MaskedTextBox1.Text)
            End If
            Dim Img As System.Drawing.Bitmap = Nothing
            Dim Valor As Object = numerofac

            Select Case ActualCode
                Case eTiposCodigo.Code128
                    Dim SubTypeCode As BarCode.Code128SubTypes
                    ' ComboBox1.Text must name a Code128SubTypes member, or Enum.Parse throws and
                    ' no PDF is produced.
                    SubTypeCode = [Enum].Parse(GetType(Code128SubTypes), ComboBox1.Text)
                    Img = BarCode.Code128(Valor, SubTypeCode, CheckBox1.Checked, rotation, True, True)
                    Exit Select
                Case eTiposCodigo.Datamatrix
                    If MaskedTextBox2.Text.Trim = "" Then
                        MaskedTextBox2.Text = "1"
                    End If
                    Img = BarCode.DataMatrix(Valor, CInt(MaskedTextBox2.Text))
                    Exit Select
                Case eTiposCodigo.PDF417
                    If MaskedTextBox2.Text.Trim = "" Then
                        MaskedTextBox2.Text = "1"
                    End If
                    Img = BarCode.PDF417(Valor, CInt(MaskedTextBox2.Text))
                    Exit Select
                Case eTiposCodigo.Codabar
                    Img = CodeCodABAR(Valor, CheckBox1.Checked, rotation, False, False)
                    Exit Select
                Case eTiposCodigo.Code39
                    Img = Code39(Valor, CheckBox1.Checked, rotation, False, False)
                    Exit Select
                Case eTiposCodigo.Ean13
                    Img = CodeEAN13(Valor, CheckBox1.Checked, rotation, True, True)
                    Exit Select
                Case eTiposCodigo.Ean13Nochecksum
                    Img = CodeEAN13AutoGenerateChecksum(Valor, CheckBox1.Checked, rotation, True, True)
                    Exit Select
            End Select

            If Not IsNothing(Img) Then
                PictureBox1.Image = Img
            End If
            ' The image is saved from PictureBox1, not from Img. If no image was produced and the
            ' box holds none, this throws, the error is logged and no PDF is written. The JPEG
            ' must exist before it is read back into the page.
            PictureBox1.Image.Save(G_Directorio_pdfs & "\" & "foto_nd.jpg", Imaging.ImageFormat.Jpeg)

            '-------------- fin codigo de barras----------------------------------
            Dim cnn10 As Connection
            Dim rtabla10 As Recordset
            Dim imagen1 As iTextSharp.text.Image
            Dim nombre_pdf As String

            cnn10 = New ADODB.Connection

            ' The cursor location must be set before Open for it to apply to this connection.
            cnn10.CursorLocation = CursorLocationEnum.adUseClient
            cnn10.Open(Cadena_Conexion_SQL)
            nombre_pdf = G_Directorio_pdfs & "\" & numerofac & ".pdf"

            Dim phrase As String = "It was the best of times..."
            Dim helvetica As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1250, BaseFont.NOT_EMBEDDED)

            ' FileMode.Create truncates any file of that name, and FileShare.None keeps other
            ' processes from opening it until the stream is disposed.
            Using saveToStream As New FileStream(nombre_pdf, FileMode.Create, FileAccess.Write, FileShare.None)
                Using document As New Document(PageSize.LETTER)
                    Using writer As PdfWriter = PdfWriter.GetInstance(document, saveToStream)
                        ' Content can only be added after Open.
                        document.Open()

                        If G_Logo_texto_ubicacion <> "" Then
                            imagen1 = iTextSharp.text.Image.GetInstance(G_Logo_texto_ubicacion)
                            imagen1.SetAbsolutePosition(20, 645)
                            document.Add(imagen1)
                        End If

                        ' The barcode is read back from the JPEG saved above, so that file must
                        ' exist at this point.
                        imagen1 = iTextSharp.text.Image.GetInstance(G_Directorio_pdfs & "\" & "foto_nd.jpg")
                        imagen1.SetAbsolutePosition(270, 550)
                        document.Add(imagen1)


                        Dim cb As PdfContentByte = writer.DirectContent

                        ' Boxes are drawn and stroked before BeginText because paths cannot be
                        ' built inside a text block. Coordinates are points from the lower-left
                        ' corner of the Letter page (612 x 792). For example, the header box spans
                        ' y 550 to 760.
                        cb.SaveState()
                        cb.RoundRectangle(10, 550, 250, 80, 10)
                        cb.Stroke()
                        cb.RoundRectangle(265, 550, 335, 210, 10)
                        cb.Stroke()

                        cb.Rectangle(10, 480, 590, 60)
                        cb.Stroke()

                        cb.Rectangle(10, 30, 280, 75)
                        cb.Stroke()

                        cb.RestoreState()
                        cb.BeginText()
                        cb.SetFontAndSize(helvetica, 6) 'fuente extranjera
                        Dim bf As BaseFont = iTextSharp.text.FontFactory.GetFont(FontFactory.HELVETICA, 12, iTextSharp.text.Font.NORMAL).BaseFont
                        cb.SetFontAndSize(bf, 12)

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "RUC: " & E_ruc_empresa, 270, 730, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NOTA DE DEBITO N." & factura, 270, 710, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NUMERO DE AUTORIZACION", 270, 690, 0)
                        cb.SetFontAndSize(bf, 8)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, numeroautoriza, 270, 670, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "FECHA HORA AUTORIZACION " & fechaautoriza, 270, 650, 0)

                        If G_Ambiente = "Pruebas" Then
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "AMBIENTE: PRUEBAS", 270, 630, 0)
                        Else
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "AMBIENTE: PRODUCCION", 270, 630, 0)
                        End If
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "EMISION: NORMAL", 270, 610, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CLAVE DE ACCESO", 270, 590, 0)
                        'imprime datos de la empresa

                        cb.SetFontAndSize(bf, 8)


                        ' Names longer than 45 characters are drawn at size 6 to take less width.
                        ' The next line restores size 8.
                        If Len(E_nombre_empresa) > 45 Then
                            cb.SetFontAndSize(bf, 6)
                        End If

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_nombre_empresa, 15, 620, 0)
                        cb.SetFontAndSize(bf, 8)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_ciudad_empresa, 15, 610, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dirección Matriz:", 15, 600, 0)

                        Dim myTI As TextInfo = CultureInfo.CurrentCulture.TextInfo
                        ' ToLower comes first because ToTitleCase leaves all-capital words
                        ' unchanged. The shared E_direccion_empresa is overwritten, so later pages
                        ' and later calls see the converted value, and repeating the conversion
                        ' gives the same result.
                        E_direccion_empresa = myTI.ToTitleCase(E_direccion_empresa.ToLower)

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_direccion_empresa, 15, 590, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "TELEFONO: " & E_telefono_empresa, 15, 580, 0)

                        ' At most one of these four values matches. Any other value prints no line
                        ' at y 571, and a Nothing G_Tipo_empresa throws.
                        If Trim(G_Tipo_empresa.Trim) = "ESPECIAL" Then
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen Especial " & G_numero_artesanal, 15, 571, 0)
                        End If
                        If Trim(G_Tipo_empresa.Trim) = "GENERAL" Then
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen General " & G_numero_artesanal, 15, 571, 0)
                        End If
                        If Trim(G_Tipo_empresa.Trim) = "RIMPE EMPRENDEDORES" Then
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen RIMPE EMPRENDEDORES " & G_numero_artesanal, 15, 571, 0)
                        End If
                        If Trim(G_Tipo_empresa.Trim) = "RIMPE NEGOCIOS POPULARES" Then
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Negocio Popular - Régimen RIMPE " & G_numero_artesanal, 15, 571, 0)
                        End If

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Obligado a llevar Contabilidad: " & G_Obligado_contabilidad, 15, 562, 0)
                        ' This reads another form's text box, so that form must be available when
                        ' this runs.
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, frm_facturacion_electronica.txt_texto_agente_retencion.Text, 15, 553, 0)

                        ' These stay 0 when the header query returns no row.
                        Dim total_subtotal_iva, total_subtotal_siniva, total_iva As Double

                        ' The inner join on CLI.RUC=CAB.CLIENTE means a note whose client is
                        ' missing returns no row. In that case the customer block is left blank
                        ' and all totals print as 0.00.
                        rtabla10 = AbreRecordsetPorRefegreso("select CAB.*,CLI.NOMBRE,cli.telefono,cli.direccion,cli.email from notacreditoNDcab CAB,CLIENTES CLI where CLI.RUC=CAB.CLIENTE AND CAB.refegreso=?", cnn10, factura)
                        If rtabla10.EOF = False Then
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Razon Social: " & rtabla10.Fields("NOMBRE").Value, 15, 530, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "RUC/CI:  " & rtabla10.Fields("CLIENTE").Value, 480, 530, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "FECHA DE EMISION:  " & rtabla10.Fields("FECHA").Value, 15, 510, 0)
                            ' When G_Web_descarga is blank, the public SRI site is shown instead.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Si usted no recibe su documento electrónico en su email en 48 horas por favor visite " & IIf(G_Web_descarga.Trim = "", "http://www.sri.gob.ec", G_Web_descarga.Trim) & " para descargarlo...", 15, 483, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "INFORMACION ADICIONAL  ", 25, 95, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dirección: " & rtabla10.Fields("direccion").Value, 25, 75, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Telefono:   " & rtabla10.Fields("TELEFONO").Value, 25, 65, 0)

                            Dim correo_modificado As String

                            ' A NULL email cannot be assigned to a String, so it throws and the
                            ' error is logged.
                            correo_modificado = rtabla10.Fields("email").Value

                            If G_emails_reenvio_invisibles <> "" Then
                                correo_modificado = correo_modificado.Replace(G_emails_reenvio_invisibles, "")
                            End If

                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Email: " & correo_modificado, 25, 55, 0)
                            cb.SetFontAndSize(bf, 6) 'fuente extranjera
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Documento Generado en Sistemas INFACO de www.proveedor.example", 5, 5, 0)
                            cb.SetFontAndSize(bf, 8) 'fuente extranjera

                            ' These fields must hold numbers. A NULL here throws on conversion to
                            ' Double.
                            total_subtotal_iva = rtabla10.Fields("tsubtotalconiva").Value
                            total_subtotal_siniva = rtabla10.Fields("tsubtotalsiniva").Value
                            total_iva = rtabla10.Fields("tvaloriva").Value

                        End If
                        rtabla10.Close()

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CODIGO", 15, 460, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CANT.", 80, 460, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "DESCRIPCION", 150, 460, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "P.UNITARIO", 450, 460, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "P.TOTAL", 550, 460, 0)
                        ' Each detail row moves 10 points down from y 450.
                        Dim linea = 450

                        '-------------- detalle---------------------------------
                        rtabla10 = AbreRecordsetPorRefegreso("select det.* from notacreditoNDdet det where det.refegreso=?", cnn10, factura)

                        Dim contador_linea As Long = 0
                        Do While rtabla10.EOF = False

                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, rtabla10.Fields("codigo").Value, 15, linea, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, rtabla10.Fields("cantidad").Value, 80, linea, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, rtabla10.Fields("descripcionp").Value, 150, linea, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(rtabla10.Fields("precio").Value, "0.00"), 450, linea, 0)
                            ' The line total is computed here as precio times cantidad rather than
                            ' read from the table. For example, 2 x 4.5 prints 9.00.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(rtabla10.Fields("precio").Value * rtabla10.Fields("CANTIDAD").Value, "0.00"), 550, linea, 0)
                            linea -= 10
                            rtabla10.MoveNext()
                            contador_linea = contador_linea + 1

                            ' The page breaks once 31 rows are written, so rows run from y 450
                            ' down to 150 and stay clear of the totals at y 70 to 100. The check
                            ' follows MoveNext, so a note with exactly 31 lines still gets a new
                            ' page holding only the header and the totals.
                            If contador_linea > 30 Then

                                ' PDF path operators are not allowed inside a text block. The open
                                ' block must end before NewPage, and the boxes below are stroked
                                ' before BeginText starts a new block.
                                cb.EndText()
                                document.NewPage()
                                'CABECERA 

                                If G_Logo_texto_ubicacion <> "" Then
                                    imagen1 = iTextSharp.text.Image.GetInstance(G_Logo_texto_ubicacion)
                                    imagen1.SetAbsolutePosition(20, 645)
                                    document.Add(imagen1)
                                End If

                                imagen1 = iTextSharp.text.Image.GetInstance(G_Directorio_pdfs & "\" & "foto_nd.jpg")
                                imagen1.SetAbsolutePosition(270, 550)
                                document.Add(imagen1)


                                cb.SaveState()
                                cb.RoundRectangle(10, 550, 250, 80, 10)
                                cb.Stroke()
                                cb.RoundRectangle(265, 550, 335, 210, 10)
                                cb.Stroke()

                                cb.Rectangle(10, 480, 590, 60)
                                cb.Stroke()

                                cb.Rectangle(10, 30, 280, 75)
                                cb.Stroke()

                                cb.RestoreState()
                                cb.BeginText()
                                cb.SetFontAndSize(helvetica, 6) 'fuente extranjera
                                bf = iTextSharp.text.FontFactory.GetFont(FontFactory.HELVETICA, 12, iTextSharp.text.Font.NORMAL).BaseFont
                                cb.SetFontAndSize(bf, 12)

                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "RUC: " & E_ruc_empresa, 270, 730, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NOTA DE DEBITO N." & factura, 270, 710, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NUMERO DE AUTORIZACION", 270, 690, 0)
                                cb.SetFontAndSize(bf, 8)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, numeroautoriza, 270, 670, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "FECHA HORA AUTORIZACION " & fechaautoriza, 270, 650, 0)

                                If G_Ambiente = "Pruebas" Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "AMBIENTE: PRUEBAS", 270, 630, 0)
                                Else
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "AMBIENTE: PRODUCCION", 270, 630, 0)
                                End If


                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "EMISION: NORMAL", 270, 610, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CLAVE DE ACCESO", 270, 590, 0)
                                'imprime datos de la empresa

                                cb.SetFontAndSize(bf, 8)


                                If Len(E_nombre_empresa) > 45 Then
                                    cb.SetFontAndSize(bf, 6)
                                End If

                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_nombre_empresa, 15, 620, 0)
                                cb.SetFontAndSize(bf, 8)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_ciudad_empresa, 15, 610, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dirección Matriz: ", 15, 600, 0)

                                E_direccion_empresa = myTI.ToTitleCase(E_direccion_empresa.ToLower)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_direccion_empresa, 15, 590, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "TELEFONO: " & E_telefono_empresa, 15, 580, 0)
                                If Trim(G_Tipo_empresa.Trim) = "ESPECIAL" Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen Especial " & G_numero_artesanal, 15, 571, 0)
                                End If
                                If Trim(G_Tipo_empresa.Trim) = "GENERAL" Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen General " & G_numero_artesanal, 15, 571, 0)
                                End If
                                If Trim(G_Tipo_empresa.Trim) = "RIMPE EMPRENDEDORES" Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen RIMPE EMPRENDEDORES " & G_numero_artesanal, 15, 571, 0)
                                End If
                                If Trim(G_Tipo_empresa.Trim) = "RIMPE NEGOCIOS POPULARES" Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Negocio Popular - Régimen RIMPE " & G_numero_artesanal, 15, 571, 0)
                                End If


                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Obligado a llevar Contabilidad: " & G_Obligado_contabilidad, 15, 562, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, frm_facturacion_electronica.txt_texto_agente_retencion.Text, 15, 553, 0)

                                Dim rtabla11 As Recordset
                                ' The header is read into a second recordset because rtabla10 is
                                ' still open on the detail lines; reopening rtabla10 here would
                                ' lose the loop's position. The totals are reassigned from the
                                ' same row, so they keep the same values.
                                rtabla11 = AbreRecordsetPorRefegreso("select CAB.*,CLI.NOMBRE,cli.telefono,cli.direccion,cli.email from notacreditoNDcab CAB,CLIENTES CLI where CLI.RUC=CAB.CLIENTE AND CAB.refegreso=?", cnn10, factura)
                                If rtabla11.EOF = False Then
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Razon Social: " & rtabla11.Fields("NOMBRE").Value, 15, 530, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "RUC/CI:  " & rtabla11.Fields("CLIENTE").Value, 480, 530, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "FECHA DE EMISION:  " & rtabla11.Fields("FECHA").Value, 15, 510, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Si usted no recibe su documento electrónico en su email en 48 horas por favor visite " & IIf(G_Web_descarga.Trim = "", "http://www.sri.gob.ec", G_Web_descarga.Trim) & " para descargarlo...", 15, 483, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "INFORMACION ADICIONAL  ", 25, 95, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dirección: " & rtabla11.Fields("direccion").Value, 25, 75, 0)
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Telefono:   " & rtabla11.Fields("TELEFONO").Value, 25, 65, 0)
                                    Dim correo_modificado As String

                                    correo_modificado = rtabla11.Fields("email").Value

                                    If G_emails_reenvio_invisibles <> "" Then
                                        correo_modificado = correo_modificado.Replace(G_emails_reenvio_invisibles, "")
                                    End If

                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Email: " & correo_modificado, 25, 55, 0)
                                    cb.SetFontAndSize(bf, 6) 'fuente extranjera
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Documento Generado en Sistemas INFACO de www.proveedor.example", 5, 5, 0)
                                    cb.SetFontAndSize(bf, 8) 'fuente extranjera

                                    total_subtotal_iva = rtabla11.Fields("tsubtotalconiva").Value
                                    total_subtotal_siniva = rtabla11.Fields("tsubtotalsiniva").Value
                                    total_iva = rtabla11.Fields("tvaloriva").Value
                                End If
                                rtabla11.Close()

                                linea = 450
                                ' The font is reset to size 8 so detail rows on a new page match
                                ' the first page, even when the header row is missing.
                                bf = iTextSharp.text.FontFactory.GetFont(FontFactory.HELVETICA, 12, iTextSharp.text.Font.NORMAL).BaseFont
                                cb.SetFontAndSize(bf, 8)

                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CODIGO", 15, 460, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CANT.", 80, 460, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "DESCRIPCION", 150, 460, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "P.UNITARIO", 450, 460, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "P.TOTAL", 550, 460, 0)

                                contador_linea = 0

                            End If

                        Loop
                        rtabla10.Close()

                        '-------------- fin detalle---------------------------------

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SUBTOTAL " & Val(E_iva_empresa) & "%", 400, 100, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(total_subtotal_iva, "0.00"), 600, 100, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SUBTOTAL 0%", 400, 90, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(total_subtotal_siniva, "0.00"), 600, 90, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "VALOR IVA " & Val(E_iva_empresa) & "%", 400, 80, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(total_iva, "0.00"), 600, 80, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "VALOR TOTAL", 400, 70, 0)
                        ' The total is summed from the three stored header totals, not from the
                        ' detail lines. For example, 100 + 20 + 12 prints 132.00.
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, Format(total_subtotal_iva + total_subtotal_siniva + total_iva, "0.00"), 600, 70, 0)
                        cb.EndText()
                        ' Close writes the end of the PDF while the writer and stream are still
                        ' open; the Using blocks then dispose them.
                        document.Close()
                    End Using
                End Using
            End Using

        Catch ex As Exception
            My.Computer.FileSystem.CreateDirectory("C:\MMfirma-E\log\")
            Dim codigo As String = "Genera PDF ND desde Facturacion-E.exe"
            ' hh is a 12-hour clock, so errors at 03.05.09 in the morning and afternoon of the
            ' same day share one file name. The True argument appends the second entry instead of
            ' replacing the first.
            My.Computer.FileSystem.WriteAllText("C:\MMfirma-E\log\log-Facturacion-E-" + CStr(Now.Year) + "-" + CStr(Now.Month) + "-" + CStr(Now.Day) + "-" + Now.ToString("hh.mm.ss") + ".txt", codigo + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, True)
        End Try


        ' Runs after success and after a logged error alike. When a clave de acceso is pending,
        ' the main form's timers take over, and the form is hidden before it closes.
        If global_parametro_clave_acceso_a_generar_pdf <> "" Then
            frm_facturacion_electronica.Timer_presenta_pdf.Enabled = True
            frm_facturacion_electronica.Timer_finaliza.Enabled = True

            Me.Hide()
        End If
        Close()

    End Sub

End Class
