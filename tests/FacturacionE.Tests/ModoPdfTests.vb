''' <summary>PDF mode of Facturacion-E.exe, started as btn_visualizar_pdf and the README start it.</summary>
Public Class ModoPdfTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    ''' <summary>
    ''' This is the access key of the sample invoice 001-001-000000001, whose PDF this mode writes
    ''' and opens.
    ''' </summary>
    Const Clave As String = "0112202601179001122300110010010000000011234567818"
    Private Shared ReadOnly Pdf As String = Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs/" & Clave & ".pdf"
    ''' <summary>
    ''' The configured viewer is expected to append each path it opens as a line here. After two
    ''' runs, the file must hold two lines.
    ''' </summary>
    Private Shared ReadOnly Abiertos As String = Entorno.Raiz & "/visor/abiertos.txt"

    Public Sub New()
        ' Removing both files makes the first run generate and open the PDF from scratch;
        ' File.Delete does nothing when a file is absent.
        File.Delete(Pdf)
        File.Delete(Abiertos)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Base.Dispose()
    End Sub

    <Fact>
    Public Sub Genera_el_pdf_lo_abre_con_el_visor_y_la_segunda_vez_solo_lo_abre()
        ' The arguments are, in order: the mode PDF, the key, the document type, its number and
        ' the company. The process must finish within 90 seconds.
        Using p As Process = ProgramasTests.Iniciar("FE/Facturacion-E.exe", "PDF " & Clave & " FACTURA 001-001-000000001 " & Entorno.EMPRESA)
            Assert.True(p.WaitForExit(90000))
        End Using
        Assert.Contains("FACTURA N.001-001-000000001", PdfTests.TextoPdf(Clave))
        Assert.Equal("C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\pdfs\" & Clave & ".pdf", File.ReadAllLines(Abiertos).Last())
        ' The write time is kept so the second run can be shown to leave the PDF untouched.
        Dim escrito As Date = File.GetLastWriteTime(Pdf)
        Using p As Process = ProgramasTests.Iniciar("FE/Facturacion-E.exe", "PDF " & Clave & " FACTURA 001-001-000000001 " & Entorno.EMPRESA)
            Assert.True(p.WaitForExit(90000))
        End Using
        Assert.Equal(escrito, File.GetLastWriteTime(Pdf))
        Assert.Equal(2, File.ReadAllLines(Abiertos).Length)
    End Sub

    <Fact>
    Public Sub Visor_y_pdf_en_carpetas_con_espacios_reciben_el_pdf_como_un_argumento()
        ' A viewer that writes down each argument it gets, in a folder with a space, as the PDF folder.
        Dim visor As String = Entorno.Raiz & "/visor con espacios"
        Directory.CreateDirectory(visor)
        ' The shell script prints each argument it gets in brackets on its own line. A path split
        ' at its spaces would therefore give several lines instead of one.
        File.WriteAllText(visor & "/visor", "#!/bin/sh" & vbLf & "printf '[%s]\n' ""$@"" > '" & visor & "/argumentos.txt'" & vbLf)
        Process.Start("chmod", "+x """ & visor & "/visor""").WaitForExit()
        Directory.CreateDirectory(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs con espacios")
        File.WriteAllText(Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/pdfs con espacios/" & Clave & ".pdf", "%PDF-1.4")
        ' SaveSetting writes into the registry section that Entorno backs up and restores, so
        ' these paths last only for this test.
        SaveSetting("Facturacion-E", Entorno.EMPRESA, "Acrobat_reader_ubicacion", "C:\ZalvoTix-E\visor con espacios\visor")
        SaveSetting("Facturacion-E", Entorno.EMPRESA, "Directorio_pdfs", "C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\pdfs con espacios")
        Using p As Process = ProgramasTests.Iniciar("FE/Facturacion-E.exe", "PDF " & Clave & " FACTURA 001-001-000000001 " & Entorno.EMPRESA)
            Assert.True(p.WaitForExit(90000))
        End Using
        Assert.Equal({"[C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\pdfs con espacios\" & Clave & ".pdf]"}, File.ReadAllLines(visor & "/argumentos.txt"))
    End Sub

    <Fact>
    Public Sub Tipo_desconocido_no_abre_nada()
        Using p As Process = ProgramasTests.Iniciar("FE/Facturacion-E.exe", "PDF " & Clave & " PROFORMA 001-001-000000001 " & Entorno.EMPRESA)
            ' With an unknown type the process must still be running after 25 seconds, so it is
            ' killed, and neither the PDF nor the viewer record may exist.
            Assert.False(p.WaitForExit(25000))
            p.Kill()
        End Using
        Assert.False(File.Exists(Pdf))
        Assert.False(File.Exists(Abiertos))
    End Sub
End Class
