Imports ADODB
Public Class frm_envia_email_ftp
    ''' <summary>
    ''' All the work runs in this Load handler. It splits the command line into tokens, and the
    ''' token count picks email (11 tokens) or FTP (9 tokens). A failed send or upload marks the
    ''' document "NE" in the database and appends to a log file. Every path ends by enabling the
    ''' timer that terminates the program.
    ''' </summary>
    Private Sub frm_envia_email_ftp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Visible = False
        Dim Linea_entrada As String = Trim(Interaction.Command())
        lbl_parametros.Text = Linea_entrada


        Dim delimitador As Char = " "


        ' Splitting on a single space means no argument can contain a space. Two adjacent spaces
        ' yield an empty token, which changes the count. An empty command line gives one empty
        ' token, so the count is 1.
        Dim argumentos As String() = Linea_entrada.Split(delimitador)
        Dim conteo As Integer = argumentos.Length

        ' Only 11 or 9 tokens are accepted. Any other count shows both expected layouts and
        ' schedules the exit, and neither branch below runs.
        If conteo = 11 Or conteo = 9 Then

        Else
            MsgBox("Numero de argumentos incorrectos estan: (" & conteo & ")" + vbNewLine + _
                    "Para Email (11):" + vbNewLine + _
                    "EMAIL-ORI :: EMAIL-DES :: PUERTO :: HOST :: CLAVEemail :: DIRPDF :: DIRXML :: CLAVEacceso :: EMPRESA :: ODBC :: Clave_odbc" + vbNewLine + _
                    "Para ftp (9):" + vbNewLine + _
                    "FTP :: USUARIO :: CLAVE :: DIRPDF :: DIRXML :: CLAVEACCESO :: METODO :: ODBC :: Clave_ODBC" & vbNewLine + _
                    "Linea actual:" & Linea_entrada)

            ' The clipboard copy is skipped for an empty line.
            If Linea_entrada <> "" Then
                Clipboard.Clear()
                Clipboard.SetText(Trim(Linea_entrada))
                MsgBox("Se copio al portapapeles la linea de comando actual...")
            End If

            lbl_parametros.Text = Linea_entrada

            Me.WindowState = FormWindowState.Normal
            Timer_finaliza_programa.Enabled = True

        End If

        ' Tokens are taken by position, in the order shown in the message above.
        If conteo = 11 Then


            Dim email_ori As String
            Dim email_des As String
            Dim puerto As String
            Dim host As String
            Dim clave_em As String 'CLAVEemail
            Dim dir_pdf As String 'DIRPDF 
            Dim dir_xml As String 'DIRXML 
            Dim clave_acc As String 'CLAVEacceso 
            Dim empresa As String 'EMPRESA 
            Dim odbc As String 'ODBC 
            Dim clave_odbc As String

            email_ori = argumentos(0)
            email_des = argumentos(1)
            puerto = argumentos(2)
            host = argumentos(3)
            clave_em = argumentos(4)
            dir_pdf = argumentos(5)
            dir_xml = argumentos(6)
            clave_acc = argumentos(7)
            empresa = argumentos(8)
            odbc = argumentos(9)
            clave_odbc = argumentos(10)
            ' A lone "." stands for an empty ODBC password.
            If Trim(clave_odbc) = "." Then
                clave_odbc = ""
            End If
            ' This must be set before the Try, because the Catch calls cambiar_estado_registro,
            ' which opens this string.
            Cadena_Conexion_SQL = "Provider=MSDataShape;DSN=" & odbc & ";uid=sa;pwd=" & clave_odbc


            Dim cliente As New System.Net.Mail.SmtpClient()
            Dim correo As New System.Net.Mail.MailMessage()

            Try

                With cliente
                    ' Val turns "587" into 587 and non-numeric text into 0. The Port setter
                    ' rejects 0 with an exception, which lands in the Catch below.
                    .Port = Val(puerto)
                    .Host = host
                    .Credentials = New Net.NetworkCredential(email_ori, clave_em)
                    .EnableSsl = False
                End With
                Dim archivo_pdf, archivo_xml As System.Net.Mail.Attachment
                ' Both files share the access-key name. For example, dir_pdf "C:\docs" with key
                ' "123" gives "C:\docs\123.pdf". A missing file throws here, so nothing is sent.
                archivo_pdf = New Net.Mail.Attachment(dir_pdf & "\" & clave_acc.Trim() & ".pdf")
                archivo_xml = New Net.Mail.Attachment(dir_xml & "\" & clave_acc.Trim() & ".xml")
                ' Mono names an attachment after its whole path when the path holds backslashes.
                archivo_pdf.Name = clave_acc.Trim() & ".pdf" : archivo_pdf.ContentDisposition.FileName = archivo_pdf.Name
                archivo_xml.Name = clave_acc.Trim() & ".xml" : archivo_xml.ContentDisposition.FileName = archivo_xml.Name

                ' Reads the per-company text from the VB settings store, with the company name
                ' trimmed and upper-cased as the section. The built-in text is used when no value
                ' is stored.
                Dim mainmsg As String = GetSetting("Facturacion-E", UCase(Trim(empresa)), "Texto_para_email", "Saludos adjuntamos a este mail su comprobante en formato PDF y XML, adicionalmente le recordamos que la impresión del archivo PDF no posee validez tributaria y no es necesario que lo imprima.")

                Dim secmsg As String = "<p></p>" & _
                                        "<p>Documento electrónico emitido y enviado mediante el sistema " & _
                                        "INFACOVNET, para referencias adicionales visite <a href='http://www.vendor-site.example'>www.vendor-site.example</a></p>"

                With correo

                    .From = New System.Net.Mail.MailAddress(email_ori.Trim())
                    .To.Add(email_des.Trim())

                    .Subject = "COMPROBANTE ELECTRONICO EMITIDO POR: " & UCase(Trim(empresa))

                    ' The configured text is shown in bold, followed by the fixed HTML footer;
                    ' IsBodyHtml below makes both render as HTML.
                    .Body = "<strong>" & mainmsg.Trim() & "</strong>" & secmsg


                    .IsBodyHtml = True
                    .Priority = Net.Mail.MailPriority.Normal
                    .Attachments.Add(archivo_pdf)
                    .Attachments.Add(archivo_xml)

                End With
                ' "SSL_envio_email" valores posibles "SI" o "NO"
                Dim SSL_envio_email As String
                SSL_envio_email = GetSetting("Facturacion-E", UCase(Trim(empresa)), "SSL_envio_email", "NO")

                ' Only the exact upper-case "SI" turns SSL on; "si", "YES" or a missing value
                ' leave it off.
                If SSL_envio_email = "SI" Then
                    cliente.EnableSsl = True
                End If

                ' Any exception from here or from earlier in the Try skips the rest of the Try and
                ' goes to the Catch.
                cliente.Send(correo)

            Catch ex As Exception
                ' Only failures touch the database. A successful send leaves the record as it was.
                cambiar_estado_registro("Documentos_enviados_email", "NE", clave_acc)
                My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
                Dim LinealogS As String = "Enviando email en el envia_email_ftp.exe con linea de comando: " & vbNewLine
                ' The file name carries the date and time down to the second; the last argument
                ' True appends to the file if it already exists.
                My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-envia_email_ftp-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", LinealogS & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, True)

            End Try
            ' The message releases its attached files.
            correo.Dispose() : cliente.Dispose()


            ' Reached after both success and failure, since the Catch does not rethrow.
            Timer_finaliza_programa.Enabled = True


        End If

        If conteo = 9 Then
            Dim FTP As String
            Dim USUARIO As String
            Dim CLAVE As String
            Dim DIRPDF As String
            Dim DIRXML As String
            Dim CLAVEACCESO As String
            Dim METODO As String
            Dim ODBC As String
            Dim Clave_ODBC As String


            FTP = argumentos(0)
            USUARIO = argumentos(1)
            CLAVE = argumentos(2)
            DIRPDF = argumentos(3)
            DIRXML = argumentos(4)
            CLAVEACCESO = argumentos(5)
            METODO = argumentos(6)
            ODBC = argumentos(7)
            Clave_ODBC = argumentos(8)

            ' Same "." convention for an empty ODBC password as in the email branch.
            If Trim(Clave_ODBC) = "." Then
                Clave_ODBC = ""
            End If

            ' Set before any upload, so the failure handlers below can reach the database.
            Cadena_Conexion_SQL = "Provider=MSDataShape;DSN=" & ODBC & ";uid=sa;pwd=" & Clave_ODBC

            ' The method letter is compared case-sensitively after trimming. Both uploads share
            ' one Try, so a failed PDF upload skips the XML upload.
            If METODO.Trim = "A" Then
                Try
                    ' No progress window (showUI False): Mono's VB run-time fails to build it and so uploads nothing.
                    My.Computer.Network.UploadFile(DIRPDF + "\" + CLAVEACCESO.Trim() + ".pdf", "ftp://" + FTP + "/misfacturas/" + CLAVEACCESO.Trim() + ".pdf", USUARIO, CLAVE, False, 500)
                    My.Computer.Network.UploadFile(DIRXML + "\" + CLAVEACCESO.Trim() + ".xml", "ftp://" + FTP + "/misfacturas/" + CLAVEACCESO.Trim() + ".xml", USUARIO, CLAVE, False, 500)

                Catch ex As Exception
                    ' One failure marks the FTP field "NE" once, whichever file failed.
                    cambiar_estado_registro("Documentos_subidos_ftp", "NE", CLAVEACCESO)
                    My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
                    Dim LinealogS As String = "Enviando al ftp metodo A desde envia_email_ftp.exe con linea de comando: " & vbNewLine
                    My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-envia_email_ftp-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", LinealogS & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, True)

                End Try
            End If


            ' Method B gives each file its own Try. The XML upload is still attempted after a PDF
            ' failure, and then the record may be marked "NE" twice.
            If METODO.Trim = "B" Then
                Dim PDFfile As String

                ' Both files go to the "misfacturas" folder under the host given as the first
                ' argument, named by the access key.
                PDFfile = "ftp://" & FTP & "/misfacturas/" & CLAVEACCESO.Trim() & ".pdf"
                Dim request As System.Net.FtpWebRequest = DirectCast(System.Net.FtpWebRequest.Create(PDFfile), System.Net.FtpWebRequest)
                request.Credentials = New System.Net.NetworkCredential(USUARIO.Trim(), CLAVE.Trim())
                request.Method = System.Net.WebRequestMethods.Ftp.UploadFile

                Dim fileContents() As Byte
                Try
                    ' The whole file is read into memory first. A missing file throws here, before
                    ' any connection is opened.
                    fileContents = System.IO.File.ReadAllBytes(DIRPDF.Trim() + "\" + CLAVEACCESO.Trim() + ".pdf")

                    ' Opening the request stream connects and logs in, so bad credentials or an
                    ' unreachable host fail at this step.
                    Dim requestStream As System.IO.Stream = request.GetRequestStream()

                    ' The bytes are written in one call; closing the stream completes the upload.
                    requestStream.Write(fileContents, 0, fileContents.Length)
                    requestStream.Close()
                    requestStream.Dispose()

                Catch ex As Exception
                    cambiar_estado_registro("Documentos_subidos_ftp", "NE", CLAVEACCESO)
                    My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
                    Dim LinealogS As String = "Enviando PDF al ftp metodo B desde envia_email_ftp.exe con linea de comando: " & vbNewLine
                    My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-envia_email_ftp-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", LinealogS & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, True)

                End Try

                Dim XMLfile As String
                XMLfile = "ftp://" & FTP & "/misfacturas/" & CLAVEACCESO.Trim() & ".xml"
                ' A separate request is needed because an FtpWebRequest serves a single transfer.
                Dim request2 As System.Net.FtpWebRequest = DirectCast(System.Net.FtpWebRequest.Create(XMLfile), System.Net.FtpWebRequest)
                request2.Credentials = New System.Net.NetworkCredential(USUARIO.Trim(), CLAVE.Trim())
                request2.Method = System.Net.WebRequestMethods.Ftp.UploadFile

                Dim fileContents2() As Byte
                Try
                    ' The XML path is built from DIRXML and the same trimmed access key, mirroring
                    ' the PDF step.
                    fileContents2 = System.IO.File.ReadAllBytes(DIRXML.Trim() + "\" + CLAVEACCESO.Trim() + ".xml")

                    Dim requestStream As System.IO.Stream = request2.GetRequestStream()

                    requestStream.Write(fileContents2, 0, fileContents2.Length)
                    requestStream.Close()
                    requestStream.Dispose()

                Catch ex As Exception
                    ' Same field and value as the PDF failure, so the record shows only that some
                    ' upload failed.
                    cambiar_estado_registro("Documentos_subidos_ftp", "NE", CLAVEACCESO)
                    My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
                    Dim LinealogS As String = "Enviando XML al ftp metodo B desde envia_email_ftp.exe con linea de comando: " & vbNewLine
                    My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-envia_email_ftp-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", LinealogS & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, True)
                End Try

            End If

            ' The program ends after the upload by either method, after a failed one, and with any other method value.
            Timer_finaliza_programa.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole process at once. The timer runs it after the Load handler has returned,
    ''' instead of ending from within Load.
    ''' </summary>
    Private Sub Timer_finaliza_programa_Tick(sender As Object, e As EventArgs) Handles Timer_finaliza_programa.Tick
        End
    End Sub

    ''' <summary>
    ''' Sets one column of Documentos_Electronicos to a value for the row matching the access key,
    ''' on a new connection opened from Cadena_Conexion_SQL. That string must already be set.
    ''' </summary>
    Public Sub cambiar_estado_registro(ByVal campo As String, ByVal valor As String, ByVal clave As String)

        Try
            Dim cnes As New ADODB.Connection
            cnes.CursorLocation = CursorLocationEnum.adUseClient
            cnes.Open(Cadena_Conexion_SQL)

            ' The column name goes in unquoted, so callers pass only fixed column names. Values
            ' are quoted with single quotes doubled, so a key O'X becomes 'O''X'.
            cnes.Execute("update Documentos_Electronicos set " & campo & "='" & Replace(valor, "'", "''") & "' where clave_acceso='" & Replace(clave, "'", "''") & "'")

            cnes.Close()
        Catch ex As Exception
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            Dim cadena_log As String = Cadena_Conexion_SQL
            ' The log keeps the connection string but hides the password. For example,
            ' "...;uid=sa;pwd=abc" is logged as "...;uid=sa;pwd=***", and a string without ";pwd="
            ' is logged whole.
            If cadena_log IsNot Nothing AndAlso cadena_log.IndexOf(";pwd=") >= 0 Then
                cadena_log = cadena_log.Substring(0, cadena_log.IndexOf(";pwd=")) & ";pwd=***"
            End If
            Dim LinealogS As String = "Cambiando estado de registro desde envia_email_ftp.exe con parametros: " & vbNewLine & " Campo:" & campo & vbNewLine & "Valor:" & valor & vbNewLine & "Clave:" & clave & vbNewLine & " Cadena:" & cadena_log
            ' Any database failure is only logged, so the caller continues and the program still
            ' exits normally.
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-envia_email_ftp-" & Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & Now.ToString("hh.mm.ss") & ".txt", LinealogS & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, True)
        End Try

    End Sub

End Class
