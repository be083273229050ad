Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

    Public Function buscar_email_cliente(Numero_documento As String, tipo_de_documento As String) As String
        Dim cnxn As New ADODB.Connection

        cnxn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cnxn.Open(Cadena_Conexion_SQL)

        Dim rs As New ADODB.Recordset
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cnxn
        ' Each query text has exactly one "?", so this single parameter serves whichever document
        ' type matches. A Nothing number is sent as an empty string.
        comando.Parameters.Append(comando.CreateParameter("numero_documento", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, If(Numero_documento, String.Empty)))

        If UCase(Trim(tipo_de_documento)) = "FACTURA" Then comando.CommandText = "select cli.email from egresocab cab, clientes cli where cab.cliente=cli.ruc and cab.refegreso=?" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "NC" Then comando.CommandText = "select cli.email from notacreditocab cab, clientes cli where cab.cliente=cli.ruc and cab.refegreso=?" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "RETENCION" Then comando.CommandText = "select prov.email from ingresocab cab,proveedores prov where cab.proveedor=prov.ruc and cab.NUMERORETENCION=? ORDER BY cab.FECHA DESC" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "RETENCION-LC" Then comando.CommandText = "select prov.email from lcompracab cab,proveedores prov where cab.proveedor=prov.ruc and cab.NUMERORETENCION=? ORDER BY cab.FECHA DESC" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "RETENCION-NV" Then comando.CommandText = "select prov.email from INGRESONVCAB cab,proveedores prov where cab.proveedor=prov.ruc and cab.NUMERORETENCION=? ORDER BY cab.FECHA DESC" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        If UCase(Trim(tipo_de_documento)) = "GUIA" Then comando.CommandText = "select cli.email from guiaderemision cab, clientes cli,egresocab fac where fac.cliente=cli.ruc and cab.factura=fac.refegreso and cab.numguia=?" : rs.Open(comando, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        ' Only the first row is read. For the retention queries, ORDER BY FECHA DESC makes that
        ' the newest matching document. A null e-mail returns "." and skips the format check, but
        ' both objects are still closed at salir.
        If IsDBNull(rs.Fields("email").Value) = True Then buscar_email_cliente = "." : GoTo salir
        ' Any value that fails the format check is also returned as ".", so callers get "." for
        ' both a missing and an unusable address.
        If comprueba_formato_email(rs.Fields("email").Value) = True Then buscar_email_cliente = rs.Fields("email").Value Else buscar_email_cliente = "."

salir:
        rs.Close()
        cnxn.Close()

    End Function

    Public Function comprueba_formato_email(email As String) As Boolean
        ' In VB, Nothing compares equal to String.Empty, so a Nothing address also returns False
        ' here.
        If email = String.Empty Then Return False
        Dim Posicion_punto_y_coma As Integer = InStr(1, email, ";")

        ' A semicolon means a list of addresses, which is accepted as a whole without checking
        ' each entry.
        If Posicion_punto_y_coma <> 0 Then Return True

        Return Regex.IsMatch(email.Trim(), "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$")

    End Function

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
        comando.Parameters.Append(comando.CreateParameter("clave", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 8000, If(clave, String.Empty)))
        comando.Execute()

        cnxn.Close()

    End Sub

    Private Sub btn_listado_empresas_Click(sender As Object, e As EventArgs) Handles btn_listado_empresas.Click
        ' Opening the company list stops the periodic review and clears the selected company
        ' label.
        Timer_revisar.Enabled = False
        lbl_empresa_seleccionada.Text = "s/d"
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
            Timer_conteo.Enabled = True
        Else
            btn_pruebas.Text = "Iniciar Timer para pruebas 20 seg."
            Timer_revisar.Enabled = False
            Timer_conteo.Enabled = False
            lbl_conteo.Text = "0"

        End If

    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub btn_visualizar_pdf_Click(sender As Object, e As EventArgs) Handles btn_visualizar_pdf.Click
        Dim Archivo_Pdf As String
        Dim Respuesta As MsgBoxResult
        Dim AproceedorPDF As Process
        ' The option is cleared and the user is told. It is not turned back on here.
        If chk_actualizar_cada_revision.Checked = True Then
            chk_actualizar_cada_revision.Checked = False
            MsgBox("Para esta procedimiento se desactivo temporalmente la opcion <Actualizar listado cada revisión> para volver a activar la revision cada xx segundos click en el ckeck correspondiente...", vbInformation)
        End If

        If Dgv_listado_documentos.Rows.Count = 0 Then Exit Sub

        If Not File.Exists(G_Acrobat_reader_ubicacion) Then
            MsgBox("La ubicacion del visor PDF esta mal configurada por favor configure correctamente la ubicacion del Lector PDF instalado en esta pc...", vbCritical, "Error...")
        Else
            ' The PDF file name is the trimmed value of column 4 of the current row.
            If File.Exists(G_Directorio_pdfs + "\" + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + ".pdf") Then
                If File.Exists(G_Acrobat_reader_ubicacion) Then
                    Shell(G_Acrobat_reader_ubicacion + " " + G_Directorio_pdfs + "\" + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + ".pdf", AppWinStyle.MaximizedFocus)
                Else
                    AproceedorPDF = New Process()
                    Archivo_Pdf = G_Directorio_pdfs + "\" + Trim(Dgv_listado_documentos.CurrentRow.Cells(4).Value) + ".pdf"
                    AproceedorPDF.StartInfo.FileName = Archivo_Pdf
                    AproceedorPDF.StartInfo.UseShellExecute = True
                    AproceedorPDF.StartInfo.RedirectStandardOutput = False
                    AproceedorPDF.Start()
                    AproceedorPDF.Dispose()
                End If
            Else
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

    Private Sub Timer_presenta_pdf_Tick(sender As Object, e As EventArgs) Handles Timer_presenta_pdf.Tick
        ' PDF mode: the PDF that FrmGeneraPDF has just written is opened as Load opens an existing one.
        Timer_presenta_pdf.Enabled = False
        If System.IO.File.Exists(Variables_Globales.G_Acrobat_reader_ubicacion) Then
            Shell(Variables_Globales.G_Acrobat_reader_ubicacion & " " & Variables_Globales.G_Directorio_pdfs & "\" & global_parametro_clave_acceso_a_generar_pdf & ".pdf", vbMaximizedFocus)
        Else
            Dim Proceso = New Process()
            Proceso.StartInfo.FileName = Variables_Globales.G_Directorio_pdfs & "\" & global_parametro_clave_acceso_a_generar_pdf & ".pdf"
            Proceso.StartInfo.UseShellExecute = True
            Proceso.StartInfo.RedirectStandardOutput = False
            Proceso.Start()
            Proceso.Dispose()
        End If
    End Sub

    Private Sub Timer_finaliza_Tick(sender As Object, e As EventArgs) Handles Timer_finaliza.Tick
        End
    End Sub

End Class
