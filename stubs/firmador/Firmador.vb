' Stand-in for firmarnuevo.jar, the maker's Java signer, which cannot be had. firmarnuevo.exe starts
' it (through the launcher stubs/firmarnuevo.jar) with its own arguments: <firma folder> <access key>.
' It signs C:\ZalvoTix-E\ORI-<key>.xml into C:\ZalvoTix-E\FIR-<key>.xml with an enveloped XML-DSig
' signature, using certificado.p12 and the password in clave.txt of C:\ZalvoTix-E\firma\<firma folder>.
' Without arguments it uses C:\ZalvoTix-E\firma and signs every ORI-*.xml waiting there.
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml

Module Firmador
    Function Main(argumentos As String()) As Integer
        Try
            Dim carpeta As String = "C:\ZalvoTix-E\firma" & If(argumentos.Length > 0, "\" & argumentos(0), "")
            Dim claves As New List(Of String)
            If argumentos.Length > 1 Then
                claves.Add(argumentos(1))
            Else
                For Each original As String In Directory.GetFiles("C:\ZalvoTix-E", "ORI-*.xml")
                    claves.Add(Path.GetFileNameWithoutExtension(original).Substring(4))
                Next
            End If
            Dim clave_firma As String = File.ReadAllText(carpeta & "\clave.txt").TrimEnd(ControlChars.Cr, ControlChars.Lf)
            Dim certificado As New X509Certificate2(carpeta & "\certificado.p12", clave_firma, X509KeyStorageFlags.Exportable)
            For Each clave As String In claves
                Dim documento As New XmlDocument With {.PreserveWhitespace = True}
                documento.Load("C:\ZalvoTix-E\ORI-" & clave & ".xml")
                Dim firma As New SignedXml(documento) With {.SigningKey = certificado.PrivateKey}
                Dim referencia As New Reference("#comprobante")
                referencia.AddTransform(New XmlDsigEnvelopedSignatureTransform())
                firma.AddReference(referencia)
                firma.KeyInfo = New KeyInfo()
                firma.KeyInfo.AddClause(New KeyInfoX509Data(certificado))
                firma.ComputeSignature()
                documento.DocumentElement.AppendChild(documento.ImportNode(firma.GetXml(), True))
                ' Written aside and then renamed, so the reviewer never copies half a file.
                documento.Save("C:\ZalvoTix-E\FIR-" & clave & ".tmp")
                File.Move("C:\ZalvoTix-E\FIR-" & clave & ".tmp", "C:\ZalvoTix-E\FIR-" & clave & ".xml")
            Next
            Return 0
        Catch ex As Exception
            My.Computer.FileSystem.CreateDirectory("C:\ZalvoTix-E\log\")
            My.Computer.FileSystem.WriteAllText("C:\ZalvoTix-E\log\log-firmarnuevo-" & Now.ToString("yyyy-M-d-hh.mm.ss") & ".txt", "Firmando con: " & String.Join(" ", argumentos) & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, True)
            Return 1
        End Try
    End Function
End Module
