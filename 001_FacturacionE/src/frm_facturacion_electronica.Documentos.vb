Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the contact address for one document. The document type picks which header table
    ''' and which party table (clients or suppliers) are joined. The type is trimmed and upper-cased
    ''' before comparing, so "factura" and " Factura " both match. The types are distinct, so at
    ''' most one query runs. btn_reenviar_email_cliente passes row cells 3 and 2 here and treats any
    ''' result of four characters or fewer as no address.
    ''' </summary>
    Public Function buscar_email_cliente(Numero_documento As String, tipo_de_documento As String) As String
        Dim cnxn As New ADODB.Connection

        ' The cursor location is set before Open, so recordsets opened through this connection use
        ' a client-side cursor.
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)

        Dim rs As New ADODB.Recordset
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cnxn
        ' Each query text has exactly one "?", so this single parameter serves whichever document
        ' type matches. A Nothing number is sent as an empty string.
        comando.Parameters.Append(comando.CreateParameter("numero_documento", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, If(Numero_documento, String.Empty)))

        ' Invoices and credit notes both join their header to clientes through cliente=ruc and
        ' match the number on refegreso. The retention types instead join proveedores and match
        ' NUMERORETENCION.
        If UCase(Trim(tipo_de_documento)) = "FACTURA" Then comando.CommandText = "select cli.email from egresocab cab, clientes cli where cab.cliente=cli.ruc and cab.refegreso=?" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "NC" Then comando.CommandText = "select cli.email from notacreditocab cab, clientes cli where cab.cliente=cli.ruc and cab.refegreso=?" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "RETENCION" Then comando.CommandText = "select prov.email from ingresocab cab,proveedores prov where cab.proveedor=prov.ruc and cab.NUMERORETENCION=? ORDER BY cab.FECHA DESC" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "RETENCION-LC" Then comando.CommandText = "select prov.email from lcompracab cab,proveedores prov where cab.proveedor=prov.ruc and cab.NUMERORETENCION=? ORDER BY cab.FECHA DESC" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "RETENCION-NV" Then comando.CommandText = "select prov.email from INGRESONVCAB cab,proveedores prov where cab.proveedor=prov.ruc and cab.NUMERORETENCION=? ORDER BY cab.FECHA DESC" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        ' A dispatch guide is joined to the invoice it carries (factura=refegreso), and the
        ' address comes from that invoice's client.
        If UCase(Trim(tipo_de_documento)) = "GUIA" Then comando.CommandText = "select cli.email from guiaderemision cab, clientes cli,egresocab fac where fac.cliente=cli.ruc and cab.factura=fac.refegreso and cab.numguia=?" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        ' Only the first row is read. For the retention queries, ORDER BY FECHA DESC makes that
        ' the newest matching document. A null e-mail returns "." and skips the format check, but
        ' both objects are still closed at salir. A type not listed above opens no query, and a
        ' number with no row finds none; both return "." as well.
        If rs.State = ADODB.ObjectStateEnum.adStateClosed Then buscar_email_cliente = "." : cnxn.Close() : Exit Function
        ' EOF is tested before any field is read, since ADO raises an error when a field is read
        ' with no current row.
        If rs.EOF Then buscar_email_cliente = "." : GoTo salir
        If IsDBNull(rs.Fields("email").Value) = True Then buscar_email_cliente = "." : GoTo salir
        ' Any value that fails the format check is also returned as ".", so callers get "." for
        ' both a missing and an unusable address.
        If comprueba_formato_email(rs.Fields("email").Value) = True Then buscar_email_cliente = rs.Fields("email").Value Else buscar_email_cliente = "."

' Shared exit for every path where the query opened. The no-query path closes the connection
' itself and never reaches this label.
salir:
        rs.Close()
        cnxn.Close()

    End Function

    ''' <summary>
    ''' Checks run in order: empty gives False, a semicolon anywhere gives True, and only then is
    ''' the pattern tried. The pattern wants word characters or hyphens before the "@", optionally
    ''' in dot-separated pieces, and at least two dot-separated labels after it, the last one
    ''' without hyphens. So a domain with no dot fails, and a "+" inside the local part fails
    ''' because \w does not cover it.
    ''' </summary>
    Public Function comprueba_formato_email(email As String) As Boolean
        ' In VB, Nothing compares equal to String.Empty, so a Nothing address also returns False
        ' here.
        If email = String.Empty Then Return False
        ' InStr is 1-based and gives 0 when ";" is absent, so any non-zero position counts as a
        ' hit.
        Dim Posicion_punto_y_coma As Integer = InStr(1, email, ";")

        ' A semicolon means a list of addresses, which is accepted as a whole without checking
        ' each entry.
        If Posicion_punto_y_coma <> 0 Then Return True

        ' Only this branch trims, so outer spaces do not affect the match. The value
        ' buscar_email_cliente returns is still the database value as stored.
        Return Regex.IsMatch(email.Trim(), "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")

    End Function

    ''' <summary>
    ''' Sets one column of the Documentos_Electronicos row whose clave_acceso equals clave. A key
    ''' that matches no row simply updates nothing, since the affected count is not checked.
    ''' </summary>
    Public Sub cambiar_estado_registro(campo As String, valor As String, clave As String)
        Dim consulta As String
        Dim cnxn As New ADODB.Connection

        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)

        ' A column name cannot be passed as a parameter, so it is bracketed with any "]" doubled.
        ' Only the value and key go in as parameters.
        consulta = "update Documentos_Electronicos set [" + Replace(campo, "]", "]]") + "]=? where clave_acceso=?"
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cnxn
        comando.CommandText = consulta
        ' Nothing values are sent as empty strings rather than NULL.
        comando.Parameters.Append(comando.CreateParameter("valor", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, If(valor, String.Empty)))
        ' Parameters bind by position: the value comes first because its "?" is in the SET, and
        ' the key comes second for the WHERE.
        comando.Parameters.Append(comando.CreateParameter("clave", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, If(clave, String.Empty)))
        comando.Execute()

        cnxn.Close()

    End Sub

    Private Sub btn_listado_empresas_Click(sender As Object, e As EventArgs) Handles btn_listado_empresas.Click
        ' Opening the company list stops the periodic review and clears the selected company
        ' label.
        Timer_revisar.Enabled = False
        lbl_empresa_seleccionada.Text = "s/d"
        ' Hiding tabc_principal and showing Tab_listado_empresas swaps the whole work area back to
        ' the company list.
        tabc_principal.Visible = False : Tab_listado_empresas.Visible = True
    End Sub

    Private Sub btn_presentar_actualizar_listado_Click(sender As Object, e As EventArgs) Handles btn_presentar_actualizar_listado.Click
        presentar_listado_documentos()
    End Sub

    Private Sub btn_pruebas_Click(sender As Object, e As EventArgs) Handles btn_pruebas.Click
        ' 20000 ms gives the 20 seconds named on the button. It is set before either branch.
        Timer_revisar.Interval = 20000

        ' The button caption is the on/off state, so this literal must match the captions set
        ' below exactly.
        If btn_pruebas.Text = "Iniciar Timer para pruebas 20 seg." Then
            btn_pruebas.Text = "Parar Timer para pruebas 20 seg."
            Timer_revisar.Enabled = True
            ' Timer_conteo ticks every 1000 ms per the designer, and it runs only while the test
            ' timer does.
            Timer_conteo.Enabled = True
        Else
            btn_pruebas.Text = "Iniciar Timer para pruebas 20 seg."
            ' Timer_revisar keeps the 20000 ms interval after stopping; the designer's 30000 ms is
            ' not restored here.
            Timer_revisar.Enabled = False
            Timer_conteo.Enabled = False
            ' The count label is reset only on stop, so a restart begins from 0.
            lbl_conteo.Text = "0"

        End If

    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' Shows the PDF of the selected row. It first turns off the per-review refresh, then requires
    ''' a list with rows and an existing viewer exe. It then either opens the PDF found under
    ''' G_Directorio_pdfs or offers to have the external program generate it.
    ''' </summary>
    Private Sub btn_visualizar_pdf_Click(sender As Object, e As EventArgs) Handles btn_visualizar_pdf.Click
        Dim Respuesta As MsgBoxResult
        ' The option is cleared and the user is told. It is not turned back on here.
        If chk_actualizar_cada_revision.Checked = True Then
            chk_actualizar_cada_revision.Checked = False
            MsgBox("Para esta procedimiento se desactivo temporalmente la opcion <Actualizar listado cada revisión> para volver a activar la revision cada xx segundos click en el ckeck correspondiente...", vbInformation)
        End If

        ' This check comes before CurrentRow is read, so an empty list never reaches the cell
        ' lookups.
        If Dgv_listado_documentos.Rows.Count = 0 Then Exit Sub

        ' A missing viewer stops the handler here, before the PDF path is checked.
        If Not File.Exists(G_Acrobat_reader_ubicacion) Then
            MsgBox("La ubicacion del visor PDF esta mal configurada por favor configure correctamente la ubicacion del Lector PDF instalado en esta pc...", vbCritical, "Error...")
        Else
            ' The PDF file name is the trimmed value of column 4 of the current row.
            If File.Exists(G_Directorio_pdfs + "\" + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + ".pdf") Then
                If File.Exists(G_Acrobat_reader_ubicacion) Then
                    ' With UseShellExecute False the viewer exe starts directly, with the path
                    ' prepared by argumento_linea_comando as its argument, in a maximized window.
                    Process.Start(New ProcessStartInfo(G_Acrobat_reader_ubicacion, argumento_linea_comando(G_Directorio_pdfs + "\" + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + ".pdf")) With {.UseShellExecute = False, .WindowStyle = ProcessWindowStyle.Maximized})
                Else
                    ' This branch hands the PDF to the shell, so the default program for .pdf
                    ' opens it. Dispose frees only the Process object, not the program it started.
                    Dim Proceso As New Process()
                    Proceso.StartInfo.FileName = G_Directorio_pdfs + "\" + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + ".pdf"
                    Proceso.StartInfo.UseShellExecute = True
                    Proceso.StartInfo.RedirectStandardOutput = False
                    Proceso.Start()
                    Proceso.Dispose()
                End If
            Else
                ' Only Yes launches generation; No leaves everything unchanged.
                Respuesta = MsgBox("No se encuentra archivo, ¿desea generarlo?...", vbYesNo)
                If Respuesta = MsgBoxResult.Yes Then
                    ' Spaces in the company name become underscores so it stays a single
                    ' command-line argument. The arguments go in this order: PDF, column 4, column
                    ' 2, column 3, company.
                    Shell("C:\ZalvoTix-E\FE\Facturacion-E.exe PDF " + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + " " + Trim(Dgv_listado_documentos.CurrentRow.Cells(2).Value) + " " + Trim(Dgv_listado_documentos.CurrentRow.Cells(3).Value) + " " + Trim(lbl_empresa_seleccionada.Text.Replace(" ", "_")), AppWinStyle.MinimizedFocus)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The selected row of the document list; with an empty list it says so and gives Nothing.
    ''' </summary>
    Private Function fila_seleccionada() As DataGridViewRow
        ' CurrentRow can be Nothing even when rows exist, so both conditions are checked before
        ' any handler reads cells.
        If Dgv_listado_documentos.Rows.Count = 0 OrElse Dgv_listado_documentos.CurrentRow Is Nothing Then
            MsgBox("No hay documentos en el listado, presione Presentar y seleccione un documento...", vbInformation)
            Return Nothing
        End If
        Return Dgv_listado_documentos.CurrentRow
    End Function

    ''' <summary>Lists from 00:00:00 of dias days ago to today at 23:59:59.</summary>
    Private Sub presentar_ultimos_dias(dias As Integer)
        ' The end is today's date at 23:59:59, so the whole current day falls inside the range.
        dthasta.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 23, 59, 59)
        ' Date.Today is midnight, so the start is dias days back at 00:00:00. With dias 7 on the
        ' 15th, the range runs from the 8th 00:00:00 to the 15th 23:59:59, eight calendar days;
        ' with 0, only today is listed.
        dtdesde.Value = Date.Today.AddDays(-dias)
        presentar_listado_documentos()
    End Sub

    Private Sub btn_hoy_Click(sender As Object, e As EventArgs) Handles btn_hoy.Click
        presentar_ultimos_dias(0)
    End Sub

    Private Sub btn_semana_Click(sender As Object, e As EventArgs) Handles btn_semana.Click
        presentar_ultimos_dias(7)
    End Sub

    Private Sub btn_3_meses_Click(sender As Object, e As EventArgs) Handles btn_3_meses.Click
        ' 90 days back stands in for three months; calendar months are not counted.
        presentar_ultimos_dias(90)
    End Sub

    ''' <summary>Starts Facturacion-E.exe in a mode (PDF, TCK, TKL) for the selected row, as btn_visualizar_pdf_Click does.</summary>
    Private Sub lanzar_modo_documento(modo As String)
        ' Uses the same argument order as the PDF generation in btn_visualizar_pdf_Click: mode,
        ' cell 4, cell 2, cell 3, then the company with spaces as underscores. Only the mode word
        ' differs.
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' Shell starts the program and returns at once. Nothing here waits for it or reloads the
        ' list afterwards.
        Shell("C:\ZalvoTix-E\FE\Facturacion-E.exe " & modo & " " + Trim(fila.Cells(4).Value) + " " + Trim(fila.Cells(2).Value) + " " + Trim(fila.Cells(3).Value) + " " + Trim(lbl_empresa_seleccionada.Text.Replace(" ", "_")), AppWinStyle.MinimizedFocus)
    End Sub

    Private Sub btn_generar_pdf_Click(sender As Object, e As EventArgs) Handles btn_generar_pdf.Click
        lanzar_modo_documento("PDF")
    End Sub

    Private Sub btn_imprimir_ticket_Click(sender As Object, e As EventArgs) Handles btn_imprimir_ticket.Click
        lanzar_modo_documento("TCK")
    End Sub

    Private Sub btn_imprimir_listado_Click(sender As Object, e As EventArgs) Handles btn_imprimir_listado.Click
        lanzar_modo_documento("TKL")
    End Sub

    ''' <summary>Runs sql on the company's database, the values going to its "?" in order.</summary>
    Private Sub ejecutar_con_parametros(sql As String, ParamArray valores() As String)
        ' Each call opens its own connection, runs one statement and closes it after Execute.
        Dim cnxn As New ADODB.Connection
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cnxn
        comando.CommandText = sql
        ' All parameters share the name "valor" and are 8000-wide varchar, and binding is
        ' positional. The count and order of valores must therefore match the "?" marks in sql.
        ' Unlike cambiar_estado_registro, a Nothing value is passed as it is.
        For Each valor As String In valores
            comando.Parameters.Append(comando.CreateParameter("valor", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, valor))
        Next
        comando.Execute()
        cnxn.Close()
    End Sub

    ''' <summary>
    ''' Clears every step of one access key's row, as reiniciar_documentos_electronicos does; cambios
    ''' sets more columns first, with valores for their "?".
    ''' </summary>
    Private Sub reiniciar_documento(clave As String, Optional cambios As String = "", Optional valores As String() = Nothing)
        ' With cambios empty, the SET lists the eight step columns plus Ultima_accion='', and
        ' clave is the only parameter. With cambios "Clave_acceso=?,Ultima_accion=?," the text
        ' sits in front of pdf_generado, so it must end with a comma. Its values come first and
        ' clave is appended last, matching the WHERE "?".
        ejecutar_con_parametros("update documentos_electronicos Set " & cambios & "pdf_generado='NO',xml_generado='NO',xml_firmado='NO',xml_autorizado='NO',Documentos_enviados_email='NO', Documentos_subidos_ftp='NO',Respuesta_SRI='',Fecha_autorizacion=''" & If(cambios = "", ",Ultima_accion=''", "") & " where clave_acceso=?",
                                If(valores, New String() {}).Concat({clave}).ToArray())
    End Sub

    Private Sub btn_reenviar_Click(sender As Object, e As EventArgs) Handles btn_reenviar.Click
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' The key is trimmed from cell 4. Every step goes back to 'NO', and the list is reloaded
        ' so the row shows its reset state.
        reiniciar_documento(Trim(fila.Cells(4).Value))
        presentar_listado_documentos()
    End Sub

    ''' <summary>Sends the selected, signed row to the SRI as step 4 (E) or step 5 (A) does.</summary>
    Private Sub enviar_manualmente_sri(paso As String)
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' Cell 7 must read "SI" after trimming; any other value, empty included, blocks the send.
        If Trim(fila.Cells(7).Value) <> "SI" Then
            MsgBox("El documento aun no esta firmado, no se puede enviar al SRI...", vbInformation)
            Exit Sub
        End If
        ' The third Shell argument False means no wait. The arguments are cell 0, cell 4, the
        ' connection string, G_Directorio_firmadas and the step letter, space-separated in that
        ' order.
        Call Shell("C:\ZalvoTix-E\envia_comprobante_manualmente.exe " & Trim(fila.Cells(0).Value) & " " & Trim(fila.Cells(4).Value) & " " & Cadena_Conexion_SQL & " " & G_Directorio_firmadas & " " & paso, AppWinStyle.NormalFocus, False)
    End Sub

    Private Sub btn_enviar_documento__sri_Click(sender As Object, e As EventArgs) Handles btn_enviar_documento__sri.Click
        enviar_manualmente_sri("E")
    End Sub

    Private Sub btn_autorizar_documento_Click(sender As Object, e As EventArgs) Handles btn_autorizar_documento.Click
        enviar_manualmente_sri("A")
    End Sub

    Private Sub btn_reenviar_email_cliente_Click(sender As Object, e As EventArgs) Handles btn_reenviar_email_cliente.Click
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' The launch of step 7 of the review, one email_ftp.exe per address of a ";" list.
        Dim email_cliente As String = Trim(buscar_email_cliente(Trim(fila.Cells(3).Value), Trim(fila.Cells(2).Value)))
        ' The "." that buscar_email_cliente returns has length 1, so this also catches a missing
        ' or rejected address; only values longer than four characters go on.
        If Len(email_cliente) <= 4 Then
            MsgBox("El cliente no tiene un email valido...", vbInformation)
            Exit Sub
        End If
        ' A blank password becomes "." so the last argument is never empty; with single-space
        ' separation, an empty argument would vanish and leave the program one short. The global
        ' itself keeps the "." for later calls.
        If Trim(G_Clave_odbc) = "" Then G_Clave_odbc = "."
        ' Split keeps empty pieces, so "a;b;" gives three entries, and each entry is trimmed and
        ' launched on its own.
        For Each destino As String In Split(email_cliente, ";")
            ' The company ODBC name and txt_directorio are joined with no space, forming a single
            ' argument.
            Call Shell("C:\ZalvoTix-E\email_ftp.exe " & G_Email_empresa.Trim & " " & argumento_linea_comando(destino.Trim) & " " & G_Puerto_email & " " & G_Host_email & " " & G_Clave_email & " " & G_Directorio_pdfs & " " & G_Directorio_autorizadas & " " & Trim(fila.Cells(4).Value) & " " & E_nombre_comercial.Replace(" ", "_") & " " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text & " " & G_Clave_odbc, AppWinStyle.NormalFocus, False)
        Next
    End Sub

    Private Sub btn_subir_web_Click(sender As Object, e As EventArgs) Handles btn_subir_web.Click
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' The launch of step 8 of the review: method A or else B.
        If Trim(G_Clave_odbc) = "" Then G_Clave_odbc = "."
        ' G_Metodo_FTP "A" selects method A; any other value, blank included, sends B.
        Call Shell("C:\ZalvoTix-E\email_ftp.exe " & G_Ftp_dominio.Trim & " " & G_Usuario_ftp_dominio.Trim & " " & G_Clave_ftp_dominio.Trim & " " & G_Directorio_pdfs.Trim & " " & G_Directorio_autorizadas.Trim & " " & Trim(fila.Cells(4).Value) & If(G_Metodo_FTP.Trim = "A", " A ", " B ") & cmb_nombre_odbc_empresa.Text & txt_directorio.Text.Trim & " " & G_Clave_odbc.Trim, AppWinStyle.NormalFocus, False)
    End Sub

    Private Sub btn_eliminar_Click(sender As Object, e As EventArgs) Handles btn_eliminar.Click
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' Any answer other than Yes cancels the delete.
        If MsgBox("¿Esta seguro de eliminar el documento " & Trim(fila.Cells(2).Value) & " " & Trim(fila.Cells(3).Value) & " del listado de documentos electrónicos?", vbYesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Deletes by the trimmed key from cell 4, so every row with that key is removed.
        ejecutar_con_parametros("delete from documentos_electronicos where clave_acceso=?", Trim(fila.Cells(4).Value))
        presentar_listado_documentos()
    End Sub

    ''' <summary>
    ''' Rewrites the access key of the selected row: cambio turns its first 48 digits into the new
    ''' ones (date 1-8, type 9-10, RUC 11-23, ambiente 24, establishment and point 25-30, sequence
    ''' 31-39, numeric code 40-47, emission type 48), the check digit is worked out again, and the row
    ''' starts its steps over with accion as Ultima_accion.
    ''' </summary>
    Private Sub modificar_clave_acceso(cambio As Func(Of String, String), accion As String, Optional ambiente As String = "")
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        Dim clave As String = Trim(fila.Cells(4).Value)
        ' Mid takes the first 48 characters; a shorter key gives a shorter base, which cambio
        ' still receives.
        Dim base As String = cambio(Mid(clave, 1, 48))
        ' An empty base is the cancel signal, as returned by btn_punto_emision_Click on bad input,
        ' and nothing is written then.
        If base = "" Then Exit Sub
        ' Example: a 49-digit key gives a 48-digit base, cambio rewrites some positions, and
        ' digito_verificador adds one character back, for 49.
        Dim nueva As String = base & digito_verificador(base)
        ' Only the production conversion passes ambiente, so the Ambiente column changes only
        ' there; the other edits keep it.
        If ambiente = "" Then
            ' clave here is the old key. reiniciar_documento places it last, so the WHERE finds
            ' the row while Clave_acceso is set to nueva.
            reiniciar_documento(clave, "Clave_acceso=?,Ultima_accion=?,", {nueva, accion})
        Else
            reiniciar_documento(clave, "Clave_acceso=?,Ultima_accion=?,Ambiente=?,", {nueva, accion, ambiente})
        End If
        presentar_listado_documentos()
    End Sub

    Private Sub btn_pruebas_produccion_Click(sender As Object, e As EventArgs) Handles btn_pruebas_produccion.Click
        ' Characters 1-23 and 25 onward are kept, so only position 24 becomes "2", the number the
        ' configuration shows beside production.
        modificar_clave_acceso(Function(base) Mid(base, 1, 23) & "2" & Mid(base, 25), "Clave de acceso convertida a produccion", "Produccion")
    End Sub

    Private Sub btn_generar_aleatorios_Click(sender As Object, e As EventArgs) Handles btn_generar_aleatorios.Click
        ' A new Random is created on each click.
        Dim generador As New Random
        ' Next(0, 100000000) gives 0 to 99999999, and "00000000" pads it to eight digits, so 42
        ' becomes "00000042". It fills positions 40-47, while Mid(base, 48) keeps the emission
        ' type.
        modificar_clave_acceso(Function(base) Mid(base, 1, 39) & generador.Next(0, 100000000).ToString("00000000") & Mid(base, 48), "Codigo numerico aleatorio nuevo en la clave de acceso")
    End Sub

    Private Sub btn_ruc_Click(sender As Object, e As EventArgs) Handles btn_ruc.Click
        ' Positions 11-23 are replaced by E_ruc_empresa, which must be 13 characters for positions
        ' 24-48 to stay where the key format puts them.
        modificar_clave_acceso(Function(base) Mid(base, 1, 10) & E_ruc_empresa & Mid(base, 24), "RUC de la empresa en la clave de acceso")
    End Sub

    Private Sub btn_punto_emision_Click(sender As Object, e As EventArgs) Handles btn_punto_emision.Click
        ' The lambda itself asks the user for the new values, so Cancel or bad input returns "",
        ' and modificar_clave_acceso stops without writing.
        modificar_clave_acceso(Function(base)
                                   ' Both prompts are prefilled with the current values from
                                   ' positions 25-27 and 28-30.
                                   Dim establecimiento As String = Trim(InputBox("Numero de establecimiento (3 digitos):", "Punto de emision...", Mid(base, 25, 3)))
                                   Dim punto As String = Trim(InputBox("Numero de punto de emision (3 digitos):", "Punto de emision...", Mid(base, 28, 3)))
                                   ' Val gives 0 for empty, "000" or non-numeric text, so those
                                   ' are rejected, as is any entry longer than three characters.
                                   ' Or evaluates every test.
                                   If Val(establecimiento) = 0 Or Val(punto) = 0 Or Len(establecimiento) > 3 Or Len(punto) > 3 Then Return ""
                                   ' Each part goes through EncerarPuntoemision with width 3 and
                                   ' then replaces positions 25-30; the rest of the base is kept.
                                   Return Mid(base, 1, 24) & EncerarPuntoemision(establecimiento, 3) & EncerarPuntoemision(punto, 3) & Mid(base, 31)
                               End Function, "Establecimiento y punto de emision nuevos en la clave de acceso")
    End Sub

    Private Sub lbl_ver_envisor_Click(sender As Object, e As EventArgs) Handles lbl_ver_envisor.Click
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' The signed XML is looked for under G_Directorio_firmadas by the trimmed key plus ".xml".
        Dim archivo As String = G_Directorio_firmadas & "\" & Trim(fila.Cells(4).Value) & ".xml"
        If Not File.Exists(archivo) Then
            MsgBox("No se encuentra el XML firmado " & archivo, vbInformation)
            Exit Sub
        End If
        ' Each click creates a new viewer form, shown non-modally, with the whole file loaded as
        ' text.
        Dim visor As New FrmVerXml
        visor.lbl_nombre_archivo.Text = archivo
        visor.txt_xml.Text = File.ReadAllText(archivo)
        visor.Show()
    End Sub

    Private Sub btn_exportar_xls_Click(sender As Object, e As EventArgs) Handles btn_exportar_xls.Click
        If dlg_carpeta.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The name is built from the current time as yyyyMMdd-HHmmss, so exports made in different
        ' seconds do not overwrite each other.
        Dim archivo As String = dlg_carpeta.SelectedPath & "\listado-" & Format(Now, "yyyyMMdd-HHmmss") & ".xls"
        ' The first line holds the column Names, not their header texts, joined by tabs. The file
        ' is tab-separated text despite the .xls extension.
        Dim lineas As New List(Of String) From {String.Join(vbTab, Dgv_listado_documentos.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name))}
        For Each fila As DataGridViewRow In Dgv_listado_documentos.Rows
            ' Convert.ToString turns Nothing and DBNull into "", so empty cells keep their column
            ' position.
            lineas.Add(String.Join(vbTab, fila.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
        Next
        File.WriteAllLines(archivo, lineas)
        MsgBox("Listado exportado a " & archivo, vbInformation)
    End Sub

    Private Sub btn_buscar_ci_Click(sender As Object, e As EventArgs) Handles btn_buscar_ci.Click
        Dim ci As String = Trim(InputBox("Ingrese la cedula o RUC del cliente:", "Buscar cliente..."))
        ' InputBox gives "" on Cancel, so a blank entry exits before any connection is opened.
        If ci = "" Then Exit Sub
        Dim cnxn As New ADODB.Connection
        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cnxn
        comando.CommandText = "select ruc, nombre, celular from clientes where ruc=?"
        comando.Parameters.Append(comando.CreateParameter("ruc", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, ci))
        Dim rs As New ADODB.Recordset
        rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        If rs.EOF Then
            MsgBox("No se encontro el cliente " & ci, vbInformation)
            ' lbl_modifica_celular_Click treats the "nd" ruc as the sign that no client is loaded.
            lbl_ruc_ws.Text = "nd" : lbl_nombre_ws.Text = "nd" : lbl_cel_ws.Text = "nd"
        Else
            lbl_ruc_ws.Text = Trim(rs.Fields("ruc").Value)
            lbl_nombre_ws.Text = Trim(rs.Fields("nombre").Value)
            ' A null celular becomes "", which keeps the chat button disabled.
            lbl_cel_ws.Text = If(IsDBNull(rs.Fields("celular").Value), "", Trim(rs.Fields("celular").Value))
        End If
        ' Evaluated before rs.Close; the button needs a found client and a non-empty phone.
        btn_whatsapp.Enabled = Not rs.EOF AndAlso lbl_cel_ws.Text <> ""
        rs.Close()
        cnxn.Close()
    End Sub

    Private Sub lbl_modifica_celular_Click(sender As Object, e As EventArgs) Handles lbl_modifica_celular.Click
        If lbl_ruc_ws.Text = "nd" Then
            MsgBox("Primero busque el cliente con Busca CI RUC...", vbInformation)
            Exit Sub
        End If
        Dim celular As String = Trim(InputBox("Nuevo celular de " & lbl_nombre_ws.Text & ":", "Celular...", lbl_cel_ws.Text))
        ' Cancel or a blank entry leaves the stored phone unchanged.
        If celular = "" Then Exit Sub
        ' Updates by the ruc shown on screen, then shows the new number and enables the chat
        ' button without re-reading the database.
        ejecutar_con_parametros("update clientes set celular=? where ruc=?", celular, lbl_ruc_ws.Text)
        lbl_cel_ws.Text = celular
        btn_whatsapp.Enabled = True
    End Sub

    ''' <summary>Opens a file or address with the viewer/browser of the configuration, as Load opens an existing PDF.</summary>
    Private Sub abrir_en_navegador(direccion As String)
        ' Makes the same choice as the PDF viewer: the configured exe if it exists, otherwise the
        ' shell's default handler for the file or address.
        If File.Exists(G_Acrobat_reader_ubicacion) Then
            Process.Start(New ProcessStartInfo(G_Acrobat_reader_ubicacion, argumento_linea_comando(direccion)) With {.UseShellExecute = False, .WindowStyle = ProcessWindowStyle.Maximized})
        Else
            Dim Proceso As New Process()
            Proceso.StartInfo.FileName = direccion
            Proceso.StartInfo.UseShellExecute = True
            Proceso.Start()
            Proceso.Dispose()
        End If
    End Sub

    Private Sub btn_whatsapp_Click(sender As Object, e As EventArgs) Handles btn_whatsapp.Click
        ' A leading 0 is dropped before 593 is prepended; a number without one is used as it is.
        abrir_en_navegador("https://wa.me/593" & If(lbl_cel_ws.Text.StartsWith("0"), Mid(lbl_cel_ws.Text, 2), lbl_cel_ws.Text))
    End Sub

    Private Sub btn_centro_conocimiento_Click(sender As Object, e As EventArgs) Handles btn_centro_conocimiento.Click
        abrir_en_navegador("http://www.centro-errores.example")
    End Sub

    Private Sub btn_azure_Click(sender As Object, e As EventArgs) Handles btn_azure.Click
        ' The designer starts this button hidden.
        abrir_en_navegador("https://portal.azure.com")
    End Sub

    Private Sub btn_descarga_archivos_Click(sender As Object, e As EventArgs) Handles btn_descarga_archivos.Click
        Dim fila As DataGridViewRow = fila_seleccionada()
        If fila Is Nothing Then Exit Sub
        ' Cancelling the folder dialog copies nothing.
        If dlg_carpeta.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim clave As String = Trim(fila.Cells(4).Value)
        ' Two files per key: the PDF from G_Directorio_pdfs and the authorized XML from
        ' G_Directorio_autorizadas.
        For Each archivo As String In {G_Directorio_pdfs & "\" & clave & ".pdf", G_Directorio_autorizadas & "\" & clave & ".xml"}
            If File.Exists(archivo) Then
                ' Overwrite is True, so an earlier copy in the chosen folder is replaced. The new
                ' name keeps the key and the source extension.
                File.Copy(archivo, dlg_carpeta.SelectedPath & "\" & clave & Path.GetExtension(archivo), True)
            Else
                ' A missing file is reported on its own, and the other file is still copied.
                MsgBox("No se encuentra el archivo " & archivo, vbInformation)
            End If
        Next
    End Sub

    Private Sub btn_borrar_browser_Click(sender As Object, e As EventArgs) Handles btn_borrar_browser.Click
        dlg_archivo.Filter = "Ejecutable Browser(*.exe)|*.exe|Todos los archivos (*.*)|*.*"
        ' FileName is cleared so that Cancel leaves it empty and the next check exits; the
        ' designer default "SinArchivo" would otherwise pass.
        dlg_archivo.FileName = ""
        dlg_archivo.ShowDialog()
        If dlg_archivo.FileName = "" Then Exit Sub
        ' The setting is stored under a section named after the selected company, so each company
        ' keeps its own viewer. The global and the text box are updated too, so the change applies
        ' at once.
        SaveSetting("Facturacion-E", lbl_empresa_seleccionada.Text, "Acrobat_reader_ubicacion", dlg_archivo.FileName)
        G_Acrobat_reader_ubicacion = dlg_archivo.FileName
        txt_acrobat_reader_ubicacion.Text = dlg_archivo.FileName
    End Sub

    Private Sub Timer_presenta_pdf_Tick(sender As Object, e As EventArgs) Handles Timer_presenta_pdf.Tick
        ' PDF mode: the PDF that FrmGeneraPDF has just written is opened as Load opens an existing one.
        Timer_presenta_pdf.Enabled = False
        abrir_en_navegador(G_Directorio_pdfs & "\" & global_parametro_clave_acceso_a_generar_pdf & ".pdf")
    End Sub

    ''' <summary>
    ''' End stops the whole process at once. Per the designer, this fires 15000 ms after the timer
    ''' is enabled.
    ''' </summary>
    Private Sub Timer_finaliza_Tick(sender As Object, e As EventArgs) Handles Timer_finaliza.Tick
        End
    End Sub

End Class
