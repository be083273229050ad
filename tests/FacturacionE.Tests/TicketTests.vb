''' <summary>Ticket printing: the TCK and TKL modes of Facturacion-E.exe on the CUPS-PDF queue of the sample company.</summary>
Public Class TicketTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    ''' <summary>
    ''' Folder where the PDF printer queue leaves each ticket; counting its files is how every test
    ''' tells how many tickets were printed.
    ''' </summary>
    Const Tickets As String = "/var/tmp/facturacion-e/tickets"
    ''' <summary>
    ''' Starts with a space so it can follow the mode word "TCK" or "TKL"; it carries the access
    ''' key, the document type, the document number and the company.
    ''' </summary>
    Const Argumentos As String = " 0112202601179001122300110010010000000011234567818 FACTURA 001-001-000000001 " & Entorno.EMPRESA

    Public Sub New()
        ' Emptied before each test so only files from that test are counted; GetFiles throws if
        ' the folder does not exist.
        For Each ticket As String In Directory.GetFiles(Tickets)
            File.Delete(ticket)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Base.Dispose()
    End Sub

    ''' <summary>Starts a ticket mode and returns the text of each ticket printed within the wait.</summary>
    Private Shared Function Imprimir(argumentos As String, cuantos As Integer) As String()
        Using p As Process = ProgramasTests.Iniciar("FE/Facturacion-E.exe", argumentos)
            ' Waits up to 120 × 500 ms = 60 s for at least cuantos files, then 3 more seconds so a
            ' late or still-writing PDF is finished before the program is killed and the files are
            ' read.
            For i As Integer = 1 To 120
                If Directory.GetFiles(Tickets).Length >= cuantos Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Threading.Thread.Sleep(3000)
            If Not p.HasExited Then p.Kill()
        End Using
        ' Reads every file in the folder, not just cuantos, so an extra ticket shows up in the
        ' caller's count or breaks Single().
        Return Directory.GetFiles(Tickets).Select(Function(t) PdfTests.Texto(t)).ToArray()
    End Function

    <Fact>
    Public Sub Tck_imprime_empresa_cliente_lineas_totales_pago_y_clave()
        Dim ticket As String = Imprimir("TCK" & Argumentos, 1).Single()
        For Each texto As String In {"COMERCIAL EJEMPLO S.A.", "FACTURA # 001-001-000000001", "CLIENTE: JUAN PEREZ", "CUADERNO UNIVERSITAR", "TOTAL:", "37.00", "01 SIN UTILIZACION DEL SISTEMA FINANCIERO", "AUTORIZACION:0112202601179001122300110"}
            Assert.Contains(texto, ticket)
        Next
        ' The line must print quantity, description, unit price and subtotal on one row: 4.00 ×
        ' 5.25 = 21.00.
        Assert.Matches("4\.00 CUADERNO UNIVERSITAR\s+5\.25\s+21\.00", ticket)
    End Sub

    <Fact>
    Public Sub Tkl_imprime_la_lista_de_productos()
        Dim ticket As String = Imprimir("TKL" & Argumentos, 1).Single()
        Assert.Contains("LISTA DE PRODUCTOS", ticket)
        Assert.Contains("PARA: JUAN PEREZ", ticket)
        Assert.Matches("TOTAL:\s+37\.00", ticket)
    End Sub

    <Fact>
    Public Sub Dos_copias_imprimen_dos_tickets()
        ' Both settings are stored under the sample company; turning off the per-print message
        ' lets the second copy print without a dialog waiting for an answer.
        SaveSetting("Facturacion-E", Entorno.EMPRESA, "Copias_ticketera", "2")
        SaveSetting("Facturacion-E", Entorno.EMPRESA, "mostrar_mensaje_cada_impresion", "NO")
        Assert.Equal(2, Imprimir("TCK" & Argumentos, 2).Length)
    End Sub

    <Fact>
    Public Sub Otro_tipo_de_documento_muestra_su_mensaje_y_no_imprime()
        ' Same call shape but with document type NC; the program should only show a window whose
        ' title ends in "documento: NC".
        Using p As Process = ProgramasTests.Iniciar("FE/Facturacion-E.exe", "TCK 0112202604179001122300110010010000000011234567817 NC 001-001-000000001 " & Entorno.EMPRESA)
            Assert.True(ProgramasTests.EsperarVentana("documento: NC$", 60))
            p.Kill()
        End Using
        ' Checked after the kill, so no ticket was queued while the message was open.
        Assert.Empty(Directory.GetFiles(Tickets))
    End Sub

    <Fact>
    Public Sub Con_coma_decimal_el_ticket_y_la_lista_imprimen_los_centavos()
        ' The thread culture is saved and put back in Finally so the comma culture cannot leak
        ' into later tests run on this thread.
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            ' es-EC writes decimals with a comma, so amounts are expected as "5,25" and "21,00"
            ' rather than with points.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-EC")
            Try
                ' Each form prints when shown; lbl_factura is set by control name first so it
                ' knows which invoice to print.
                For Each ticket As Form In {New Frm_Imprime_Ticketera, New Frm_Imprime_Ticketera_lista}
                    ticket.Controls("lbl_factura").Text = "001-001-000000001"
                    ticket.Show()
                    ticket.Dispose()
                Next
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = cultura
            End Try
        End Using
        ' Same wait as Imprimir: up to 60 s for both PDFs, then 2 s for the files to finish.
        For i As Integer = 1 To 120
            If Directory.GetFiles(Tickets).Length >= 2 Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Threading.Thread.Sleep(2000)
        Dim textos As String() = Directory.GetFiles(Tickets).Select(Function(t) PdfTests.Texto(t)).ToArray()
        Assert.Equal(2, textos.Length)
        For Each texto As String In textos
            Assert.Matches("CUADERNO UNIVERSITAR\s+5,25\s+21,00", texto)
        Next
    End Sub

    <Fact>
    Public Sub Impresora_desconocida_muestra_su_mensaje_y_no_imprime()
        Using d As New Dialogos, f As frm_facturacion_electronica = Entorno.Principal()
            ' The unknown name only reaches the ticket form after
            ' cargar_configuracion_a_variables_globales copies the form values into the globals.
            f.cmb_listado_impresoras.Text = "NoExiste"
            f.cargar_configuracion_a_variables_globales()
            Using t As New Frm_Imprime_Ticketera
                t.lbl_factura.Text = "001-001-000000001"
                t.Show()
            End Using
            ' Dialogos collects message texts, so the check needs no visible dialog.
            Assert.Contains("No se encuentra la impresora NoExiste instalada en el sistema...", d.Mensajes)
        End Using
        ' Waits so a print that arrived late would still appear before the folder is checked.
        Threading.Thread.Sleep(3000)
        Assert.Empty(Directory.GetFiles(Tickets))
    End Sub

    <Fact>
    Public Sub Actualizar_impresoras_lista_la_cola_de_tickets()
        Using d As New Dialogos, f As New frm_facturacion_electronica
            ' A stale entry added first shows the button clears the list instead of appending to
            ' it.
            f.cmb_listado_impresoras.Items.Add("Vieja")
            Entorno.Clic(f, "btn_actualizar_impresoras")
            Assert.Contains("Ticketera", f.cmb_listado_impresoras.Items.Cast(Of String))
            Assert.DoesNotContain("Vieja", f.cmb_listado_impresoras.Items.Cast(Of String))
        End Using
    End Sub
End Class
