' Runs a timer-driven pipeline that moves each row of the documentos_electronicos table through
' PDF generation, XML generation, signing, two rounds of submission, building an authorized XML,
' FTP upload and email. Each Timer_revisar tick opens one ADO connection and runs the steps in a
' fixed order. Every step is its own query over SI/NO status columns and advances a row by writing
' a column through cambiar_estado_registro, so a later step picks the row up on the same tick or a
' following one. External programs are started with Shell and not awaited, so later steps see
' their results only through what they leave in the table or on disk. Timer_iniciar_programa
' starts the cycle once, Timer_conteo shows the seconds since the last review, and
' argumento_linea_comando quotes a single command-line argument.
Imports System.IO


Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One review pass. Each numbered step has its own Try, so a failure is logged and ends only
    ''' that step, and the next step still runs on the same connection. A row that goes wrong
    ''' part-way keeps the status columns already written for it.
    ''' </summary>
    Private Sub Timer_revisar_Tick(sender As Object, e As EventArgs) Handles Timer_revisar.Tick
        ' Val of the "HH" and "mm" strings gives plain numbers, so this matches only at 00:18. For
        ' example, a tick at 00:18:30 moves dthasta to the new day's 23:59:59. Every tick inside
        ' that minute writes the same value again.
        If Val(Now.ToString("HH")) = 0 And Val(Now.ToString("mm")) = 18 Then
            dthasta.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 23, 59, 59)
        End If
        ' The seconds counter restarts before the status check, so it also goes back to zero while
        ' processing is switched off.
        lbl_conteo.Text = "0"
        ' With the status combo set to "NO", the tick does no database work and leaves the
        ' document list untouched.
        If Trim(cmb_facturacion_estatus.Text) = "NO" Then
            Exit Sub
        End If

        Dim oconexion_remota As New ADODB.Connection
        ' A client-side cursor makes ADO fetch the whole result and turns the forward-only request
        ' into a static cursor, which is why RecordCount gives a real count for the For loops
        ' below.
        oconexion_remota.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        oconexion_remota.Open(Cadena_Conexion_SQL)
        ' Every step reuses this one recordset, so each step closes it before the next step opens
        ' it again, in its Catch as well when a row fails.
        Dim rsp As New ADODB.Recordset
        Dim cadena_busqueda As String = ""
        Dim cont As Integer
        Dim Ambiente As String = ""
        Dim Fecha As String = ""
        Dim Tipo As String = ""
        Dim No_documento As String = ""
        Dim Clave As String = ""
        Dim Pdf_generado As String = ""
        Dim Xml_generado As String = ""
        Dim Xml_firmado As String = ""
        Dim Xml_autorizado As String = ""
        Dim documentos_enviados_email As String = ""
        Dim documentos_subidos_ftp As String = ""
        Dim Ultima_accion As String = ""
        Dim Respuesta_SRI As String = ""
        Dim Fecha_autorizacion As String = ""
        ' The configuration is reloaded only when the variables list is empty or the company RUC
        ' is blank, so a normal tick reuses the globals that are already loaded.
        If lst_variables_globales.Items.Count = 0 Or E_ruc_empresa.Trim = "" Then
            cargar_configuracion_a_variables_globales()
        End If
        Dim poner_top As String
        ' The optional row limit goes straight into the SQL text. "25" gives "SELECT  top 25  *
        ' ...", while an empty box, "0" or non-numeric text (Val gives 0) gives no limit.
        If txt_registros_por_pasada.Text <> "" And Val(txt_registros_por_pasada.Text) <> 0 Then
            poner_top = " top " & Val(txt_registros_por_pasada.Text) & " "
        Else
            poner_top = ""
        End If
        ' 1. Generar PDF
        Try
            'Comprobantes electronicos pendientes
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos " _
            & "WHERE Pdf_generado='NO' order by Fecha_registro desc"

            ' Newest rows come first, so when a limit is set, older pending rows wait until the
            ' newer ones leave the NO state.
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            ' Trim converts each field to String, and a DBNull cannot be converted, so these
            ' columns must be non-null. A null throws, and the Catch then drops the rest of this
            ' step's rows for this tick.
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                ' Fecha_autorizacion is the only column checked for null, and it becomes "" when
                ' empty. Step 6 copies it into the authorized XML.
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If

                ' Each known type maps to its own short code in TextBox6: FACTURA→FA, NC→NC,
                ' RETENCION→RE, RETENCION-LC→RE1, RETENCION-NV→RE2, GUIA→GR, LCOMPRA→LC. The
                ' comparison uses upper case, so "factura" also matches.
                If UCase(Trim(Tipo)) = "FACTURA" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "FA"
                    GeneraPDF.TextBox7.Text = "NO"
                    ' Show is modeless and returns at once, so Pdf_generado is set to SI as soon
                    ' as the form is opened, without waiting for it to finish.
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "NC" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "NC"
                    GeneraPDF.TextBox7.Text = "NO"
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "RETENCION" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "RE"
                    GeneraPDF.TextBox7.Text = "NO"
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "RETENCION-LC" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "RE1"
                    GeneraPDF.TextBox7.Text = "NO"
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "RETENCION-NV" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "RE2"
                    GeneraPDF.TextBox7.Text = "NO"
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "GUIA" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "GR"
                    GeneraPDF.TextBox7.Text = "NO"
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "LCOMPRA" Then
                    Dim GeneraPDF As New FrmGeneraPDF
                    GeneraPDF.TextBox1.Text = Clave
                    GeneraPDF.TextBox2.Text = No_documento
                    GeneraPDF.TextBox3.Text = Clave
                    GeneraPDF.TextBox4.Text = Date.Now
                    GeneraPDF.TextBox5.Text = Clave
                    GeneraPDF.TextBox6.Text = "LC"
                    GeneraPDF.TextBox7.Text = "NO"
                    GeneraPDF.Show()
                    cambiar_estado_registro("Pdf_generado", "SI", Clave)
                End If
                ' Ultima_accion is written for every row, even one whose type matched none of the
                ' branches. Such a row keeps Pdf_generado='NO' and comes back on every tick.
                cambiar_estado_registro("Ultima_accion", "Generando PDF", Clave)
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            ' The shared recordset may still be open from the failed row. It must be closed here,
            ' or the next step's Open on the same object would fail.
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Generando PDF desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                         & "Numero doc:" & No_documento & vbCrLf _
                         & " Tipo:" & Tipo & vbCrLf _
                         & " Clave:" & Clave & vbCrLf
            ' Log files are named from the unpadded year, month and day plus the time to the
            ' second, and WriteAllText appends. Two failures within the same second therefore go
            ' into one file. CreateDirectory does nothing if the folder already exists.
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '2. Pasar a XML
        Try
            'Comprobantes electronicos pendientes de generar XML
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE Xml_generado='NO' order by Fecha_registro desc"
            ' The XML step does not depend on Pdf_generado, so a row can get its XML before, after
            ' or without its PDF.
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If
                ' Each type calls its own generator with the document number and "NO". Unknown
                ' types are skipped and keep Xml_generado='NO'.
                If UCase(Trim(Tipo)) = "FACTURA" Then
                    FrmGeneraXML.generarxmlfactura(No_documento, "NO")
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "NC" Then
                    FrmGeneraXML.generarxmlncredito(No_documento, "NO")
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "RETENCION" Then
                    ' The three retention types share one generator. They differ only in the table
                    ' name passed to it (INGRESOCAB, LCOMPRACAB or INGRESONVCAB), and each call
                    ' also receives the access key.
                    FrmGeneraXML.generarxmlretencion(No_documento, "NO", "INGRESOCAB", Clave)
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "RETENCION-LC" Then
                    FrmGeneraXML.generarxmlretencion(No_documento, "NO", "LCOMPRACAB", Clave)
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "RETENCION-NV" Then
                    FrmGeneraXML.generarxmlretencion(No_documento, "NO", "INGRESONVCAB", Clave)
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "GUIA" Then
                    FrmGeneraXML.generarxmlguiaremision(No_documento, "NO")
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                If UCase(Trim(Tipo)) = "LCOMPRA" Then
                    FrmGeneraXML.generaxmllcompra(No_documento, "NO")
                    cambiar_estado_registro("Xml_generado", "SI", Clave)
                End If
                ' As in the PDF step, the last action is recorded whatever the type was.
                cambiar_estado_registro("Ultima_accion", "Generando XML", Clave)
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Generando XML desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                        & "Numero doc:" & No_documento & vbCrLf _
                        & " Tipo:" & Tipo & vbCrLf _
                        & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '2.1 Borrar XML temporal de la carpeta nueva
        Try
            ' This is the same query step 3 uses. Running it first means a row whose signed file
            ' already exists is marked Xml_firmado='SI', drops out of step 3 and is not sent to
            ' the signer again.
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE Xml_firmado='NO' and Xml_generado='SI' order by Fecha_registro desc"
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                ' A row counts as signed only once a FIR-<clave>.xml file exists in the working
                ' folder. Until then it stays unsigned.
                If File.Exists("C:\ZalvoTix-E\FIR-" & Clave & ".xml") Then
                    ' CopyFile without the overwrite flag throws if the target exists, so any
                    ' older signed copy in the signed-documents folder is deleted first.
                    If File.Exists(G_Directorio_firmadas & "\" & Clave & ".xml") Then
                        File.Delete(G_Directorio_firmadas & "\" & Clave & ".xml")
                    End If
                    My.Computer.FileSystem.CopyFile("C:\ZalvoTix-E\FIR-" & Clave & ".xml", G_Directorio_firmadas & "\" & Clave & ".xml")
                    ' The row is marked signed right after the copy and before the temporary files
                    ' are removed. A failure while deleting them still leaves the row marked.
                    cambiar_estado_registro("Xml_firmado", "SI", Clave)
                    If File.Exists("C:\ZalvoTix-E\FIR-" & Clave & ".xml") Then
                        My.Computer.FileSystem.DeleteFile("C:\ZalvoTix-E\FIR-" & Clave & ".xml")
                    End If
                    ' The ORI- file for the same key is removed together with the FIR- file, so
                    ' the working folder keeps no files for keys that have already been moved.
                    If File.Exists("C:\ZalvoTix-E\ORI-" & Clave & ".xml") Then
                        My.Computer.FileSystem.DeleteFile("C:\ZalvoTix-E\ORI-" & Clave & ".xml")
                    End If
                    cambiar_estado_registro("Ultima_accion", "Transfiriendo documento firmado a directorio especifico", Clave)
                End If
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Borrando XML temporales desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                        & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '3. Firmar los XML generados
        Try
            ' Rows already marked signed in step 2.1 are no longer returned here, so the signer is
            ' launched only for keys whose signed file has not appeared yet.
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE Xml_firmado='NO' and Xml_generado='SI' order by Fecha_registro desc"
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If

                If G_Directorio_empresa = "" Then
                    ' Shell returns at once because Wait is False. Every unsigned row therefore
                    ' starts the signer again on each tick until step 2.1 finds its FIR- file. The
                    ' first argument joins G_Nombre_sistema_infaco, "D" and G_Directorio_empresa
                    ' with no separator: "ABC" and "01" give "ABCD01", and an empty directory
                    ' gives "ABCD".
                    Call Shell("C:\ZalvoTix-E\firmarnuevo.exe " & G_Nombre_sistema_infaco & "D " & Clave, AppWinStyle.NormalFocus, False)
                Else
                    ' With a company directory set, its name is appended right after "D". For
                    ' example, "ABC" and "01" give "ABCD01", followed by a space and the access
                    ' key.
                    Call Shell("C:\ZalvoTix-E\firmarnuevo.exe " & G_Nombre_sistema_infaco & "D" & G_Directorio_empresa & " " & Clave, AppWinStyle.NormalFocus, False)
                End If

                ' Only Ultima_accion changes here. Xml_firmado is set only by step 2.1 once the
                ' signed file shows up.
                cambiar_estado_registro("Ultima_accion", "Firmando XML", Clave)
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "FIRMANDO XML desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                        & "Numero doc:" & No_documento & vbCrLf _
                        & " Tipo:" & Tipo & vbCrLf _
                        & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try
        ' 4. Enviar SRI One Time
        Try
            'Comprobantes electronicos firmados pendientes de enviar al SRI
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE Xml_firmado='SI' and Respuesta_SRI='' order by Fecha_registro desc"
            ' Signed rows with an empty Respuesta_SRI are sent for the first time. This method
            ' never writes Respuesta_SRI, so a row stays in this query until something else fills
            ' that column.
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If
                ' A row whose Ambiente is neither "Pruebas" nor "Produccion" shows a blocking
                ' message, closes the recordset and the connection, and ends the whole tick. Steps
                ' 5 to 8 and the list refresh are skipped.
                If Ambiente.Trim <> "Pruebas" And Ambiente.Trim <> "Produccion" Then
                    MsgBox("En la tabla Documentos electronicos el campo ambiente tiene que estar Pruebas o Produccion")
                    rsp.Close() : oconexion_remota.Close()
                    Exit Sub
                End If
                ' The arguments are separated by spaces: environment, access key, connection
                ' string, signed-documents folder, and "E" for the first submission. Step 5 passes
                ' "A" in the same position.
                Call Shell("C:\ZalvoTix-E\envia_comprobante.exe " & Ambiente & " " & Clave & " " & Cadena_Conexion_SQL & " " & G_Directorio_firmadas & " E", AppWinStyle.NormalFocus, False)
                cambiar_estado_registro("Ultima_accion", "Envio al primer webservice...", Clave)
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Envio primer WS desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                                     & "Numero doc:" & No_documento & vbCrLf _
                                     & " Tipo:" & Tipo & vbCrLf _
                                     & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '5. Reenvio SRI
        Try
            'Comprobantes electronicos enviados pendientes de enviar al SRI
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE Xml_firmado='SI' and (Respuesta_SRI='RECIBIDA' or Respuesta_SRI='EN_PROCESO') order by Fecha_registro desc"
            ' Rows answered RECIBIDA or EN_PROCESO are relaunched on every tick until their
            ' Respuesta_SRI changes to some other value.
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If

                ' Same program and argument order as step 4, ending in "A" instead of "E".
                Call Shell("C:\ZalvoTix-E\envia_comprobante.exe " & Ambiente & " " & Clave & " " & Cadena_Conexion_SQL & " " & G_Directorio_firmadas & " A", AppWinStyle.NormalFocus, False)
                cambiar_estado_registro("Ultima_accion", "Envio al segundo webservice...", Clave)
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Envio segundo WS desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                                    & "Numero doc:" & No_documento & vbCrLf _
                                    & " Tipo:" & Tipo & vbCrLf _
                                    & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '6. Crear XML autorizado
        Try
            ' Unlike the other steps, this query has no top limit, so every authorized row not yet
            ' emailed is visited on each tick.
            cadena_busqueda = "SELECT * FROM documentos_electronicos WHERE Xml_autorizado='SI' and Documentos_enviados_email='NO' order by Fecha_registro desc"
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Dim rst As System.IO.StreamReader      ' lee el archivo exportado de xml
            Dim xmls As System.IO.StreamWriter     ' crea el archivo para agregar los tags xsd, autorizacion, etc
            Dim contenido_xml As String
            Dim inicio_xml As String
            Dim final_xml As String
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If
                ' An existing authorized file is never rewritten, so the envelope is built only
                ' once per key. Ultima_accion is still updated on each visit.
                If Not File.Exists(G_Directorio_autorizadas.Trim & "\" & Clave.Trim & ".xml") Then
                    ' The signed XML must be in the signed-documents folder under the key's name.
                    ' If it is missing, OpenText throws and the Catch ends this step for the
                    ' remaining rows.
                    rst = File.OpenText(G_Directorio_firmadas & "\" & Clave.Trim & ".xml")
                    contenido_xml = rst.ReadToEnd
                    rst.Close()
                    ' The signed document is wrapped whole inside a CDATA section under an
                    ' autorizacion element, with estado AUTORIZADO and the access key as the
                    ' authorization number. For key "123" the result holds
                    ' <numeroAutorizacion>123</numeroAutorizacion>.
                    inicio_xml = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf
                    inicio_xml = inicio_xml & "<autorizacion>" & vbCrLf
                    inicio_xml = inicio_xml & "<estado>AUTORIZADO</estado>" & vbCrLf
                    inicio_xml = inicio_xml & "<numeroAutorizacion>" & Clave.Trim & "</numeroAutorizacion>" & vbCrLf
                    ' A null authorization date leaves an empty fechaAutorizacion element.
                    inicio_xml = inicio_xml & "<fechaAutorizacion class=""fechaAutorizacion"">" & Fecha_autorizacion & "</fechaAutorizacion>" & vbCrLf
                    inicio_xml = inicio_xml & "<comprobante><![CDATA["
                    final_xml = "]]>"
                    final_xml = final_xml & "</comprobante>"
                    final_xml = final_xml & "<mensajes/>"
                    final_xml = final_xml & "</autorizacion>"
                    ' StreamWriter with only a path writes UTF-8 without a byte-order mark, which
                    ' matches the encoding stated in the header. WriteLine adds a line break after
                    ' the closing tag.
                    xmls = New System.IO.StreamWriter(G_Directorio_autorizadas.Trim & "\" & Clave.Trim & ".xml")
                    xmls.WriteLine(inicio_xml & contenido_xml & final_xml)
                    xmls.Flush()
                    xmls.Close()
                End If
                cambiar_estado_registro("Ultima_accion", "Generando el XML autorizado...", Clave)
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Generando XML autorizado Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                                     & "Numero doc:" & No_documento & vbCrLf _
                                     & " Tipo:" & Tipo & vbCrLf _
                                     & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '7. Enviar por email
        Try
            Dim email_cliente As String
            ' para subir por FTP con envios primero por email
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE Xml_autorizado='SI' AND Documentos_enviados_email='NO' AND Documentos_subidos_ftp='SI' order by Fecha_registro desc"
            ' Email waits for Documentos_subidos_ftp='SI', which step 8 sets. A new authorized row
            ' is therefore uploaded first and emailed on a later tick.
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If
                ' Both status columns are written before the customer address is looked up or any
                ' program is launched. The row leaves this query even when no mail is sent because
                ' the address is too short or a setting is blank.
                cambiar_estado_registro("Documentos_enviados_email", "SI", Clave)
                cambiar_estado_registro("Ultima_accion", "Enviando por email al cliente...", Clave)
                ' The customer address comes from buscar_email_cliente, using the document number
                ' and type. It may hold several addresses separated by semicolons.
                email_cliente = Trim(buscar_email_cliente(No_documento, Tipo))

                If Len(Trim(email_cliente)) > 4 Then ' Un mail como x@x.com tiene 7 posiciones
                    ' A blank ODBC password becomes "." so the last argument of the command line
                    ' is never empty. The global keeps that value for later rows and ticks.
                    If Trim(G_Clave_odbc) = "" Then
                        G_Clave_odbc = "."
                    End If
                    ' All four company mail settings must be non-blank. Otherwise this row gets no
                    ' mail, but its status is already SI.
                    If G_Email_empresa.Trim <> "" And G_Clave_email.Trim <> "" And G_Puerto_email.Trim <> "" And G_Host_email.Trim <> "" Then
                        Dim posicion_puntoycoma As Integer
                        posicion_puntoycoma = InStr(1, email_cliente, ";")
                        If posicion_puntoycoma = 0 Then
                            ' 1 sends from a fixed account, 2 from the company's own account.
                            Dim cuenta_de_envio As Integer
                            ' The account selector is fixed to 2, so only the branch that uses the
                            ' company's configured account runs.
                            cuenta_de_envio = 2
                            If cuenta_de_envio = 1 Then
                                Call Shell("C:\ZalvoTix-E\email_ftp.exe comprobantes@correo.example " & argumento_linea_comando(email_cliente.Trim) & " 587 smtp.office365.com CLAVE_EMAIL " & G_Directorio_pdfs & " " & G_Directorio_autorizadas & " " & Clave & " " & E_nombre_comercial.Replace(" ", "_") & " " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text & " " & G_Clave_odbc, AppWinStyle.NormalFocus, False)
                            End If

                            If cuenta_de_envio = 2 Then
                                ' The arguments are sender, quoted recipient, port, host, mail
                                ' password, PDF folder, authorized folder, access key, trade name
                                ' with spaces turned into underscores, then the ODBC name joined
                                ' directly to the directory text, and the ODBC password.
                                Call Shell("C:\ZalvoTix-E\email_ftp.exe " & G_Email_empresa.Trim & " " & argumento_linea_comando(email_cliente.Trim) & " " & G_Puerto_email & " " & G_Host_email & " " & G_Clave_email & " " & G_Directorio_pdfs & " " & G_Directorio_autorizadas & " " & Clave & " " & E_nombre_comercial.Replace(" ", "_") & " " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text & " " & G_Clave_odbc, AppWinStyle.NormalFocus, False)
                            End If
                        Else
                            Dim clientes() As String
                            Dim j As Integer
                            clientes = Split(email_cliente.Trim, ";")
                            For j = 0 To UBound(clientes)
                                Call Shell("C:\ZalvoTix-E\email_ftp.exe " & G_Email_empresa.Trim & " " & argumento_linea_comando(clientes(j).Trim) & " " & G_Puerto_email & " " & G_Host_email & " " & G_Clave_email & " " & G_Directorio_pdfs & " " & G_Directorio_autorizadas & " " & Clave & " " & E_nombre_comercial.Replace(" ", "_") & " " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text & " " & G_Clave_odbc, AppWinStyle.NormalFocus, False)
                            Next
                        End If
                    End If
                End If
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Envio por email desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                                     & "Numero doc:" & No_documento & vbCrLf _
                                     & " Tipo:" & Tipo & vbCrLf _
                                     & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        '8. Subir archivos por FTP
        Try
            ' Rows not yet emailed and not yet uploaded are handled here. Marking them uploaded
            ' hands them to step 7 on the next tick.
            cadena_busqueda = "SELECT " & poner_top & " * FROM documentos_electronicos WHERE  Xml_autorizado='SI' AND Documentos_enviados_email='NO' AND Documentos_subidos_ftp='NO' order by Fecha_registro desc"
            rsp.Open(cadena_busqueda, oconexion_remota, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            For cont = 1 To rsp.RecordCount()
                Ambiente = Trim(rsp.Fields("Ambiente").Value)
                Fecha = Trim(rsp.Fields("Fecha_registro").Value)
                Tipo = Trim(rsp.Fields("Tipo_documento").Value)
                No_documento = Trim(rsp.Fields("Numero_documento").Value)
                Clave = Trim(rsp.Fields("Clave_acceso").Value)
                Pdf_generado = Trim(rsp.Fields("Pdf_generado").Value)
                Xml_generado = Trim(rsp.Fields("Xml_generado").Value)
                Xml_firmado = Trim(rsp.Fields("Xml_firmado").Value)
                Xml_autorizado = Trim(rsp.Fields("Xml_autorizado").Value)
                documentos_enviados_email = Trim(rsp.Fields("Documentos_enviados_email").Value)
                documentos_subidos_ftp = Trim(rsp.Fields("Documentos_subidos_ftp").Value)
                Ultima_accion = Trim(rsp.Fields("Ultima_accion").Value)
                Respuesta_SRI = Trim(rsp.Fields("Respuesta_SRI").Value)
                If IsDBNull(rsp.Fields("Fecha_autorizacion").Value) Then
                    Fecha_autorizacion = ""
                Else
                    Fecha_autorizacion = rsp.Fields("Fecha_autorizacion").Value
                End If
                If Trim(G_Clave_odbc) = "" Then
                    G_Clave_odbc = "."
                End If
                cambiar_estado_registro("Ultima_accion", "Subiendo archivos a web empresarial...", Clave)
                ' The row is marked uploaded before the upload decision. A row that skips the
                ' upload, or that lacks FTP settings, still counts as uploaded and moves on to
                ' email.
                cambiar_estado_registro("Documentos_subidos_ftp", "SI", Clave)
                ' A local declared inside a loop body keeps its value across iterations in VB, so
                ' it is cleared explicitly for each row.
                Dim envio_por_ftp_especial As Boolean
                envio_por_ftp_especial = False
                If UCase(Tipo) = "FACTURA" Then
                    Dim rspC As New ADODB.Recordset
                    Dim cmdC As New ADODB.Command
                    cmdC.ActiveConnection = oconexion_remota
                    ' The document number goes in as an ADO parameter, and the command runs on the
                    ' same open connection to find the invoice's customer RUC. A missing invoice
                    ' gives EOF and leaves the flag False.
                    cmdC.CommandText = "Select CLI.ruc FROM EGRESOCAB AS CAB INNER JOIN CLIENTES AS CLI ON CAB.CLIENTE = CLI.RUC WHERE CAB.REFEGRESO = ?"
                    cmdC.Parameters.Append(cmdC.CreateParameter("refegreso", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, No_documento))
                    rspC.Open(cmdC, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    If rspC.EOF = False Then
                        ' An invoice whose customer RUC equals this fixed value is not uploaded,
                        ' although it has already been marked as uploaded.
                        If Trim(rspC.Fields("RUC").Value) = "9999999999999" Then
                            envio_por_ftp_especial = True
                        End If
                    End If
                    rspC.Close()
                End If

                If envio_por_ftp_especial = False Then
                    If G_Ftp_dominio.Trim <> "" And G_Usuario_ftp_dominio.Trim <> "" And G_Clave_ftp_dominio.Trim <> "" Then
                        ' G_Metodo_FTP "A" passes mode A to the upload program, and any other
                        ' value passes B. The other arguments are the FTP host, user and password,
                        ' both folders, the access key, the ODBC name joined to the directory, and
                        ' the ODBC password.
                        If G_Metodo_FTP.Trim = "A" Then
                            Call Shell("C:\ZalvoTix-E\email_ftp.exe " & G_Ftp_dominio.Trim & " " & G_Usuario_ftp_dominio.Trim & " " & G_Clave_ftp_dominio.Trim & " " & G_Directorio_pdfs.Trim & " " & G_Directorio_autorizadas.Trim & " " & Clave.Trim & " A " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text.Trim & " " & G_Clave_odbc.Trim, AppWinStyle.NormalFocus, False)
                        Else
                            Call Shell("C:\ZalvoTix-E\email_ftp.exe " & G_Ftp_dominio.Trim & " " & G_Usuario_ftp_dominio.Trim & " " & G_Clave_ftp_dominio.Trim & " " & G_Directorio_pdfs.Trim & " " & G_Directorio_autorizadas.Trim & " " & Clave.Trim & " B " & cmb_nombre_odbc_empresa.Text & txt_directorio.Text.Trim & " " & G_Clave_odbc.Trim, AppWinStyle.NormalFocus, False)
                        End If

                    End If
                End If
                rsp.MoveNext()
            Next
            rsp.Close()
        Catch ex As Exception
            If rsp.State = ADODB.ObjectStateEnum.adStateOpen Then rsp.Close()
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim Descripcion_Error As String
            Descripcion_Error = "Envio FTP desde Facturacion-E.exe con linea_busqueda: " & cadena_busqueda & vbCrLf _
                                     & "Numero doc:" & No_documento & vbCrLf _
                                     & " Tipo:" & Tipo & vbCrLf _
                                     & " Clave:" & Clave & vbCrLf
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-Facturacion-E-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", Descripcion_Error & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        'Cerrar conexión
        oconexion_remota.Close()
        ' The list is refreshed only when the box is checked, after the connection has been
        ' closed.
        If chk_actualizar_cada_revision.Checked = True Then
            presentar_listado_documentos()
        End If
    End Sub

    Private Sub Timer_iniciar_programa_Tick(sender As Object, e As EventArgs) Handles Timer_iniciar_programa.Tick
        ' Execution mode: 20 seconds after start, for the SQL service to come up, the company of the
        ' command line is loaded and the review starts.
        Timer_iniciar_programa.Enabled = False
        ' The timer is disabled first, so this setup runs once even though it is a timer tick.
        lbl_esperando_carga.Visible = False
        lbl_empresa_seleccionada.Text = Trim(linea_comando)
        cargar_configuracion_empresa()
        tabc_principal.Visible = True
        lbl_modo_sistema.Text = "Modo: Ejecución"
        ' The review interval comes from the company configuration, in seconds: "30" gives 30000
        ' ms. A Windows Forms timer rejects an interval below 1, so a blank or zero setting throws
        ' here.
        Timer_revisar.Interval = Val(G_Segundos_de_espera) * 1000
        Timer_revisar.Enabled = True
        Timer_conteo.Enabled = True
        presentar_listado_documentos()
    End Sub

    Private Sub Timer_conteo_Tick(sender As Object, e As EventArgs) Handles Timer_conteo.Tick
        ' Seconds since the last review; Timer_revisar puts it back to 0.
        lbl_conteo.Text = Val(lbl_conteo.Text) + 1
    End Sub

    ''' <summary>
    ''' Quotes one value so that a program splitting its command line by the usual Windows rules (as
    ''' CommandLineToArgvW does) receives it as exactly one argument. Spaces and semicolons stay
    ''' inside the quotes. An empty value gives "".
    ''' </summary>
    Private Shared Function argumento_linea_comando(valor As String) As String
        Dim sb As New System.Text.StringBuilder()
        Dim barras As Integer = 0
        sb.Append(""""c)
        ' Backslashes are only counted until the next character shows how they must be written:
        ' literally before an ordinary character, or doubled before a quote or at the end.
        For Each c As Char In valor
            If c = "\"c Then
                barras += 1
                Continue For
            End If
            If c = """"c Then
                ' Before an embedded quote, each pending backslash is doubled and one more escapes
                ' the quote. a\"b becomes "a\\\"b".
                sb.Append("\"c, barras * 2 + 1)
            Else
                sb.Append("\"c, barras)
            End If
            sb.Append(c)
            barras = 0
        Next
        ' Trailing backslashes are doubled so that the closing quote is not taken as escaped.
        ' C:\dir\ becomes "C:\dir\\".
        sb.Append("\"c, barras * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function
End Class
