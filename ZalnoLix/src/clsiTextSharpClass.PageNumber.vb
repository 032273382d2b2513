' Builds the page-number footer table for the PDF report and reformats chart axis labels as dates.
' GetPageNumber reads the current page from the shared objWriter and places it beside an image
' built from the shared objTemplate, so both must exist before it is called. Each call overwrites
' class-level fields such as LocalTempTable and LocalTempCell.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Xml.Serialization
Imports System.Windows.Forms.DataVisualization.Charting
Imports AldeBex_Functions.modReportFunctions

Partial Public Class clsiTextSharpClass

    Private Function GetPageNumber(ByVal MyControlDataRow As DataRow, ByVal MyCellDataRow As DataRow) As PdfPTable

        '==========================
        'Write page numbers
        '==========================

        FontFactory.RegisterDirectories()
        ' The left column holds the "Page N of" text and the right column holds the template
        ' image.
        LocalTempTable = New PdfPTable(2)
        LocalTempTable.DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER
        LocalTempTable.WidthPercentage = 100

        ' The cell alignment sets the column split. For example, MiddleRight gives 85/15, which
        ' pushes the text far right. Any other alignment keeps iTextSharp's equal default widths.
        If MyCellDataRow("CellAlignment") = ContentAlignment.MiddleCenter Then
            LocalTempTable.SetWidths(New Single() {50.0F, 50.0F})
        ElseIf MyCellDataRow("CellAlignment") = ContentAlignment.MiddleLeft Then
            LocalTempTable.SetWidths(New Single() {30.0F, 70.0F})
        ElseIf MyCellDataRow("CellAlignment") = ContentAlignment.MiddleRight Then
            LocalTempTable.SetWidths(New Single() {85.0F, 15.0F})
        End If
        LocalTempTable.DefaultCell.Padding = 0

        PageNumberFonts = GetPdfFonts(MyControlDataRow("ControlFonts"), MyControlDataRow("ControlColor"))
        ' The page number is read at call time, so the text shows the page being written when the
        ' table is built.
        objPhrase = New Phrase("Page " & CStr(objWriter.PageNumber) & " of ", GetPdfFonts(MyControlDataRow("ControlFonts"), MyControlDataRow("ControlColor")))
        objParagraph = New Paragraph
        objParagraph.Add(objPhrase)
        objParagraph.Alignment = Element.ALIGN_RIGHT

        LocalTempCell = New PdfPCell
        LocalTempCell.AddElement(objParagraph)
        LocalTempCell.Border = iTextSharp.text.Rectangle.NO_BORDER
        LocalTempCell.HorizontalAlignment = iTextSharp.text.Rectangle.ALIGN_LEFT
        LocalTempCell.VerticalAlignment = PdfPCell.ALIGN_MIDDLE
        LocalTempTable.AddCell(LocalTempCell)

        ' ScaleToFit keeps the aspect ratio within 30 by 15 points.
        objImage = iTextSharp.text.Image.GetInstance(objTemplate)
        objImage.Border = iTextSharp.text.Rectangle.NO_BORDER
        objImage.ScaleToFit(30, 15)

        LocalTempCell = New PdfPCell
        LocalTempCell.AddElement(objImage)
        LocalTempCell.Border = iTextSharp.text.Rectangle.NO_BORDER
        LocalTempCell.HorizontalAlignment = iTextSharp.text.Rectangle.ALIGN_LEFT
        LocalTempCell.VerticalAlignment = PdfPCell.ALIGN_MIDDLE
        LocalTempTable.AddCell(LocalTempCell)

        Return LocalTempTable

    End Function

    Private Sub objChart_Customize(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Blank labels are skipped. Every other label must parse as a date under the current
        ' culture, or DateTime.Parse throws.
        For Each chartLabel As CustomLabel In objChart.ChartAreas(0).AxisX.CustomLabels
            If Not chartLabel.Text.Trim = "" Then
                chartLabel.Text = DateTime.Parse(chartLabel.Text.Trim()).ToString("dd/MM/yyyy")
            End If
        Next chartLabel

    End Sub
End Class
