Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf


Public Class FrmPdfCeldas
    ''' <summary>
    ''' Only btn_inicio_tabla_Click assigns this field. The other handlers declare a local doc that
    ''' hides it.
    ''' </summary>
    Private doc As New Document()
    Private Sub btn_generar_Click(sender As Object, e As EventArgs) Handles btn_generar.Click
        Dim doc As New Document()
        ' FileMode.Create overwrites any existing file at this path. Closing the document also
        ' closes the stream.
        Dim writer As PdfWriter = pdfwriter.GetInstance(doc, New FileStream("z:\output.pdf", FileMode.Create))
        doc.Open()
        Dim tabla As New PdfPTable(1)
        tabla.WidthPercentage = 50
        ' DefaultCell settings are copied only into cells the table builds from a string or
        ' phrase. celda is added as a ready PdfPCell, so this height does not apply to it.
        tabla.DefaultCell.FixedHeight = 10
        Dim texto As String = "Lorem ipsum dolor sit amet, consectetur adipiscing elit. Vestibulum a lorem at est lacinia dignissim. Donec sit amet tincidunt justo, vitae commodo turpis. Duis fringilla finibus ex, sed tincidunt ligula consequat sit amet. In sagittis lorem vitae orci efficitur placerat. Aliquam vel vestibulum metus. In vel lorem neque. Phasellus rutrum urna nec leo suscipit convallis. Pellentesque habitant morbi tristique senectus et netus et malesuada fames ac turpis egestas. Sed at est vulputate, pretium libero at, consectetur purus. Vivamus convallis fringilla urna in ullamcorper. Donec ut justo non turpis posuere condimentum. Quisque et pharetra nulla. Curabitur nec iaculis metus."
        Dim celda As New PdfPCell(New Phrase(texto))
        celda.Padding = 5
        ' The cell's height depends on its width: the table's 50% of the width between the margins.
        celda.Right = (doc.PageSize.Width - doc.LeftMargin - doc.RightMargin) * tabla.WidthPercentage / 100

        ' The padding subtracted here is read from tabla.DefaultCell, not from celda. Setting
        ' celda.Padding to 5 above does not change the amount taken off.
        celda.MinimumHeight = celda.GetMaxHeight() - (tabla.DefaultCell.PaddingTop + tabla.DefaultCell.PaddingBottom)
        celda.VerticalAlignment = Element.ALIGN_TOP
        tabla.AddCell(celda)

        doc.Add(tabla)
        doc.Close()
        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()
    End Sub
    Private Sub btn_generar1_Click(sender As Object, e As EventArgs) Handles btn_generar1.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = pdfwriter.GetInstance(doc, New FileStream("z:\output1.pdf", FileMode.Create))
        doc.Open()
        Dim tabla As New PdfPTable(1)
        tabla.TotalWidth = 200
        ' Without LockedWidth the table ignores TotalWidth and uses its percentage width when it
        ' is added to the document.
        tabla.LockedWidth = True
        Dim celda As New PdfPCell()
        ' A border of 0 removes all four borders of this cell.
        celda.Border = 0
        celda.FixedHeight = 100
        celda.Left = 1
        celda.Top = 1
        Dim texto As Phrase = New Phrase("Texto en la posición exacta a")
        ' AddElement puts the cell in composite mode, where the added element's own settings
        ' govern its layout rather than the cell's.
        celda.AddElement(texto)
        tabla.AddCell(celda)
        doc.Add(tabla)
        doc.Close()
        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()
    End Sub
    Private Sub btn_generar2_Click(sender As Object, e As EventArgs) Handles btn_generar2.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = pdfwriter.GetInstance(doc, New FileStream("z:\output2.pdf", FileMode.Create))
        doc.Open()
        Dim contentByte As PdfContentByte = writer.DirectContent
        Dim tabla As New PdfPTable(1)
        tabla.TotalWidth = 200
        tabla.LockedWidth = True
        Dim x As Single = 100
        Dim y As Single = 400
        Dim celda As New PdfPCell()
        celda.Border = 0
        celda.FixedHeight = 100
        Dim texto As Phrase = New Phrase("Texto en la posición exacta")
        celda.AddElement(texto)
        tabla.AddCell(celda)
        contentByte.MoveTo(x, y)
        ' Rows 0 to -1 means every row, so the cell must be in the table first. (x, y) is the
        ' table's top-left corner in points from the bottom-left of the page.
        tabla.WriteSelectedRows(0, -1, x, y, contentByte)
        doc.Add(tabla)
        doc.Close()
        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()
    End Sub
    Private Sub btn_tabla_Click(sender As Object, e As EventArgs) Handles btn_tabla.Click

        Dim doc As New Document()
        Dim writer As PdfWriter = pdfwriter.GetInstance(doc, New FileStream("z:\output3.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(6)
        tabla.WidthPercentage = 100

        Dim arrayTextos(,) As String = {
        {"Texto 1", "Texto 2", "Texto 3", "Texto 4", "Texto 5", "Texto 6"},
        {"Texto largo que excede el tamaño de la celda 1", "Texto largo que excede el tamaño de la celda 2", "Texto largo que excede el tamaño de la celda 3", "Texto largo que excede el tamaño de la celda 4", "Texto largo que excede el tamaño de la celda 5", "Texto largo que excede el tamaño de la celda 6"},
        {"Texto 7", "Texto 8", "Texto 9", "Texto 10", "Texto 11", "Texto 12"}
        }
        tabla.TotalWidth = doc.PageSize.Width - doc.LeftMargin - doc.RightMargin ' el ancho de cada columna da el alto de su celda
        For i As Integer = 0 To 2
            For j As Integer = 0 To 5
                Dim celda As New PdfPCell(New Phrase(arrayTextos(i, j))) 'mandar el atriz con textos
                celda.Padding = 5
                celda.Right = tabla.AbsoluteWidths(j)
                celda.MinimumHeight = celda.GetMaxHeight() - (tabla.DefaultCell.PaddingTop + tabla.DefaultCell.PaddingBottom)
                tabla.AddCell(celda)
            Next j
        Next i
        doc.Add(tabla)
        doc.Close()
        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()

    End Sub
    Private Sub anchos_columnas_Click(sender As Object, e As EventArgs) Handles anchos_columnas.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = pdfwriter.GetInstance(doc, New FileStream("z:\output4.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(6)
        tabla.WidthPercentage = 100
        ' These are relative widths that sum to 8. At 100% width the third column takes 3/8
        ' (37.5%) and each other column takes 1/8 (12.5%). The array must have one entry per
        ' column, six here.
        Dim ancho As Single() = {1, 1, 3, 1, 1, 1}
        tabla.SetWidths(ancho)

        Dim arrayTextos(,) As String = {
        {"Texto 1", "Texto 2", "Texto 3", "Texto 4", "Texto 5", "Texto 6"},
        {"Texto largo que excede el tamaño de la celda 1", "Texto largo que excede el tamaño de la celda 2", "Texto largo que excede el tamaño de la celda 3", "Texto largo que excede el tamaño de la celda 4", "Texto largo que excede el tamaño de la celda 5", "Texto largo que excede el tamaño de la celda 6"},
        {"Texto 7", "Texto 8", "Texto 9", "Texto 10", "Texto 11", "Texto 12"}
        }
        tabla.TotalWidth = doc.PageSize.Width - doc.LeftMargin - doc.RightMargin ' el ancho de cada columna da el alto de su celda
        For i As Integer = 0 To 2
            For j As Integer = 0 To 5
                Dim celda As New PdfPCell(New Phrase(arrayTextos(i, j))) 'mandar el atriz con textos
                celda.Padding = 5
                celda.Right = tabla.AbsoluteWidths(j)
                celda.MinimumHeight = celda.GetMaxHeight() - (tabla.DefaultCell.PaddingTop + tabla.DefaultCell.PaddingBottom)
                tabla.AddCell(celda)
            Next j
        Next i
        doc.Add(tabla)
        doc.Close()
        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()
    End Sub
    Private Sub btn_varias_paginas_Click(sender As Object, e As EventArgs) Handles btn_varias_paginas.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = pdfwriter.GetInstance(doc, New FileStream("z:\output5.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(1)
        tabla.WidthPercentage = 100

        For i As Integer = 1 To 60
            Dim celda As New PdfPCell(New Phrase("Texto de la celda " & i))
            celda.Padding = 5
            tabla.AddCell(celda)

            ' Verificar si la posición vertical actual es menor que el margen inferior del documento
            If writer.GetVerticalPosition(False) < doc.BottomMargin Then
                MsgBox(doc.BottomMargin)
                doc.NewPage()
            End If
        Next

        doc.Add(tabla)
        doc.Close()

        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()
    End Sub
    Private Sub btn_inicio_tabla_Click(sender As Object, e As EventArgs) Handles btn_inicio_tabla.Click
        ' This assigns the class-level field rather than a local, so after this handler the field
        ' refers to this closed document.
        doc = New Document()
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream("z:\output6.pdf", FileMode.Create))
        doc.Open()

        ' Crear una nueva tabla y agregar celdas como antes

        Dim xInicial As Single = 400 ' Coordenada X del punto de inicio
        Dim yInicial As Single = 100 ' Coordenada Y del punto de inicio
        ' This is the y passed to WriteSelectedRows, so the table's top edge sits 400 points above
        ' the bottom of the page. The x passed there is yInicial, which puts the top-left corner
        ' at (100, 400).
        Dim ultimaPagina As Single = 400

        Dim tabla As New PdfPTable(3)
        ' This gives one width per column in points, 300 in all. LockedWidth makes these absolute
        ' widths win over the percentage width.
        tabla.SetTotalWidth(New Single() {100, 100, 100}) ' Ancho total fijo para todas las columnas
        tabla.LockedWidth = True ' Bloquear el ancho total

        ' 90 cells in 3 columns make 30 rows. WriteSelectedRows draws at a fixed position and does
        ' not break pages, so rows below the bottom edge are not carried onto a new page.
        For i As Integer = 1 To 90
            Dim celda As New PdfPCell(New Phrase("Celda " & i))
            tabla.AddCell(celda)
        Next

        ' Posicionarse en el punto de inicio y dibujar la tabla
        tabla.WriteSelectedRows(0, -1, yInicial, ultimaPagina, writer.DirectContent)

        doc.Close()

        Console.WriteLine("PDF generado exitosamente.")
        Console.ReadLine()
    End Sub
    Private Sub btn_tabla_sin_bordes_Click(sender As Object, e As EventArgs) Handles btn_tabla_sin_bordes.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream("z:\output7.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(3)
        tabla.DefaultCell.Border = 0 'se puede modificar independientemente

        tabla.AddCell("Celda 1")
        tabla.AddCell("Celda 2")
        tabla.AddCell("Celda 3")
        tabla.AddCell("Celda 4")
        tabla.AddCell("Celda 5")
        tabla.AddCell("Celda 6")

        doc.Add(tabla)
        doc.Close()
    End Sub
    Private Sub btn_tabla_fuentes_Click(sender As Object, e As EventArgs) Handles btn_tabla_fuentes.Click
        Dim doc As New Document()
        ' This is a relative path, resolved against the process's current directory, the same one
        ' Process.Start uses below.
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream("tabla.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(3)
        tabla.WidthPercentage = 60
        tabla.HorizontalAlignment = Element.ALIGN_CENTER
        ' There is one size per cell, read as tamanoFuentes(i - 1) while i runs 1 to 9. Each row
        ' starts 4 points larger than the one above (12, 16, 20).
        Dim tamanoFuentes() As Integer = {12, 16, 20, 16, 20, 24, 20, 24, 28}
        For i As Integer = 1 To 9
            Dim celda As New PdfPCell(New Phrase("Celda " & i.ToString, New Font(iTextSharp.text.Font.HELVETICA, tamanoFuentes(i - 1))))
            celda.HorizontalAlignment = Element.ALIGN_CENTER ' Alineación horizontal centrada
            celda.VerticalAlignment = Element.ALIGN_MIDDLE ' Alineación vertical centrada
            tabla.AddCell(celda)
        Next
        doc.Add(tabla)
        doc.Close()
        ' This runs after Close so the file is complete. The shell opens it with the default PDF
        ' handler.
        System.Diagnostics.Process.Start("tabla.pdf")
    End Sub

    Private Sub btn_tabla_borde_Click(sender As Object, e As EventArgs) Handles btn_tabla_borde.Click
        Dim doc As New Document()
        doc.SetPageSize(PageSize.A4)
        doc.SetMargins(0, 0, 0, 0) ' Márgenes de 0 para que las coordenadas sean absolutas

        Dim rutaArchivo As String = "ruta_del_archivo.pdf" ' Ruta donde se guardará el archivo PDF

        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream(rutaArchivo, FileMode.Create))
        doc.Open()

        Dim contenido As PdfContentByte = writer.DirectContent

        Dim tabla As PdfPTable = New PdfPTable(3)
        ' WriteSelectedRows needs a total width. A4 is 595 points wide and the table starts at
        ' x = 100 below, so it takes the 495 points left and each of the three columns gets 165.
        tabla.TotalWidth = doc.PageSize.Width - 100 ' Ancho de la página desde x

        Dim x As Single = 100 ' Coordenada X de inicio en puntos
        Dim y As Single = 100 ' Coordenada Y de inicio en puntos

        ' Agregar contenido a la tabla
        For i As Integer = 1 To 9
            tabla.AddCell("Celda " & i)
        Next

        ' y is the top edge of the table, measured up from the bottom of the page, and the rows
        ' grow downward from there.
        tabla.WriteSelectedRows(0, -1, x, y, contenido)

        doc.Close()

        Process.Start(rutaArchivo) ' Abrir el archivo PDF generado
    End Sub
    Private Sub btn_alto_celda_Click(sender As Object, e As EventArgs) Handles btn_alto_celda.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream("z:\tabla.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(3)
        ' The table's share of the width between the margins, as the document will lay it out; a
        ' cell's height is that of its text in its column's width.
        tabla.TotalWidth = (doc.PageSize.Width - doc.LeftMargin - doc.RightMargin) * tabla.WidthPercentage / 100

        For i As Integer = 1 To 5
            Dim celda As New PdfPCell(New Phrase("Texto de lksdlkdjsljdf glkdfs jgkdsglkdjf glkdj fg   ldfgldksgfj dlf fdglkdfg lkdjfgkejemplo"))
            celda.Right = tabla.AbsoluteWidths(0)
            Dim altoCelda As Single = celda.GetMaxHeight() ' Obtener el alto de la celda
            tabla.AddCell(celda)
            Console.WriteLine("Alto de la celda {0}: {1}", i, altoCelda)
        Next

        doc.Add(tabla)
        doc.Close()

        Console.WriteLine("Tabla generada exitosamente.")
        Console.ReadLine()
    End Sub

    Private Sub btn_alto_tabla_Click(sender As Object, e As EventArgs) Handles btn_alto_tabla.Click
        Dim doc As New Document()
        Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream("z:\alto_tabla.pdf", FileMode.Create))
        doc.Open()

        Dim tabla As New PdfPTable(3)

        ' Five cells in three columns leave the second row incomplete. Rows holds only completed
        ' rows, so CompleteRow ends it with an empty cell; the heights also need the table's width.
        For i As Integer = 1 To 5
            Dim celda As New PdfPCell(New Phrase("Texto de ejemplo"))
            tabla.AddCell(celda)
        Next
        tabla.CompleteRow()
        tabla.TotalWidth = (doc.PageSize.Width - doc.LeftMargin - doc.RightMargin) * tabla.WidthPercentage / 100

        tabla.CalculateHeights(True)
        Dim altoTotal As Single = 0
        For i As Integer = 0 To tabla.Rows.Count - 1
            altoTotal += tabla.Rows(i).MaxHeights
        Next
        Console.WriteLine("Alto total de la tabla: {0}", altoTotal)

        doc.Add(tabla)
        doc.Close()

        Console.WriteLine("Tabla generada exitosamente.")
        Console.ReadLine()
    End Sub
End Class
