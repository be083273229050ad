Imports Facturacion_E.BarCode

Imports ADODB
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Globalization


Imports iTextSharp.text.html


Partial Public Class FrmGeneraPDF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' pdfndebito sets this to Code128 on every call, so only the first branch of its barcode
    ''' Select runs there.
    ''' </summary>
    Private ActualCode As eTiposCodigo
    ''' <summary>
    ''' Scale for the DataMatrix and PDF417 branches. A blank box is filled with 1 before use, and
    ''' text that is not a whole number makes CInt throw.
    ''' </summary>
    Friend WithEvents MaskedTextBox2 As MaskedTextBox
    ''' <summary>
    ''' Rotation of the barcode in degrees, read by pdfndebito and imagen_codigo_barras. Blank means
    ''' 0, and non-numeric text makes Convert.ToSingle throw.
    ''' </summary>
    Friend WithEvents MaskedTextBox1 As MaskedTextBox
    ''' <summary>
    ''' When checked, the barcode functions print the encoded value as text under the bars.
    ''' </summary>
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
        ' The key travels as a bound Unicode string parameter of up to 255 characters, so its text
        ' never becomes part of the SQL statement. The query must contain exactly one placeholder
        ' for it.
        comando.Parameters.Append(comando.CreateParameter("refegreso", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, If(refegreso, "")))
        Dim rs As New ADODB.Recordset
        ' Type.Missing stands for the connection argument because the command already carries its
        ' ActiveConnection.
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
            ' With rotation left at 0, Dibujar returns the bars without building a turned copy.
            Dim rotation As Single = 0
            If MaskedTextBox1.Text.Trim <> "" Then
                ' Text that is not numeric makes Convert.ToSingle throw, which is caught and
                ' logged below.
                rotation = Convert.ToSingle(MaskedTextBox1.Text)
            End If
            Dim Img As System.Drawing.Bitmap = Nothing
            ' numerofac serves twice: as the encoded barcode value and as the PDF file name
            ' checked above.
            Dim Valor As Object = numerofac

            Select Case ActualCode
                Case eTiposCodigo.Code128
                    Dim SubTypeCode As BarCode.Code128SubTypes
                    ' ComboBox1.Text must name a Code128SubTypes member, or Enum.Parse throws and
                    ' no PDF is produced.
                    SubTypeCode = [Enum].Parse(GetType(Code128SubTypes), ComboBox1.Text)
                    ' The two True arguments give the bars a 5-pixel margin and the 35-high size.
                    Img = BarCode.Code128(Valor, SubTypeCode, CheckBox1.Checked, rotation, True, True)
                    Exit Select
                Case eTiposCodigo.Datamatrix
                    If MaskedTextBox2.Text.Trim = "" Then
                        ' A blank scale is written back into the box itself, so the 1 remains
                        ' visible for later calls.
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
                    ' Codabar and Code39 go without margin and at the 20-high size, unlike the
                    ' Code128 and EAN branches.
                    Img = CodeCodABAR(Valor, CheckBox1.Checked, rotation, False, False)
                    Exit Select
                Case eTiposCodigo.Code39
                    Img = Code39(Valor, CheckBox1.Checked, rotation, False, False)
                    Exit Select
                Case eTiposCodigo.Ean13
                    Img = CodeEAN13(Valor, CheckBox1.Checked, rotation, True, True)
                    Exit Select
                Case eTiposCodigo.Ean13Nochecksum
                    ' This branch expects 12 digits and appends the computed check digit before
                    ' encoding.
                    Img = CodeEAN13AutoGenerateChecksum(Valor, CheckBox1.Checked, rotation, True, True)
                    Exit Select
            End Select

            ' If no branch produced an image, PictureBox1 keeps whatever it showed before, and
            ' that image is what gets saved next.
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

            ' times_bold is only set briefly before Helvetica replaces it, so every visible string
            ' is drawn in Helvetica.
            Dim times_bold As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_BOLD, BaseFont.CP1250, BaseFont.NOT_EMBEDDED)

            ' FileMode.Create truncates any file of that name, and FileShare.None keeps other
            ' processes from opening it until the stream is disposed.
            Using saveToStream As New FileStream(nombre_pdf, FileMode.Create, FileAccess.Write, FileShare.None)
                Using document As New Document(PageSize.LETTER)
                    Using writer As PdfWriter = PdfWriter.GetInstance(document, saveToStream)
                        ' Content can only be added after Open.
                        document.Open()

                        ' The logo is optional and is placed at 20,645, above the left box that
                        ' holds the company data.
                        If G_Logo_texto_ubicacion <> "" Then
                            imagen1 = iTextSharp.text.Image.GetInstance(G_Logo_texto_ubicacion)
                            imagen1.SetAbsolutePosition(20, 645)
                            document.Add(imagen1)
                        End If

                        ' The barcode is read back from the JPEG saved above, so that file must
                        ' exist at this point.
                        imagen1 = iTextSharp.text.Image.GetInstance(G_Directorio_pdfs & "\" & "foto_nd.jpg")
                        ' The barcode's lower-left corner sits at 270,550, the bottom of the right
                        ' header box.
                        imagen1.SetAbsolutePosition(270, 550)
                        document.Add(imagen1)


                        Dim cb As PdfContentByte = writer.DirectContent

                        ' Boxes are drawn and stroked before BeginText because paths cannot be
                        ' built inside a text block. Coordinates are points from the lower-left
                        ' corner of the Letter page (612 x 792). For example, the header box spans
                        ' y 550 to 760.
                        cb.SaveState()
                        ' The left box spans x 10 to 260 and y 550 to 630, and encloses the
                        ' company lines drawn from y 620 down to 553.
                        cb.RoundRectangle(10, 550, 250, 80, 10)
                        cb.Stroke()
                        cb.RoundRectangle(265, 550, 335, 210, 10)
                        cb.Stroke()

                        ' This band, from y 480 to 540, holds the customer lines at y 530 and 510
                        ' and the download notice at 483.
                        cb.Rectangle(10, 480, 590, 60)
                        cb.Stroke()

                        ' The lower-left box spans y 30 to 105 and holds the additional
                        ' information drawn from y 95 down to 55.
                        cb.Rectangle(10, 30, 280, 75)
                        cb.Stroke()

                        cb.RestoreState()
                        cb.BeginText()
                        ' Only the last SetFontAndSize before a ShowTextAligned call takes effect,
                        ' so the Times setting here is replaced before any text is drawn.
                        cb.SetFontAndSize(times_bold, 6) 'fuente extranjera
                        Dim bf As BaseFont = iTextSharp.text.FontFactory.GetFont(FontFactory.HELVETICA, 12, iTextSharp.text.Font.NORMAL).BaseFont
                        cb.SetFontAndSize(bf, 12)

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "RUC: " & E_ruc_empresa, 270, 730, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NOTA DE DEBITO N." & factura, 270, 710, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NUMERO DE AUTORIZACION", 270, 690, 0)
                        cb.SetFontAndSize(bf, 8)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, numeroautoriza, 270, 670, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "FECHA HORA AUTORIZACION " & fechaautoriza, 270, 650, 0)

                        ' The comparison is exact and case-sensitive, so any value other than
                        ' "Pruebas" prints PRODUCCION.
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
                                ' Replace removes every occurrence of the hidden address text, but
                                ' any separator next to it stays in the string.
                                correo_modificado = correo_modificado.Replace(G_emails_reenvio_invisibles, "")
                            End If

                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Email: " & correo_modificado, 25, 55, 0)
                            cb.SetFontAndSize(bf, 6) 'fuente extranjera
                            ' The footer is drawn at 5,5 in size 6 and then the size goes back to
                            ' 8. It appears only when the header row was found.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Documento Generado en Sistemas INFACO de www.proveedor.example", 5, 5, 0)
                            cb.SetFontAndSize(bf, 8) 'fuente extranjera

                            ' These fields must hold numbers. A NULL here throws on conversion to
                            ' Double.
                            total_subtotal_iva = rtabla10.Fields("tsubtotalconiva").Value
                            total_subtotal_siniva = rtabla10.Fields("tsubtotalsiniva").Value
                            total_iva = rtabla10.Fields("tvaloriva").Value

                        End If
                        ' rtabla10 must be closed here because the same variable is reused for the
                        ' detail query below.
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
                            ' Unit prices print with two decimals. The line total is formatted the
                            ' same way from the product computed below.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(rtabla10.Fields("precio").Value, "0.00"), 450, linea, 0)
                            ' The line total is computed here as precio times cantidad rather than
                            ' read from the table. For example, 2 x 4.5 prints 9.00.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, Format(rtabla10.Fields("precio").Value * rtabla10.Fields("CANTIDAD").Value, "0.00"), 550, linea, 0)
                            ' A row moves down 10 points, so the 31st row of a page lands at y
                            ' 150.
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
                                cb.SetFontAndSize(times_bold, 6) 'fuente extranjera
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

                                ' Detail rows on the new page start again at the top of the detail
                                ' area.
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

                                ' The counter resets, so the new page takes up to 31 more rows.
                                contador_linea = 0

                            End If

                        Loop
                        ' Totals are drawn only once, after the loop, so they appear on the last
                        ' page alone.
                        rtabla10.Close()

                        '-------------- fin detalle---------------------------------

                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SUBTOTAL " & Val(E_iva_empresa) & "%", 400, 100, 0)
                        ' Right alignment at x 600 makes every amount end at the page's right
                        ' edge, whatever its length.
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
            cnn10.Close()

        Catch ex As Exception
            ' A PDF left half written by the error is removed, so that the next call writes it again.
            If System.IO.File.Exists(G_Directorio_pdfs & "\" & numerofac & ".pdf") Then System.IO.File.Delete(G_Directorio_pdfs & "\" & numerofac & ".pdf")
            ' CreateDirectory does nothing when the folder already exists, so it is safe to call
            ' before every write.
            My.Computer.FileSystem.CreateDirectory("C:\MMfirma-E\log\")
            ' This text becomes the first line of the log, naming which document type failed.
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
        ' Close runs in every case, including the exits after a hide.
        Close()

    End Sub

    ''' <summary>
    ''' Saves the Code128 barcode of numerofac, drawn as pdfndebito draws it, as a JPEG in the PDF folder
    ''' and returns its path.
    ''' </summary>
    Private Function imagen_codigo_barras(numerofac As String, tipo As String) As String
        ' Each document type gets its own image file, for example tipo "FA" gives foto_FA.jpg,
        ' kept apart from pdfndebito's foto_nd.jpg.
        Dim archivo As String = G_Directorio_pdfs & "\" & "foto_" & tipo & ".jpg"
        ' Deleting first means a failed draw cannot leave an older barcode in place. A locked file
        ' makes Delete throw, and generar_pdf logs it.
        If System.IO.File.Exists(archivo) Then System.IO.File.Delete(archivo)
        Dim rotation As Single = 0
        If MaskedTextBox1.Text.Trim <> "" Then rotation = Convert.ToSingle(MaskedTextBox1.Text)
        ' The subtype comes from ComboBox1 through Enum.Parse, with the same margin and tall
        ' height as pdfndebito's Code128 branch. Text that names no member throws.
        PictureBox1.Image = BarCode.Code128(numerofac, [Enum].Parse(GetType(Code128SubTypes), ComboBox1.Text), CheckBox1.Checked, rotation, True, True)
        ' The Using block closes the JPEG before escribir_pdf reads it back on each page.
        Using salida As New FileStream(archivo, FileMode.Create)
            PictureBox1.Image.Save(salida, Imaging.ImageFormat.Jpeg)
        End Using
        Return archivo
    End Function

    ''' <summary>
    ''' Writes G_Directorio_pdfs\numerofac.pdf on the page of pdfndebito: logo, barcode of the access
    ''' key, document and company blocks, datos (up to five lines, a left and a right text each), the
    ''' detail rows under columnas with a new page every 31 rows, notas (wrapped over the additional
    ''' information), adicional, and totales (label and amount) on the last page. Every page repeats
    ''' all but the totals. With tabla the detail rows go in a bordered table under a header row of
    ''' columnas, a new page when it does not fit. An existing PDF is never rewritten.
    ''' </summary>
    Private Sub escribir_pdf(numerofac As String, tipo As String, titulo As String, numeroautoriza As String, fechaautoriza As String,
                             datos As List(Of String()), columnas As String(), posiciones As Single(), filas As List(Of String()),
                             totales As List(Of String()), adicional As List(Of String), notas As List(Of String), Optional columna_reducida As Integer = -1,
                             Optional tabla As Boolean = False)
        Dim nombre_pdf As String = G_Directorio_pdfs & "\" & numerofac & ".pdf"
        If System.IO.File.Exists(nombre_pdf) Then Exit Sub
        ' The barcode is made before the PDF file is created, so an error in drawing it leaves no
        ' empty PDF behind.
        Dim barras As String = imagen_codigo_barras(numerofac, tipo)
        Using saveToStream As New FileStream(nombre_pdf, FileMode.Create, FileAccess.Write, FileShare.None)
            Using document As New Document(PageSize.LETTER)
                Using writer As PdfWriter = PdfWriter.GetInstance(document, saveToStream)
                    document.Open()
                    Dim cb As PdfContentByte = writer.DirectContent
                    ' One Helvetica base font serves every text size and the table cells.
                    Dim bf As BaseFont = iTextSharp.text.FontFactory.GetFont(FontFactory.HELVETICA, 12, iTextSharp.text.Font.NORMAL).BaseFont
                    ' pagina draws everything repeated per page and ends with an open text block.
                    ' Code that calls it must end that block with EndText before NewPage or before
                    ' drawing table borders.
                    Dim pagina As Action =
                        Sub()
                            If G_Logo_texto_ubicacion <> "" Then
                                Dim logo As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(G_Logo_texto_ubicacion)
                                logo.SetAbsolutePosition(20, 645)
                                document.Add(logo)
                            End If
                            ' The barcode JPEG is loaded again for every page from the file
                            ' written by imagen_codigo_barras.
                            Dim codigo As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(barras)
                            codigo.SetAbsolutePosition(270, 550)
                            document.Add(codigo)
                            ' Boxes are stroked before any text block because path drawing is not
                            ' allowed inside one. The layout matches pdfndebito's.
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
                            ' Notes go through ColumnText before BeginText because ColumnText
                            ' writes its own text blocks, and text blocks cannot nest.
                            If notas.Count > 0 Then
                                Dim bloque As New ColumnText(cb)
                                ' Each note starts a new line, and long notes also wrap at the box
                                ' width. The box runs from y 108 to 148 with 7-point leading, so
                                ' about five lines fit, and text that does not fit is not drawn.
                                bloque.SetSimpleColumn(New Phrase(String.Join(vbLf, notas), New iTextSharp.text.Font(bf, 6)), 15, 108, 395, 148, 7, Element.ALIGN_LEFT)
                                bloque.Go()
                            End If
                            cb.BeginText()
                            cb.SetFontAndSize(bf, 12)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "RUC: " & E_ruc_empresa, 270, 730, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, titulo, 270, 710, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "NUMERO DE AUTORIZACION", 270, 690, 0)
                            cb.SetFontAndSize(bf, 8)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, numeroautoriza, 270, 670, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "FECHA HORA AUTORIZACION " & fechaautoriza, 270, 650, 0)
                            ' Only the exact value "Pruebas" gives the test label; anything else
                            ' prints PRODUCCION.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, If(G_Ambiente = "Pruebas", "AMBIENTE: PRUEBAS", "AMBIENTE: PRODUCCION"), 270, 630, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "EMISION: NORMAL", 270, 610, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "CLAVE DE ACCESO", 270, 590, 0)
                            ' Company names longer than 45 characters are drawn at size 6, then
                            ' the size returns to 8 on the next line.
                            cb.SetFontAndSize(bf, If(Len(E_nombre_empresa) > 45, 6, 8))
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_nombre_empresa, 15, 620, 0)
                            cb.SetFontAndSize(bf, 8)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, E_ciudad_empresa, 15, 610, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Dirección Matriz:", 15, 600, 0)
                            ' The address is title-cased for drawing only, and E_direccion_empresa
                            ' itself is left unchanged.
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, CultureInfo.CurrentCulture.TextInfo.ToTitleCase(E_direccion_empresa.ToLower), 15, 590, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "TELEFONO: " & E_telefono_empresa, 15, 580, 0)
                            ' At most one of the four lines is drawn at y 571. Any other value
                            ' draws none, and a Nothing value throws on Trim.
                            Select Case G_Tipo_empresa.Trim
                                Case "ESPECIAL"
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen Especial " & G_numero_artesanal, 15, 571, 0)
                                Case "GENERAL"
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen General " & G_numero_artesanal, 15, 571, 0)
                                Case "RIMPE EMPRENDEDORES"
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Régimen RIMPE EMPRENDEDORES " & G_numero_artesanal, 15, 571, 0)
                                Case "RIMPE NEGOCIOS POPULARES"
                                    cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Contribuyente Negocio Popular - Régimen RIMPE " & G_numero_artesanal, 15, 571, 0)
                            End Select
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Obligado a llevar Contabilidad: " & G_Obligado_contabilidad, 15, 562, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, frm_facturacion_electronica.txt_texto_agente_retencion.Text, 15, 553, 0)
                            ' At most five datos lines are drawn, from y 532 down to 492, and
                            ' extra entries are ignored. Each entry needs two strings, a left one
                            ' at x 15 and a right one at x 330.
                            For i As Integer = 0 To Math.Min(datos.Count, 5) - 1
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, datos(i)(0), 15, 532 - i * 10, 0)
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, datos(i)(1), 330, 532 - i * 10, 0)
                            Next
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Si usted no recibe su documento electrónico en su email en 48 horas por favor visite " & IIf(G_Web_descarga.Trim = "", "http://www.sri.gob.ec", G_Web_descarga.Trim) & " para descargarlo...", 15, 483, 0)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "INFORMACION ADICIONAL  ", 25, 95, 0)
                            ' Up to six lines fit in the lower box, from y 85 down to 35. A
                            ' factura with a seller uses five of them, ending at y 45.
                            For i As Integer = 0 To Math.Min(adicional.Count, 6) - 1
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, adicional(i), 25, 85 - i * 10, 0)
                            Next
                            cb.SetFontAndSize(bf, 6)
                            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "Documento Generado en Sistemas INFACO de www.proveedor.example", 5, 5, 0)
                            cb.SetFontAndSize(bf, 8)
                            ' Exit Sub inside this lambda returns from pagina only. In table mode
                            ' the column headings come from the table's header row, so they are
                            ' not drawn at y 460.
                            If tabla Then Exit Sub
                            For i As Integer = 0 To columnas.Length - 1
                                ' posiciones must hold an x value for every heading. A shorter
                                ' array throws here.
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, columnas(i), posiciones(i), 460, 0)
                            Next
                        End Sub
                    ' The first page is drawn now, and its text block stays open for the detail
                    ' and totals.
                    pagina()
                    If tabla Then
                        ' Each column runs from its position to the next one, the last to the right edge.
                        Dim detalle As New PdfPTable(columnas.Length) With {.HeaderRows = 1}
                        ' Column widths are the gaps between positions, starting at x 10 and
                        ' ending at 600. For the factura positions 15, 80, 120, 420, 490 and 550,
                        ' this gives 70, 40, 300, 70, 60 and 50, which total 590.
                        detalle.SetTotalWidth(Enumerable.Range(0, columnas.Length).Select(Function(i) If(i = columnas.Length - 1, 600, posiciones(i + 1)) - If(i = 0, 10, posiciones(i))).ToArray())
                        For Each columna As String In columnas
                            detalle.AddCell(New Phrase(columna, New iTextSharp.text.Font(bf, 8)))
                        Next
                        For Each fila As String() In filas
                            For i As Integer = 0 To fila.Length - 1
                                ' The cell at index columna_reducida uses size 6 and all others
                                ' size 8. The default of -1 matches no column.
                                detalle.AddCell(New Phrase(fila(i), New iTextSharp.text.Font(bf, If(i = columna_reducida, 6, 8))))
                            Next
                        Next
                        ' The rows go between the customer block (470) and the notes (150), the header row on every page.
                        Dim desde As Integer = 1
                        Do
                            ' alto starts with the header's height because the header is repeated
                            ' above each page's rows. The rows and header together must fit in 320
                            ' points, from y 470 down to 150.
                            Dim alto As Single = detalle.GetRowHeight(0)
                            Dim hasta As Integer = desde
                            ' The hasta = desde test always takes at least one row, even one
                            ' taller than the space, so the loop always advances. With a 12-point
                            ' header and 10-point rows, 30 rows fit per page, since 12 + 310
                            ' exceeds 320.
                            Do While hasta < detalle.Rows.Count AndAlso (hasta = desde OrElse alto + detalle.GetRowHeight(hasta) <= 320)
                                alto += detalle.GetRowHeight(hasta)
                                hasta += 1
                            Loop
                            ' Table borders are path drawing, so the text block opened by pagina
                            ' must end before any rows are written.
                            cb.EndText()
                            detalle.WriteSelectedRows(0, 1, 10, 470, cb)
                            ' The rows start just under the header. The end index is exclusive, so
                            ' rows desde to hasta - 1 are written.
                            detalle.WriteSelectedRows(desde, hasta, 10, 470 - detalle.GetRowHeight(0), cb)
                            desde = hasta
                            ' With no data rows, Rows.Count is 1, so only the header is written
                            ' and the loop ends on its first pass.
                            If desde >= detalle.Rows.Count Then Exit Do
                            ' pagina reopens a text block on the new page, and the next pass
                            ' closes it with EndText before writing rows.
                            document.NewPage()
                            pagina()
                        Loop
                        ' The table loop leaves no text block open, so one is started here for the
                        ' totals drawn below.
                        cb.BeginText()
                        cb.SetFontAndSize(bf, 8)
                    Else
                        ' Plain mode places each row 10 points below the previous one, from y 450
                        ' down to 150.
                        Dim linea As Single = 450
                        Dim contador_linea As Integer = 0
                        For Each fila As String() In filas
                            ' The check comes before a row is written, so each page holds 31 rows.
                            ' A document with exactly 31 rows needs no second page, and row 32
                            ' starts page 2.
                            If contador_linea > 30 Then
                                cb.EndText()
                                document.NewPage()
                                pagina()
                                linea = 450
                                contador_linea = 0
                            End If
                            For i As Integer = 0 To fila.Length - 1
                                ' Only the reduced column drops to size 6, and the size returns to
                                ' 8 after every cell.
                                If i = columna_reducida Then cb.SetFontAndSize(bf, 6)
                                ' Each row may be shorter than posiciones, but a longer one throws
                                ' on the missing position.
                                cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, fila(i), posiciones(i), linea, 0)
                                cb.SetFontAndSize(bf, 8)
                            Next
                            linea -= 10
                            contador_linea += 1
                        Next
                    End If
                    ' Totals are drawn once, on the last page, starting at y 100 and stepping down
                    ' 10. Six totals end at y 50. An empty list draws nothing.
                    For i As Integer = 0 To totales.Count - 1
                        cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, totales(i)(0), 400, 100 - i * 10, 0)
                        cb.ShowTextAligned(PdfContentByte.ALIGN_RIGHT, totales(i)(1), 600, 100 - i * 10, 0)
                    Next
                    ' This ends the text block left open by pagina or started after the table.
                    cb.EndText()
                    ' Close writes the end of the PDF while the writer and stream are still open.
                    ' The Using blocks then dispose them.
                    document.Close()
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>Opens the header row of a document; without it no PDF is written.</summary>
    Private Function abrir_cabecera(sql As String, conexion As Connection, numero As String) As Recordset
        Dim rs As Recordset = AbreRecordsetPorRefegreso(sql, conexion, numero)
        ' The message names the document number and the query, and it ends up in the log written
        ' by generar_pdf.
        If rs.EOF Then Throw New Exception("No se encontro el documento " & numero & " con: " & sql)
        Return rs
    End Function

    ''' <summary>The text of a database value: "" for NULL, dates as dd/MM/yyyy.</summary>
    Private Shared Function texto(valor As Object) As String
        ' IsDBNull is checked first because NULL columns arrive as DBNull, and CStr would throw on
        ' it.
        If IsDBNull(valor) OrElse valor Is Nothing Then Return ""
        ' Dates print day and month with two digits each, then the four-digit year, for example
        ' day 5 of month 3 gives 05/03/ followed by the year.
        If TypeOf valor Is Date Then Return Format(valor, "dd/MM/yyyy")
        ' Trim removes leading and trailing spaces, so " 001 " prints as "001".
        Return Trim(CStr(valor))
    End Function

    ''' <summary>The e-mail without the hidden copies of G_emails_reenvio_invisibles.</summary>
    Private Shared Function correo_visible(valor As Object) As String
        ' Every occurrence is removed. For example, with the hidden value B, the stored value
        ' "A;B" prints as "A;".
        If G_emails_reenvio_invisibles <> "" Then Return texto(valor).Replace(G_emails_reenvio_invisibles, "")
        Return texto(valor)
    End Function

    Private Function abrir_conexion() As Connection
        Dim cn As New ADODB.Connection
        ' The cursor location must be set before Open for it to apply. The caller closes the
        ' connection.
        cn.CursorLocation = CursorLocationEnum.adUseClient
        cn.Open(Cadena_Conexion_SQL)
        Return cn
    End Function

    ''' <summary>Runs one PDF generator, logs its error, then hands over to the main window as pdfndebito does.</summary>
    Private Sub generar_pdf(generador As Action, codigo As String)
        Try
            ' Any exception from the generator, including abrir_cabecera's missing-row error,
            ' stops it here and is logged instead of reaching the caller.
            generador()
        Catch ex As Exception
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            ' The log is named like pdfndebito's, and codigo is its first line so the failing
            ' document type can be told apart.
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" + CStr(Now.Year) + "-" + CStr(Now.Month) + "-" + CStr(Now.Day) + "-" + Now.ToString("hh.mm.ss") + ".txt", codigo + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, True)
        End Try
        ' The hand-off runs after both success and a logged error. With a pending access key, the
        ' main window's timers take over and this form hides before closing.
        If global_parametro_clave_acceso_a_generar_pdf <> "" Then
            frm_facturacion_electronica.Timer_presenta_pdf.Enabled = True
            frm_facturacion_electronica.Timer_finaliza.Enabled = True
            Me.Hide()
        End If
        Close()
    End Sub

    Public Sub pdffactura(numerofac As String, factura As String, numeroautoriza As String, fechaautoriza As String, horaautoriza As String)
        generar_pdf(
            Sub()
                ' The connection stays open while both recordsets are read and is closed before
                ' the PDF is written.
                Dim cn As Connection = abrir_conexion()
                ' The client join is inner, so an invoice without a matching client returns no row
                ' and abrir_cabecera throws. The payment join is left, so a missing payment type
                ' prints only the code.
                Dim cab As Recordset = abrir_cabecera("select CAB.*,CLI.NOMBRE,cli.telefono,cli.direccion,cli.email,pag.descripcion as formapago from egresocab CAB inner join CLIENTES CLI on CLI.RUC=CAB.CLIENTE left join tipospagosSRI pag on pag.codigo=CAB.tipopagosri where CAB.refegreso=?", cn, factura)
                Dim datos As New List(Of String()) From {
                    New String() {"Razon Social: " & texto(cab.Fields("NOMBRE").Value), "RUC/CI:  " & texto(cab.Fields("CLIENTE").Value)},
                    New String() {"FECHA DE EMISION:  " & texto(cab.Fields("FECHA").Value), "GUIA DE REMISION: " & texto(cab.Fields("guiaremision").Value)}}
                ' Four lines always appear here; the seller line below makes five of the six that
                ' fit.
                Dim adicional As New List(Of String) From {
                    "Dirección: " & texto(cab.Fields("direccion").Value), "Telefono:   " & texto(cab.Fields("TELEFONO").Value),
                    "Email: " & correo_visible(cab.Fields("email").Value), "Forma de pago: " & texto(cab.Fields("tipopagosri").Value) & " " & texto(cab.Fields("formapago").Value)}
                ' buscar_vendedor returns an Object holding a String, converted implicitly here.
                ' An empty result means no seller line.
                Dim vendedor As String = buscar_vendedor(factura)
                If vendedor <> "" Then adicional.Add(vendedor)
                ' The invoice description goes at the end, a line per "+" part, 120 characters a line and two lines a part.
                Dim notas As New List(Of String)
                If G_imprimir_descripcion_pdf Then
                    ' Each "+" separates a part. Blank parts are skipped, and each part gets its
                    ' own note.
                    For Each parte As String In texto(cab.Fields("descripcion").Value).Split("+"c)
                        ' A part longer than 120 characters breaks onto a second line, and
                        ' anything past 240 is dropped. For example, a 300-character part prints
                        ' characters 1 to 120, then 121 to 240.
                        If parte.Trim <> "" Then notas.Add(Mid(parte.Trim, 1, 120) & If(Len(parte.Trim) > 120, vbLf & Mid(parte.Trim, 121, 120), ""))
                    Next
                End If
                If G_texto_debo_pagare.Trim <> "" Then notas.Add(G_texto_debo_pagare.Trim)
                ' Every "(Empresa)" in the configured text is replaced with the company name.
                If G_incluir_descargo_informe_crediticio Then notas.Add(G_texto_informe_crediticio.Replace("(Empresa)", E_nombre_empresa))
                ' Any tipo other than "porcentaje" reads the stored tip amount, and a failed
                ' lookup gives 0.
                Dim propina As Double = buscar_valores_propina("valor", factura)
                Dim iva As String = Val(E_iva_empresa) & "%"
                ' Six totals fill y 100 down to 50. VALOR TOTAL adds the two subtotals, the IVA
                ' and the tip, without the discount line. For example, 100 + 0 + 12 + 5 prints
                ' 117.00.
                Dim totales As New List(Of String()) From {
                    New String() {"SUBTOTAL " & iva, Format(cab.Fields("tsubtotalconiva").Value, "0.00")},
                    New String() {"SUBTOTAL 0%", Format(cab.Fields("tsubtotalsiniva").Value, "0.00")},
                    New String() {"DESCUENTO", Format(cab.Fields("descuento").Value, "0.00")},
                    New String() {"VALOR IVA " & iva, Format(cab.Fields("tvaloriva").Value, "0.00")},
                    New String() {"PROPINA", Format(propina, "0.00")},
                    New String() {"VALOR TOTAL", Format(cab.Fields("tsubtotalconiva").Value + cab.Fields("tsubtotalsiniva").Value + cab.Fields("tvaloriva").Value + propina, "0.00")}}
                ' The header is closed before the detail query, and all the values it supplied are
                ' already held as strings.
                cab.Close()
                ' campo_codigo_alterno names a column of productos printed as the code when it holds one.
                Dim alterno As String = ""
                ' The configured column name goes inside brackets with any "]" doubled, so "cod]x"
                ' becomes [cod]]x] and still names one column.
                If G_campo_codigo_alterno.Trim <> "" Then alterno = ", pro.[" & Replace(G_campo_codigo_alterno.Trim, "]", "]]") & "] as codigo_alterno"
                ' The product join is left and matches on both code and warehouse, so lines
                ' without a product row still print. Rows follow ordenitem.
                Dim det As Recordset = AbreRecordsetPorRefegreso("select det.*, pro.descripcion as descripcion_producto, pro.unidad" & alterno & " from egresodet det left join productos pro on pro.codigo=det.codigo and pro.cbodega=det.bodegas where det.refegreso=? order by det.ordenitem", cn, factura)
                ' Unit prices use at least two decimals. A setting of "4" gives "0.0000", while
                ' "1" or an empty setting gives "0.00".
                Dim decimales As String = "0." & New String("0"c, Math.Max(CInt(Val(G_numero_decimales_en_precio)), 2))
                Dim filas As New List(Of String())
                Do While det.EOF = False
                    Dim descripcion As String = texto(det.Fields("descripcionp").Value)
                    ' A blank line description falls back to the product's own description.
                    If descripcion = "" Then descripcion = texto(det.Fields("descripcion_producto").Value)
                    If G_incluir_unidades_en_descripcion = "SI" AndAlso texto(det.Fields("unidad").Value) <> "" Then descripcion = descripcion & " (" & texto(det.Fields("unidad").Value) & ")"
                    ' Truncation comes after the unit is appended, so a short limit can cut off
                    ' the unit.
                    If G_cortar_caracteres_descripcion_pdf > 0 Then descripcion = Mid(descripcion, 1, G_cortar_caracteres_descripcion_pdf)
                    Dim codigo As String = texto(det.Fields("codigo").Value)
                    ' The alternate code replaces the line code only when the column is configured
                    ' and this row has a value in it.
                    If alterno <> "" AndAlso texto(det.Fields("codigo_alterno").Value) <> "" Then codigo = texto(det.Fields("codigo_alterno").Value)
                    ' These three columns must be numeric. A NULL throws on the Double conversion,
                    ' and generar_pdf logs the error.
                    Dim cantidad As Double = det.Fields("cantidad").Value
                    Dim antes As Double = det.Fields("valorantesdesc").Value
                    Dim precio As Double = det.Fields("precio").Value
                    ' The price column shows the pre-discount unit price. DESC is cantidad times
                    ' the per-unit discount. For example, 2 units at 10.00 reduced to 9.00 print
                    ' 10.00, 2.00 and 18.00.
                    filas.Add({codigo, Format(cantidad, "0.00"), descripcion, Format(antes, decimales), Format(cantidad * (antes - precio), "0.00"), Format(cantidad * precio, "0.00")})
                    det.MoveNext()
                Loop
                det.Close()
                ' The connection closes before the PDF is written, so no database connection is
                ' held during drawing.
                cn.Close()
                ' The reduced column is index 2, DESCRIPCION, when that option is on. The table
                ' layout is used only when G_formato_factura is exactly "SRI_tablas".
                escribir_pdf(numerofac, "FA", "FACTURA N." & factura, numeroautoriza, fechaautoriza, datos,
                             New String() {"CODIGO", "CANT.", "DESCRIPCION", "P.UNITARIO", "DESC.", "P.TOTAL"}, {15, 80, 120, 420, 490, 550}, filas, totales, adicional, notas,
                             If(G_reducir_fuente_descripcion_pdf, 2, -1), G_formato_factura = "SRI_tablas")
            End Sub, "Genera PDF FA desde Facturacion-E.exe")
    End Sub

    Public Sub pdfncredito(numerofac As String, nota As String, numeroautoriza As String, fechaautoriza As String, horaautoriza As String)
        generar_pdf(
            Sub()
                Dim cn As Connection = abrir_conexion()
                ' The credit note's number is the bound refegreso key, and a missing client row
                ' makes abrir_cabecera throw.
                Dim cab As Recordset = abrir_cabecera("select CAB.*,CLI.NOMBRE,cli.telefono,cli.direccion,cli.email from notacreditocab CAB inner join CLIENTES CLI on CLI.RUC=CAB.CLIENTE where CAB.refegreso=?", cn, nota)
                ' Four datos lines are used. Empty right-hand strings leave that side blank.
                Dim datos As New List(Of String()) From {
                    New String() {"Razon Social: " & texto(cab.Fields("NOMBRE").Value), "RUC/CI:  " & texto(cab.Fields("CLIENTE").Value)},
                    New String() {"FECHA DE EMISION:  " & texto(cab.Fields("FECHA").Value), ""},
                    New String() {"COMPROBANTE QUE SE MODIFICA: FACTURA " & texto(cab.Fields("factura").Value), "FECHA EMISION (COMPROBANTE A MODIFICAR): " & texto(cab.Fields("fechafactura").Value)},
                    New String() {"RAZON DE MODIFICACION: " & texto(cab.Fields("motivo").Value), ""}}
                Dim adicional As New List(Of String) From {
                    "Dirección: " & texto(cab.Fields("direccion").Value), "Telefono:   " & texto(cab.Fields("TELEFONO").Value), "Email: " & correo_visible(cab.Fields("email").Value)}
                Dim iva As String = Val(E_iva_empresa) & "%"
                ' VALOR TOTAL is the sum of the three header totals, for example 50 + 10 + 6
                ' prints 66.00.
                Dim totales As New List(Of String()) From {
                    New String() {"SUBTOTAL " & iva, Format(cab.Fields("tsubtotalconiva").Value, "0.00")},
                    New String() {"SUBTOTAL 0%", Format(cab.Fields("tsubtotalsiniva").Value, "0.00")},
                    New String() {"VALOR IVA " & iva, Format(cab.Fields("tvaloriva").Value, "0.00")},
                    New String() {"VALOR TOTAL", Format(cab.Fields("tsubtotalconiva").Value + cab.Fields("tsubtotalsiniva").Value + cab.Fields("tvaloriva").Value, "0.00")}}
                cab.Close()
                Dim det As Recordset = AbreRecordsetPorRefegreso("select det.*, pro.descripcion as descripcion_producto from notacreditodet det left join productos pro on pro.codigo=det.codigo and pro.cbodega=det.bodegas where det.refegreso=? order by det.ordenitem", cn, nota)
                Dim filas As New List(Of String())
                Do While det.EOF = False
                    Dim descripcion As String = texto(det.Fields("descripcionp").Value)
                    If descripcion = "" Then descripcion = texto(det.Fields("descripcion_producto").Value)
                    ' The line total is computed as precio times cantidad rather than read from
                    ' the table.
                    filas.Add({texto(det.Fields("codigo").Value), Format(det.Fields("cantidad").Value, "0.00"), descripcion, Format(det.Fields("precio").Value, "0.00"), Format(det.Fields("precio").Value * det.Fields("cantidad").Value, "0.00")})
                    det.MoveNext()
                Loop
                det.Close()
                cn.Close()
                ' Credit notes pass an empty notes list, so no ColumnText block is drawn.
                escribir_pdf(numerofac, "NC", "NOTA DE CREDITO N." & nota, numeroautoriza, fechaautoriza, datos,
                             New String() {"CODIGO", "CANT.", "DESCRIPCION", "P.UNITARIO", "P.TOTAL"}, {15, 80, 150, 450, 550}, filas, totales, adicional, New List(Of String))
            End Sub, "Genera PDF NC desde Facturacion-E.exe")
    End Sub

    ''' <summary>
    ''' One generator for the three retentions; tabla tells them apart as the XML step does:
    ''' INGRESOCAB (purchase), LCOMPRACAB (purchase settlement), INGRESONVCAB (sales note received).
    ''' </summary>
    Public Sub pdfretencion(numerofac As String, retencion As String, numeroautoriza As String, fechaautoriza As String, horaautoriza As String, tabla As String)
        generar_pdf(
            Sub()
                Dim cn As Connection = abrir_conexion()
                ' A table name cannot be a bound parameter, so tabla is joined into the SQL text.
                ' Only numeroretencion is bound. The party is the supplier in PROVEEDORES.
                Dim cab As Recordset = abrir_cabecera("select CAB.*,PRO.NOMBRE,pro.telefono,pro.direccion,pro.email from " & tabla & " CAB inner join PROVEEDORES PRO on PRO.RUC=CAB.PROVEEDOR where CAB.numeroretencion=?", cn, retencion)
                ' The document type code selects the name printed in the first column of every
                ' row.
                Dim comprobante As String = nombre_comprobante(texto(cab.Fields("tipodocumento").Value))
                Dim documento As String = texto(cab.Fields("documento").Value)
                Dim fecha_documento As String = texto(cab.Fields("fechadocumento").Value)
                Dim datos As New List(Of String()) From {
                    New String() {"Razon Social: " & texto(cab.Fields("NOMBRE").Value), "RUC/CI:  " & texto(cab.Fields("PROVEEDOR").Value)},
                    New String() {"FECHA DE EMISION:  " & texto(cab.Fields("FECHA").Value), ""},
                    New String() {"COMPROBANTE: " & comprobante & " " & documento, "FECHA EMISION COMPROBANTE: " & fecha_documento}}
                Dim adicional As New List(Of String) From {
                    "Dirección: " & texto(cab.Fields("direccion").Value), "Telefono:   " & texto(cab.Fields("TELEFONO").Value), "Email: " & correo_visible(cab.Fields("email").Value)}
                ' The fiscal period is the month and year of the retention's own date, and it is
                ' repeated on every row.
                Dim ejercicio As String = Format(cab.Fields("FECHA").Value, "MM/yyyy")
                cab.Close()
                ' Detail rows come from retencionesdet by retention number alone, whichever header
                ' table was used.
                Dim det As Recordset = AbreRecordsetPorRefegreso("select * from retencionesdet where numeroretencion=?", cn, retencion)
                Dim filas As New List(Of String())
                Dim total As Double = 0
                Do While det.EOF = False
                    filas.Add({comprobante, documento, fecha_documento, ejercicio, Format(det.Fields("baseimponible").Value, "0.00"),
                               If(texto(det.Fields("codigo").Value) = "1", "RENTA ", "IVA ") & texto(det.Fields("codigoretencion").Value),
                               Format(det.Fields("porcentaje").Value, "0.00"), Format(det.Fields("valor").Value, "0.00")})
                    ' The total is summed from the rows. For example, rows of 1.00 and 12.00 give
                    ' TOTAL RETENIDO 13.00.
                    total += det.Fields("valor").Value
                    det.MoveNext()
                Loop
                det.Close()
                cn.Close()
                ' Only a single total line is drawn, at y 100.
                escribir_pdf(numerofac, "RE", "COMPROBANTE DE RETENCION N." & retencion, numeroautoriza, fechaautoriza, datos,
                             New String() {"COMPROBANTE", "NUMERO", "FECHA EMISION", "EJERCICIO", "BASE IMPONIBLE", "IMPUESTO", "% RET.", "VALOR"}, {15, 105, 190, 260, 310, 390, 480, 550},
                             filas, New List(Of String()) From {New String() {"TOTAL RETENIDO", Format(total, "0.00")}}, adicional, New List(Of String))
            End Sub, "Genera PDF RE desde Facturacion-E.exe")
    End Sub

    ''' <summary>The name of a supporting document by its SRI code: 01 invoice, 02 sales note, 03 purchase settlement.</summary>
    Private Shared Function nombre_comprobante(codigo As String) As String
        Select Case codigo
            ' "01", blank and any unknown code all fall to FACTURA.
            Case "02" : Return "NOTA DE VENTA"
            Case "03" : Return "LIQUIDACION DE COMPRA"
            Case Else : Return "FACTURA"
        End Select
    End Function

    Public Sub pdfguiaremision(numerofac As String, guia As String, numeroautoriza As String, fechaautoriza As String, horaautoriza As String)
        generar_pdf(
            Sub()
                Dim cn As Connection = abrir_conexion()
                ' The guide joins its invoice and that invoice's client, so a missing invoice or
                ' client returns no row and abrir_cabecera throws.
                Dim cab As Recordset = abrir_cabecera("select GUI.*,FAC.cliente,CLI.NOMBRE,cli.telefono,cli.direccion,cli.email from guiaderemision GUI inner join egresocab FAC on FAC.refegreso=GUI.factura inner join CLIENTES CLI on CLI.RUC=FAC.CLIENTE where GUI.numguia=?", cn, guia)
                ' Five datos lines use every row the page layout draws, from y 532 to 492.
                Dim datos As New List(Of String()) From {
                    New String() {"Transportista: " & texto(cab.Fields("razonsocialtransportista").Value), "RUC/CI:  " & texto(cab.Fields("ructransportista").Value)},
                    New String() {"Placa: " & texto(cab.Fields("placa").Value), "Punto de partida: " & texto(cab.Fields("dirpartida").Value)},
                    New String() {"Fecha inicio transporte: " & texto(cab.Fields("fechainicio").Value), "Fecha fin transporte: " & texto(cab.Fields("fechafin").Value)},
                    New String() {"Destinatario: " & texto(cab.Fields("NOMBRE").Value), "RUC/CI:  " & texto(cab.Fields("cliente").Value)},
                    New String() {"Destino: " & texto(cab.Fields("dirllegada").Value), "Motivo: " & texto(cab.Fields("motivo").Value) & "  Factura: " & texto(cab.Fields("factura").Value)}}
                Dim adicional As New List(Of String) From {
                    "Dirección: " & texto(cab.Fields("direccion").Value), "Telefono:   " & texto(cab.Fields("TELEFONO").Value), "Email: " & correo_visible(cab.Fields("email").Value)}
                ' The guide prints the goods of the invoice it references, so the detail query is
                ' keyed by that invoice number.
                Dim factura As String = texto(cab.Fields("factura").Value)
                cab.Close()
                Dim det As Recordset = AbreRecordsetPorRefegreso("select det.*, pro.descripcion as descripcion_producto from egresodet det left join productos pro on pro.codigo=det.codigo and pro.cbodega=det.bodegas where det.refegreso=? order by det.ordenitem", cn, factura)
                Dim filas As New List(Of String())
                Do While det.EOF = False
                    Dim descripcion As String = texto(det.Fields("descripcionp").Value)
                    If descripcion = "" Then descripcion = texto(det.Fields("descripcion_producto").Value)
                    ' Only code, quantity and description are shown. A guide has no prices.
                    filas.Add({texto(det.Fields("codigo").Value), Format(det.Fields("cantidad").Value, "0.00"), descripcion})
                    det.MoveNext()
                Loop
                det.Close()
                cn.Close()
                ' An empty totals list leaves the lower-right area blank.
                escribir_pdf(numerofac, "GR", "GUIA DE REMISION N." & guia, numeroautoriza, fechaautoriza, datos,
                             New String() {"CODIGO", "CANT.", "DESCRIPCION"}, {15, 80, 150}, filas, New List(Of String()), adicional, New List(Of String))
            End Sub, "Genera PDF GR desde Facturacion-E.exe")
    End Sub

    Public Sub pdflcompra(numerofac As String, liquidacion As String, numeroautoriza As String, fechaautoriza As String, horaautoriza As String)
        generar_pdf(
            Sub()
                Dim cn As Connection = abrir_conexion()
                ' Purchase settlements are keyed by documento rather than refegreso, though the
                ' parameter keeps that name.
                Dim cab As Recordset = abrir_cabecera("select CAB.*,PRO.NOMBRE,pro.telefono,pro.direccion,pro.email from lcompracab CAB inner join PROVEEDORES PRO on PRO.RUC=CAB.PROVEEDOR where CAB.documento=?", cn, liquidacion)
                Dim datos As New List(Of String()) From {
                    New String() {"Razon Social: " & texto(cab.Fields("NOMBRE").Value), "RUC/CI:  " & texto(cab.Fields("PROVEEDOR").Value)},
                    New String() {"FECHA DE EMISION:  " & texto(cab.Fields("FECHA").Value), ""}}
                Dim adicional As New List(Of String) From {
                    "Dirección: " & texto(cab.Fields("direccion").Value), "Telefono:   " & texto(cab.Fields("TELEFONO").Value), "Email: " & correo_visible(cab.Fields("email").Value)}
                cab.Close()
                Dim det As Recordset = AbreRecordsetPorRefegreso("select * from lcompradet where documento=? order by ordenitem", cn, liquidacion)
                Dim filas As New List(Of String())
                ' Both sums start at 0 and are built from the detail rows instead of stored header
                ' totals.
                Dim con_iva, sin_iva As Double
                Do While det.EOF = False
                    Dim subtotal As Double = det.Fields("precio").Value * det.Fields("cantidad").Value
                    ' Only "S" counts as taxed. Any other value, including blank or NULL, goes to
                    ' the untaxed subtotal.
                    If texto(det.Fields("conosiniva").Value) = "S" Then con_iva += subtotal Else sin_iva += subtotal
                    ' The description comes only from descripcionp, with no product fallback.
                    filas.Add({texto(det.Fields("codigo").Value), Format(det.Fields("cantidad").Value, "0.00"), texto(det.Fields("descripcionp").Value), Format(det.Fields("precio").Value, "0.00"), Format(subtotal, "0.00")})
                    det.MoveNext()
                Loop
                det.Close()
                cn.Close()
                Dim iva As String = Val(E_iva_empresa) & "%"
                ' IVA is rounded to cents with .NET's default midpoint rounding to the even digit.
                ' For example, 100.00 taxed at rate "12" gives 12.00 and a total of 112.00 plus
                ' the untaxed subtotal.
                Dim valor_iva As Double = Math.Round(con_iva * Val(E_iva_empresa) / 100, 2)
                escribir_pdf(numerofac, "LC", "LIQUIDACION DE COMPRA N." & liquidacion, numeroautoriza, fechaautoriza, datos,
                             New String() {"CODIGO", "CANT.", "DESCRIPCION", "P.UNITARIO", "P.TOTAL"}, {15, 80, 150, 450, 550}, filas,
                             New List(Of String()) From {New String() {"SUBTOTAL " & iva, Format(con_iva, "0.00")}, New String() {"SUBTOTAL 0%", Format(sin_iva, "0.00")}, New String() {"VALOR IVA " & iva, Format(valor_iva, "0.00")}, New String() {"VALOR TOTAL", Format(con_iva + sin_iva + valor_iva, "0.00")}},
                             adicional, New List(Of String))
            End Sub, "Genera PDF LC desde Facturacion-E.exe")
    End Sub

End Class
