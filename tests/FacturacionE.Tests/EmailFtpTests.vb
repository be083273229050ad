Imports System.Text.RegularExpressions

''' <summary>email_ftp.exe: delivery by e-mail and FTP to the local servers, its failures, and its start from the review.</summary>
Public Class EmailFtpTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    Private ReadOnly Dialogos As New Dialogos
    ''' <summary>
    ''' This is the access key of the row whose files the constructor writes and whose delivery
    ''' flags the tests read.
    ''' </summary>
    Const Clave As String = "0112202601179001122300110010010000000021234567813"
    ''' <summary>
    ''' The tests read received messages from this folder and received uploads from the Ftp folder,
    ''' counting the files in each.
    ''' </summary>
    Const Correo As String = "/var/tmp/facturacion-e/correo/new"
    Const Ftp As String = "/var/tmp/facturacion-e/ftp/misfacturas"
    ''' <summary>
    ''' Every email_ftp.exe started by a test is kept here, so Dispose can kill any that is still
    ''' running before the next test's database and folders are set up.
    ''' </summary>
    Private ReadOnly Iniciados As New List(Of Process)

    Public Sub New()
        ' Emptying both folders first makes the file counts in Esperar_archivos refer to this test
        ' alone.
        For Each carpeta As String In {Correo, Ftp}
            For Each archivo As String In Directory.GetFiles(carpeta)
                File.Delete(archivo)
            Next
        Next
        ' Writes the PDF plus the authorised and signed XML for Clave, so the program finds its
        ' attachments. The FTP test later compares the uploaded PDF's text with this content.
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & Clave & ".pdf", "%PDF-1.4 factura")
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/autorizados/" & Clave & ".xml", "<autorizacion/>")
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/firmados/" & Clave & ".xml", "<factura/>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In Iniciados
            If Not p.HasExited Then p.Kill()
        Next
        Dialogos.Dispose()
        Base.Dispose()
    End Sub

    Private Sub Iniciar(argumentos As String)
        Iniciados.Add(ProgramasTests.Iniciar("email_ftp.exe", argumentos))
    End Sub

    ''' <summary>Waits until the folder holds cuantos files; returns them.</summary>
    Private Shared Function Esperar_archivos(carpeta As String, cuantos As Integer) As String()
        ' Polls at most 60 times, half a second apart, which is about 30 seconds. It returns
        ' whatever is in the folder even when there are fewer than cuantos files, so the caller's
        ' assertion reports the shortfall.
        For i As Integer = 1 To 60
            If Directory.GetFiles(carpeta).Length >= cuantos Then Exit For
            EjecucionTests.Esperar(0.5)
        Next
        Return Directory.GetFiles(carpeta)
    End Function

    Private Shared Function Argumentos_email(destino As String, Optional xml As String = "autorizados") As String
        ' The arguments are separated by spaces, and the folder paths are wrapped in single quotes
        ' because they hold backslashes. The xml parameter picks the XML subfolder, which lets a
        ' test pass a folder that does not exist.
        Return "facturas@ejemplo.test " & destino & " 2525 127.0.0.1 Correo.123 'C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\pdfs' 'C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\" & xml & "' " & Clave & " " & Entorno.EMPRESA & " FACTE Clave.123"
    End Function

    Private Shared Function Argumentos_ftp(servidor As String, metodo As String) As String
        ' servidor carries host and port together, and metodo is A or B. The PDF and authorised
        ' XML folders are passed quoted, as in the e-mail line.
        Return servidor & " facte Ftp.123 'C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\pdfs' 'C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\autorizados' " & Clave & " " & metodo & " FACTE Clave.123"
    End Function

    ''' <summary>The HTML body of a received message.</summary>
    Private Shared Function Cuerpo(mensaje As String) As String
        ' Finds the text/html part header and skips its remaining header lines up to the blank
        ' line. It then captures the base64 block, with its line breaks, up to the next blank
        ' line; IgnoreCase accepts any capitalisation of the header. With no match, Groups(1) is
        ' "" and the result is an empty string.
        Dim parte As Match = Regex.Match(mensaje, "content-type: text/html[^\n]*\n(?:[^\n]+\n)*\n([A-Za-z0-9+/=\s]+?)\n\n", RegexOptions.IgnoreCase)
        Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(parte.Groups(1).Value))
    End Function

    <Fact>
    Public Sub Email_lleva_pdf_xml_y_el_texto_de_la_empresa()
        Iniciar(Argumentos_email("juan.perez@clientes.test"))
        ' Single fails if more or fewer than one message arrived.
        Dim mensaje As String = File.ReadAllText(Esperar_archivos(Correo, 1).Single())
        Assert.Contains("To: juan.perez@clientes.test", mensaje)
        Assert.Contains("filename=" & Clave & ".pdf", mensaje)
        Assert.Contains("filename=" & Clave & ".xml", mensaje)
        Assert.Contains("<strong>Gracias por su compra.</strong>", Cuerpo(mensaje))
    End Sub

    <Fact>
    Public Sub Ftp_por_metodo_a_y_por_metodo_b_sube_los_dos_archivos()
        ' Both methods run in one test. The folder is emptied before each run, so the two files
        ' counted belong to that run.
        For Each metodo As String In {"A", "B"}
            For Each archivo As String In Directory.GetFiles(Ftp)
                File.Delete(archivo)
            Next
            Iniciar(Argumentos_ftp("127.0.0.1:2121", metodo))
            ' File names are sorted before comparing because the order of a directory listing is
            ' not fixed.
            Assert.Equal({Clave & ".pdf", Clave & ".xml"}, Esperar_archivos(Ftp, 2).Select(Function(a) Path.GetFileName(a)).OrderBy(Function(a) a))
            Assert.Equal("%PDF-1.4 factura", File.ReadAllText(Ftp & "/" & Clave & ".pdf"))
        Next
    End Sub

    <Fact>
    Public Sub Adjunto_faltante_o_servidor_detenido_marca_NE_y_deja_log()
        Dim logs As Integer = Directory.GetFiles(Entorno.Raiz & "/log").Length
        ' The XML folder points to a folder that does not exist, so an attachment is missing. At
        ' the same time, the upload goes to port 2199 instead of the 2121 used by the working FTP
        ' test.
        Iniciar(Argumentos_email("juan.perez@clientes.test", "firmados\no_existe"))
        Iniciar(Argumentos_ftp("127.0.0.1:2199", "B"))
        ' Both programs run at once, so this waits up to about 30 seconds for both flags to become
        ' NE.
        For i As Integer = 1 To 60
            If Entorno.Estado("Documentos_enviados_email", Clave) = "NE" AndAlso Entorno.Estado("Documentos_subidos_ftp", Clave) = "NE" Then Exit For
            EjecucionTests.Esperar(0.5)
        Next
        Assert.Equal("NE", Entorno.Estado("Documentos_enviados_email", Clave))
        Assert.Equal("NE", Entorno.Estado("Documentos_subidos_ftp", Clave))
        ' The FTP run must have logged its method B step before failing.
        Assert.True(Directory.GetFiles(Entorno.Raiz & "/log", "log-envia_email_ftp-*").Any(Function(l) File.ReadAllText(l).Contains("Enviando PDF al ftp metodo B")))
        ' No message may reach the mail folder when an attachment is missing.
        Assert.Empty(Directory.GetFiles(Correo))
        ' A failed upload by method A also ends the program: its closing timer is on when Load ends.
        Using programa As Form = CType(Activator.CreateInstance(Reflection.Assembly.LoadFrom(Entorno.Raiz & "/email_ftp.exe").GetType("email_ftp.frm_envia_email_ftp")), Form)
            Entorno.Cargar(programa, "frm_envia_email_ftp_Load", Argumentos_ftp("127.0.0.1:2199", "A").Replace("'", "").Split(" "c))
            ' The WithEvents timer is reached through GetProperty because VB exposes a WithEvents
            ' member as a non-public property.
            Assert.True(CType(programa.GetType().GetProperty("Timer_finaliza_programa", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(programa), Timer).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Numero_de_argumentos_errado_muestra_el_uso_y_copia_la_linea()
        ' Passing two arguments makes the program show its usage window instead of running.
        Iniciar("uno dos")
        Assert.True(ProgramasTests.EsperarVentana("^email_ftp$", 30))
        ' xdotool focuses the window titled exactly email_ftp and presses Return. After a pause,
        ' the clipboard read through xclip must hold the argument line.
        Dim tecla As Process = Process.Start("xdotool", "search --name ^email_ftp$ windowfocus key Return")
        tecla.WaitForExit()
        EjecucionTests.Esperar(2)
        Dim portapapeles As Process = Process.Start(New ProcessStartInfo("xclip", "-o -selection clipboard") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.Equal("uno dos", portapapeles.StandardOutput.ReadToEnd().Trim())
    End Sub

    <Fact>
    Public Sub Revision_sube_por_ftp_y_en_la_siguiente_envia_un_correo_por_direccion()
        ' Only Clave's row remains, with every step up to authorisation done, so the review's
        ' remaining work is delivery.
        Entorno.Ejecutar("delete from documentos_electronicos where Clave_acceso<>'" & Clave & "'")
        Entorno.Ejecutar("update documentos_electronicos set Pdf_generado='SI', Xml_generado='SI', Xml_firmado='SI', Respuesta_SRI='AUTORIZADO', Xml_autorizado='SI' where Clave_acceso='" & Clave & "'")
        Using f As frm_facturacion_electronica = Entorno.Principal()
            f.chk_actualizar_cada_revision.Checked = False
            ' The first review must upload both files and leave e-mail at NO; the second review
            ' then sends the mail.
            Entorno.Invocar(f, "Timer_revisar_Tick", EventArgs.Empty)
            Assert.Equal(2, Esperar_archivos(Ftp, 2).Length)
            Assert.Equal("SI", Entorno.Estado("Documentos_subidos_ftp", Clave))
            Assert.Equal("NO", Entorno.Estado("Documentos_enviados_email", Clave))
            Entorno.Invocar(f, "Timer_revisar_Tick", EventArgs.Empty)
        End Using
        ' Reads each message's To header; two messages are expected, one per address, compared
        ' after sorting.
        Dim destinos As IEnumerable(Of String) = Esperar_archivos(Correo, 2).Select(Function(m) Regex.Match(File.ReadAllText(m), "^To: (.*)$", RegexOptions.Multiline).Groups(1).Value.Trim())
        Assert.Equal({"compras@costa.test", "contabilidad@costa.test"}, destinos.OrderBy(Function(d) d))
        Assert.Equal("SI", Entorno.Estado("Documentos_enviados_email", Clave))
    End Sub
End Class
