' Helpers that turn report layout rows held in DataTables into iTextSharp PDF tables, plus
' conversion, formatting and logging utilities used while reports are built. CreateTable builds
' one PdfPTable from a table definition and calls CreatePDFCell for each of its cell rows;
' CreatePDFCell finds that cell's controls (logos, company and application names, text labels,
' page numbers), turns their font and color strings into iText fonts through GetPdfFonts, and
' applies alignment, border, padding, height, background and spans. Most scratch objects
' (objPdfCell, objTable, objPhrase, MyDataTable_1 and others) are module-level fields, so every
' call overwrites what the previous call left there and concurrent callers share them. Other
' routines map setting strings to page sizes and enums, format dates, fill report parameters into
' queries, evaluate small expressions, and write errors to a log file beside the current PDF path.
Imports AldeBex_Functions.modGeneralFunctions

Imports System.Globalization
Imports System.IO
Imports System.Management
Imports System.Security.Principal
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SQLite
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Web

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Public Module modReportFunctions
    ''' <summary>
    ''' Relative column widths for the table CreateTable is building, rebuilt on each call and
    ''' handed to SetWidths.
    ''' </summary>
    Dim dblTableWidth() As Single
    Dim strQuery As String
    Dim strFont() As String
    Dim FontColor As System.Drawing.Color
    Dim objFontStyle As System.Drawing.FontStyle
    ''' <summary>
    ''' Cell rows of the table being built, filtered by TableId and sorted by RowNo then ColumnNo.
    ''' </summary>
    Dim MyDataTable_1 As DataTable
    ''' <summary>
    ''' Distinct ColumnNo values of MyDataTable_1; its row count is the number of columns whose
    ''' widths are read.
    ''' </summary>
    Dim MyDataTable_2 As DataTable
    Dim MyDataTable_3 As DataTable
    Dim MyDataTable_4 As DataTable
    ''' <summary>
    ''' Control rows of the cell CreatePDFCell is currently building.
    ''' </summary>
    Dim MyTempDataTable As DataTable
    Dim objPdfCell As PdfPCell
    Dim objPhrase As Phrase
    Dim objParagraph As Paragraph
    ''' <summary>
    ''' Inner one-column table that CreatePDFCell uses to stack several controls in one cell. It is
    ''' separate from the local of the same name in CreateTable, so resetting it never touches the
    ''' outer table.
    ''' </summary>
    Dim objTable As PdfPTable
    Dim TempPdfCell As PdfPCell
    ''' <summary>
    ''' Font of the most recent PageNumber control, set by CreatePDFCell and public so other code
    ''' can reuse it.
    ''' </summary>
    Public PageNumberFonts As Font
    Public strCurrentUserName As String
    Public objWindowsIdentity As WindowsIdentity
    Dim dtValue As DateTime
    Dim strSplit() As String
    ''' <summary>
    ''' Declared As Object so ConvertFromString is late-bound; it parses strings such as "Arial,
    ''' 9.75pt" into a System.Drawing.Font.
    ''' </summary>
    Dim cvt As Object = New FontConverter
    ''' <summary>
    ''' Logo images placed by LeftLogo and RightLogo controls; while either is Nothing, its control
    ''' adds nothing to the cell.
    ''' </summary>
    Public imgLogoRight As Image = Nothing
    Public imgLogoLeft As Image = Nothing
    ''' <summary>
    ''' Writer's vertical position captured when a PageNumber control is laid out.
    ''' </summary>
    Public intPageNumberYPosition As Double = 0
    Public strPageNumberPosition As String = "H"

    ''' <summary>
    ''' Builds a timestamped PDF path under a PdfReport folder, stores it in the shared pdfPath and
    ''' returns it. Every call also empties that folder, so earlier PDFs and their .txt logs are
    ''' removed.
    ''' </summary>
    Public Function CreatePDFFileName(ByVal pdfDoc As iTextSharp.text.Document) As String
        pdfPath = String.Empty
        ' The result is set before the Try so a return value exists. It is overwritten at the end
        ' either way.
        CreatePDFFileName = pdfPath
        Dim FileDateTime As DateTime = DateTime.Now
        Try
            Dim PdfReportPath As String = String.Empty
            Try
                ' If reading the desktop startup path throws, the web application's PdfReport
                ' folder is used instead.
                PdfReportPath = Application.StartupPath & "\PdfReport\"
            Catch ex As Exception
                PdfReportPath = HttpContext.Current.Server.MapPath("~\PdfReport\")
            End Try

            If Not Directory.Exists(PdfReportPath) Then
                Directory.CreateDirectory(PdfReportPath)
            End If

            ' The name is the current time as yyyyMMdd_HHmmss.pdf, so two calls within the same
            ' second produce the same name.
            pdfPath = PdfReportPath & String.Format("{0}.pdf", FileDateTime.ToString("yyyyMMdd") & "_" & FileDateTime.ToString("HHmmss"))

            ' Enumerate Directory - No SubDirectory - All Files
            Dim fNames() As String = Directory.GetFiles(PdfReportPath, "*.*", SearchOption.TopDirectoryOnly)
            For Each fName In fNames
                ' Requires Reports_DT to have at least one row. For report type BH, XML files in
                ' the folder are kept and every other file is deleted.
                If Reports_DT.Rows(0)("ReportType") = "BH" Then
                    If Not fName.ToString.ToUpper.Contains(".XML") Then
                        File.Delete(fName)
                    End If
                Else
                    File.Delete(fName)
                End If
            Next

        Catch ex As Exception
            ' Any failure, such as a file locked by another process, adds a number from 1 to 101
            ' before the extension. For example, Rnd 0.423 gives 42.3, Ceiling makes it 43 and +1
            ' makes it 44. Because + binds tighter than &, the number is added before it is joined
            ' to ".pdf". If pdfPath is still empty here, Replace finds nothing and the result
            ' stays empty.
            pdfPath = pdfPath.Replace(".pdf", CInt(Math.Ceiling(Rnd() * 100)) + 1 & ".pdf")
        End Try
        CreatePDFFileName = pdfPath
    End Function

    ''' <summary>
    ''' Maps a System.Drawing ContentAlignment value to iText horizontal and vertical alignment on
    ''' the given cell. It changes and returns the same instance. Values it does not recognise
    ''' centre the content both ways.
    ''' </summary>
    Public Function CellAlignment(ByVal objCell As PdfPCell, ByVal CellAligment As Integer) As PdfPCell
        If CellAligment = ContentAlignment.BottomCenter Then
            objCell.HorizontalAlignment = Element.ALIGN_CENTER
            objCell.VerticalAlignment = Element.ALIGN_BOTTOM
        ElseIf CellAligment = ContentAlignment.BottomLeft Then
            objCell.HorizontalAlignment = Element.ALIGN_LEFT
            objCell.VerticalAlignment = Element.ALIGN_BOTTOM
        ElseIf CellAligment = ContentAlignment.BottomRight Then
            objCell.HorizontalAlignment = Element.ALIGN_RIGHT
            objCell.VerticalAlignment = Element.ALIGN_BOTTOM
        ElseIf CellAligment = ContentAlignment.MiddleCenter Then
            objCell.HorizontalAlignment = Element.ALIGN_CENTER
            objCell.VerticalAlignment = Element.ALIGN_MIDDLE
        ElseIf CellAligment = ContentAlignment.MiddleLeft Then
            objCell.HorizontalAlignment = Element.ALIGN_LEFT
            objCell.VerticalAlignment = Element.ALIGN_MIDDLE
        ElseIf CellAligment = ContentAlignment.MiddleRight Then
            objCell.HorizontalAlignment = Element.ALIGN_RIGHT
            objCell.VerticalAlignment = Element.ALIGN_MIDDLE
        ElseIf CellAligment = ContentAlignment.TopCenter Then
            objCell.HorizontalAlignment = Element.ALIGN_CENTER
            objCell.VerticalAlignment = Element.ALIGN_TOP
        ElseIf CellAligment = ContentAlignment.TopLeft Then
            objCell.HorizontalAlignment = Element.ALIGN_LEFT
            objCell.VerticalAlignment = Element.ALIGN_TOP
        ElseIf CellAligment = ContentAlignment.TopRight Then
            objCell.HorizontalAlignment = Element.ALIGN_RIGHT
            objCell.VerticalAlignment = Element.ALIGN_TOP
        Else
            objCell.HorizontalAlignment = Element.ALIGN_CENTER
            objCell.VerticalAlignment = Element.ALIGN_MIDDLE
        End If

        Return objCell
    End Function

    ''' <summary>
    ''' Same mapping as CellAlignment, but a table has only horizontal alignment, so the top, middle
    ''' or bottom part of the value is ignored.
    ''' </summary>
    Public Function TableAlignment(ByVal objTable As PdfPTable, ByVal CellAligment As Integer) As PdfPTable
        If CellAligment = ContentAlignment.BottomCenter Then
            objTable.HorizontalAlignment = Element.ALIGN_CENTER
        ElseIf CellAligment = ContentAlignment.BottomLeft Then
            objTable.HorizontalAlignment = Element.ALIGN_LEFT
        ElseIf CellAligment = ContentAlignment.BottomRight Then
            objTable.HorizontalAlignment = Element.ALIGN_RIGHT
        ElseIf CellAligment = ContentAlignment.MiddleCenter Then
            objTable.HorizontalAlignment = Element.ALIGN_CENTER
        ElseIf CellAligment = ContentAlignment.MiddleLeft Then
            objTable.HorizontalAlignment = Element.ALIGN_LEFT
        ElseIf CellAligment = ContentAlignment.MiddleRight Then
            objTable.HorizontalAlignment = Element.ALIGN_RIGHT
        ElseIf CellAligment = ContentAlignment.TopCenter Then
            objTable.HorizontalAlignment = Element.ALIGN_CENTER
        ElseIf CellAligment = ContentAlignment.TopLeft Then
            objTable.HorizontalAlignment = Element.ALIGN_LEFT
        ElseIf CellAligment = ContentAlignment.TopRight Then
            objTable.HorizontalAlignment = Element.ALIGN_RIGHT
        Else
            objTable.HorizontalAlignment = Element.ALIGN_CENTER
        End If

        Return objTable
    End Function

    ''' <summary>
    ''' Maps the horizontal part of the value to iText image alignment. Centre and unknown values
    ''' give MIDDLE_ALIGN.
    ''' </summary>
    Public Function ImageAlignment(ByVal objImage As Image, ByVal CellAligment As Integer) As Image
        If CellAligment = ContentAlignment.BottomCenter Then
            objImage.Alignment = Image.MIDDLE_ALIGN
        ElseIf CellAligment = ContentAlignment.BottomLeft Then
            objImage.Alignment = Image.LEFT_ALIGN
        ElseIf CellAligment = ContentAlignment.BottomRight Then
            objImage.Alignment = Image.RIGHT_ALIGN
        ElseIf CellAligment = ContentAlignment.MiddleCenter Then
            objImage.Alignment = Image.MIDDLE_ALIGN
        ElseIf CellAligment = ContentAlignment.MiddleLeft Then
            objImage.Alignment = Image.LEFT_ALIGN
        ElseIf CellAligment = ContentAlignment.MiddleRight Then
            objImage.Alignment = Image.RIGHT_ALIGN
        ElseIf CellAligment = ContentAlignment.TopCenter Then
            objImage.Alignment = Image.MIDDLE_ALIGN
        ElseIf CellAligment = ContentAlignment.TopLeft Then
            objImage.Alignment = Image.LEFT_ALIGN
        ElseIf CellAligment = ContentAlignment.TopRight Then
            objImage.Alignment = Image.RIGHT_ALIGN
        Else
            objImage.Alignment = Image.MIDDLE_ALIGN
        End If

        Return objImage
    End Function

    ''' <summary>
    ''' Unlike the other alignment helpers there is no Else branch, so an unrecognised value leaves
    ''' the paragraph's current alignment unchanged.
    ''' </summary>
    Public Function ParagraphAlignment(ByVal objParagraph As Paragraph, ByVal Aligment As Integer) As Paragraph
        If Aligment = ContentAlignment.BottomCenter Then
            objParagraph.Alignment = Element.ALIGN_CENTER
        ElseIf Aligment = ContentAlignment.BottomLeft Then
            objParagraph.Alignment = Element.ALIGN_LEFT
        ElseIf Aligment = ContentAlignment.BottomRight Then
            objParagraph.Alignment = Element.ALIGN_RIGHT
        ElseIf Aligment = ContentAlignment.MiddleCenter Then
            objParagraph.Alignment = Element.ALIGN_CENTER
        ElseIf Aligment = ContentAlignment.MiddleLeft Then
            objParagraph.Alignment = Element.ALIGN_LEFT
        ElseIf Aligment = ContentAlignment.MiddleRight Then
            objParagraph.Alignment = Element.ALIGN_RIGHT
        ElseIf Aligment = ContentAlignment.TopCenter Then
            objParagraph.Alignment = Element.ALIGN_CENTER
        ElseIf Aligment = ContentAlignment.TopLeft Then
            objParagraph.Alignment = Element.ALIGN_LEFT
        ElseIf Aligment = ContentAlignment.TopRight Then
            objParagraph.Alignment = Element.ALIGN_RIGHT
        End If
        Return objParagraph
    End Function

    ''' <summary>
    ''' Builds an iText font from a FontConverter string and an HTML color string, for example
    ''' "#FF0000" or a named color. The parsed color is also left in the shared FontColor field.
    ''' </summary>
    Public Function GetPdfFonts(ByVal strFontDetails As String, ByVal strFontColor As String) As Font
        Dim objFont As Font
        Try
            Dim objSystemFont As System.Drawing.Font
            FontColor = System.Drawing.ColorTranslator.FromHtml(strFontColor)

            ' A font string the converter rejects is replaced with Arial 9.75pt rather than
            ' failing. A bad color string still throws and reaches the Catch.
            If CheckFonts(strFontDetails) Then
                objSystemFont = TryCast(cvt.ConvertFromString(strFontDetails), System.Drawing.Font)
            Else
                strFontDetails = "Arial, 9.75pt"
                objSystemFont = TryCast(cvt.ConvertFromString(strFontDetails), System.Drawing.Font)
            End If
            ' The System.Drawing style integer is passed straight through; its bold, italic,
            ' underline and strikeout bits match iText's font style bits. Any failure, such as a
            ' bad color string, is logged and gives Arial 9.75.
            objFont = FontFactory.GetFont(objSystemFont.FontFamily.Name, objSystemFont.Size, objSystemFont.Style, New BaseColor(FontColor.R, FontColor.G, FontColor.B))
        Catch sysex As Exception
            WriteErrorLogFile("GetPdfFonts" & vbCrLf & sysex.Message)
            objFont = FontFactory.GetFont("Arial", 9.75F)
        End Try
        GetPdfFonts = objFont
    End Function

    ''' <summary>
    ''' System.Drawing counterpart of GetPdfFonts. The color is parsed but not applied to the
    ''' result, and any exception returns Nothing because objFont was never assigned.
    ''' </summary>
    Public Function GetFonts(ByVal strFontDetails As String, ByVal strFontColor As String) As System.Drawing.Font
        Dim objFont As System.Drawing.Font
        Try
            Dim objSystemFont As System.Drawing.Font
            Dim objBrush As SolidBrush
            FontColor = System.Drawing.ColorTranslator.FromHtml(strFontColor)
            If CheckFonts(strFontDetails) Then
                objSystemFont = TryCast(cvt.ConvertFromString(strFontDetails), System.Drawing.Font)
            Else
                strFontDetails = "Arial, 9.75pt"
                objSystemFont = TryCast(cvt.ConvertFromString(strFontDetails), System.Drawing.Font)
            End If
            objBrush = New SolidBrush(Color.Black)
            objFont = objSystemFont
        Catch sysex As Exception

        End Try
        GetFonts = objFont
    End Function

    ''' <summary>
    ''' True when FontConverter parses the string without throwing. The parsed font itself is thrown
    ''' away.
    ''' </summary>
    Public Function CheckFonts(ByVal strFontDetails As String) As Boolean
        Dim objSystemFont As System.Drawing.Font = Nothing
        Try
            objSystemFont = TryCast(cvt.ConvertFromString(strFontDetails), System.Drawing.Font)
            CheckFonts = True
        Catch ex As Exception
            CheckFonts = False
        End Try
    End Function

    ''' <summary>
    ''' Returns whether ColorTranslator.FromHtml accepts the string. As a side effect it leaves the
    ''' parsed color, or Nothing on failure, in the shared FontColor.
    ''' </summary>
    Public Function CheckColor(ByVal strFontColor As String) As Boolean
        Dim objSystemColor As System.Drawing.Color
        FontColor = Nothing
        Try
            FontColor = System.Drawing.ColorTranslator.FromHtml(strFontColor)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the DescriptionAttribute text of an enum member, or its name when it has none. The
    ''' value must be a named member: a combined or undefined value has no matching field, so fi is
    ''' Nothing and the call throws.
    ''' </summary>
    Public Function GetEnumDescription(value As [Enum]) As String
        Dim fi As System.Reflection.FieldInfo = value.[GetType]().GetField(value.ToString())

        Dim attributes As System.ComponentModel.DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False), System.ComponentModel.DescriptionAttribute())

        If attributes IsNot Nothing AndAlso attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return value.ToString()
        End If
    End Function

    ''' <summary>
    ''' Name of the Control_Type member. A number with no member comes back as its digits.
    ''' </summary>
    Public Function GetControlType(ByVal objControlType As Integer) As String
        Return CType(objControlType, Control_Type).ToString
    End Function

    ''' <summary>
    ''' Expects "family,size,style". An empty string becomes Arial 9.75 with style 1, which is Bold.
    ''' Style is the integer System.Drawing.FontStyle, so "Tahoma,12,3" gives bold italic 12pt.
    ''' Fewer than three parts throws, and the size is parsed with the current culture.
    ''' </summary>
    Public Function GetSettingFont(ByVal strFontDetails As String) As System.Drawing.Font
        If strFontDetails = String.Empty Then strFontDetails = "Arial,9.75,1"
        strFont = strFontDetails.Split(",")
        objFontStyle = CType(CInt(strFont(2)), System.Drawing.FontStyle)
        Return New System.Drawing.Font(New System.Drawing.FontFamily(strFont(0)), Convert.ToSingle(strFont(1)), objFontStyle)
    End Function

    Public Function GetCurrentUserName() As String
        Try
            objWindowsIdentity = WindowsIdentity.GetCurrent
            strCurrentUserName = objWindowsIdentity.Name.Substring(objWindowsIdentity.Name.LastIndexOf("\") + 1)
            Return strCurrentUserName
        Catch ex As Exception
            Return WindowsIdentity.GetCurrent.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds one PDF table from row TableIndex of MyReports_Tables with TableCols columns, filling
    ''' it cell by cell through CreatePDFCell. Any failure is logged and the table is returned as
    ''' far as it got; it can have no cells.
    ''' </summary>
    Public Function CreateTable(ByVal TableIndex As Integer, ByVal MyReports_Tables As DataTable, ByVal MyReports_Tables_Cells As DataTable, ByVal MyReports_Tables_Cells_Controls As DataTable, ByVal document As iTextSharp.text.Document, ByVal objWriter As PdfWriter, ByVal objTemplate As PdfTemplate) As PdfPTable
        Dim objTable As PdfPTable = Nothing
        Try
            objTable = New PdfPTable(CInt(MyReports_Tables.Rows(TableIndex)("TableCols").ToString))
            objTable.DefaultCell.Padding = 4
            objTable.WidthPercentage = 100
            ' Total width is the page width less 80 points.
            objTable.TotalWidth = document.PageSize.Width - 80.0F

            ' CopyToDataTable throws when the table has no cell rows. The Catch then logs it and
            ' the empty table created above is returned.
            MyDataTable_1 = MyReports_Tables_Cells.Select("TableId=" & MyReports_Tables.Rows(TableIndex)("TableId"), "RowNo,ColumnNo").CopyToDataTable

            MyDataTable_2 = MyDataTable_1.DefaultView.ToTable(True, "ColumnNo")

            ReDim dblTableWidth(0 To MyDataTable_2.Rows.Count - 1)

            ' Widths come from the first N rows in RowNo, ColumnNo order, so the first layout row
            ' must hold one unspanned cell per column. For example, widths 20, 50 and 30 give
            ' relative widths 20:50:30. iText rejects an array whose length differs from
            ' TableCols, which sends control to the Catch.
            For iColIndex = 0 To MyDataTable_2.Rows.Count - 1
                dblTableWidth(iColIndex) = MyDataTable_1.Rows(iColIndex)("CellWidth")
            Next
            objTable.SetWidths(dblTableWidth)

            ' Cells are added in row-major order and iText wraps to a new row after TableCols
            ' columns, so the ColSpan values in each layout row must add up to the column count.
            For iDataRowIndex = 0 To MyDataTable_1.Rows.Count - 1
                objTable.AddCell(CreatePDFCell(MyDataTable_1.Rows(iDataRowIndex), MyReports_Tables_Cells_Controls, objWriter, objTemplate))
            Next

            If MyDataTable_1 IsNot Nothing Then MyDataTable_1.Dispose()
            If MyDataTable_2 IsNot Nothing Then MyDataTable_2.Dispose()
        Catch ex As Exception
            WriteErrorLogFile("CreateTable" & vbCrLf & ex.Message)
        End Try
        Return objTable
    End Function

    ''' <summary>
    ''' Builds one PDF cell from a layout cell row and its controls. A single control goes straight
    ''' into the cell; two or more are stacked in a borderless one-column inner table. Errors are
    ''' logged and whatever has been built is returned.
    ''' </summary>
    Private Function CreatePDFCell(ByVal MyDataRow As DataRow, ByVal MyReports_Tables_Cells_Controls As DataTable, ByVal objWriter As PdfWriter, ByVal objTemplate As PdfTemplate) As PdfPCell
        Try
            objPdfCell = New PdfPCell
            ' Clears the shared inner table so a stacked layout from the previous cell does not
            ' carry over.
            objTable = Nothing
            Dim objNewTable As PdfPTable = Nothing

            ' Throws when the cell has no control rows. The Catch then returns a fresh cell with
            ' no alignment, border or size applied.
            MyTempDataTable = MyReports_Tables_Cells_Controls.Select("CellId=" & MyDataRow("CellId")).CopyToDataTable
            If MyTempDataTable.Rows.Count > 1 Then
                objTable = New PdfPTable(1)
                objTable.DefaultCell.Border = 0
                objTable.WidthPercentage = 100
            End If

            For iDataRowIndex = 0 To MyTempDataTable.Rows.Count - 1
                ' A left logo joins the stack when there is one. A right logo, and the page-number
                ' table further down, always go straight into the cell, so they appear before the
                ' inner table, which is appended after the loop.
                If MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.LeftLogo Then 'Left Logo
                    If imgLogoLeft IsNot Nothing Then
                        If objTable IsNot Nothing Then
                            objTable.AddCell(imgLogoLeft)
                        Else
                            objPdfCell.AddElement(imgLogoLeft)
                        End If
                    End If
                ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.RightLogo Then 'Right Logo
                    If imgLogoRight IsNot Nothing Then objPdfCell.AddElement(imgLogoRight)
                Else
                    If MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.CompanyName Then 'Company Name
                        ' Company and application names come from the first row of
                        ' ApplicationSetup_DT.
                        objPhrase = New Phrase(ApplicationSetup_DT.Rows(0)("CompanyName"), GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                    ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.ApplicationName Then 'Application Name
                        objPhrase = New Phrase(ApplicationSetup_DT.Rows(0)("ApplicationName"), GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                    ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.TextLabel Then 'Text Label
                        objPhrase = New Phrase(MyTempDataTable.Rows(iDataRowIndex)("ControlText"), GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                    ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.PageNumber Then 'Page Number
                        ' The page-number text uses the writer's current page number and is
                        ' followed, in a second column, by an image of objTemplate scaled into 15
                        ' by 15 points. The template's content comes from the caller.
                        PageNumberFonts = GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor"))
                        objPhrase = New Phrase("Page Alex" & objWriter.PageNumber & " of ", GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                        objNewTable = New PdfPTable(2)
                        objNewTable.DefaultCell.Border = 0
                        objNewTable.WidthPercentage = 100
                        objNewTable.AddCell(objPhrase)
                        Dim TempImage As Image
                        TempImage = Image.GetInstance(objTemplate)
                        TempImage.Border = 0
                        TempImage.ScaleToFit(15.0F, 15.0F)
                        Dim TempPdfCell As New PdfPCell()
                        TempPdfCell.Border = 0
                        TempPdfCell.HorizontalAlignment = 0
                        TempPdfCell.AddElement(TempImage)
                        objNewTable.AddCell(TempPdfCell)
                        intPageNumberYPosition = objWriter.GetVerticalPosition(False)
                    End If

                    ' The page-number table goes into the cell directly. The variable is cleared
                    ' so later controls in the same cell take the paragraph path.
                    If objNewTable IsNot Nothing Then
                        objPdfCell.AddElement(objNewTable)
                        objNewTable = Nothing
                    Else
                        ' Text controls become a paragraph aligned by the cell's CellAlignment.
                        objParagraph = New Paragraph
                        objParagraph.Add(objPhrase)
                        objParagraph = ParagraphAlignment(objParagraph, MyDataRow("CellAlignment"))
                        If objTable IsNot Nothing Then
                            ' In a stacked layout each text control gets its own borderless inner
                            ' cell with the same alignment.
                            TempPdfCell = New PdfPCell
                            TempPdfCell.AddElement(objParagraph)
                            TempPdfCell = CellAlignment(TempPdfCell, MyDataRow("CellAlignment"))
                            TempPdfCell.Border = 0
                            objTable.AddCell(TempPdfCell)
                        Else
                            objPdfCell.AddElement(objParagraph)
                        End If
                    End If
                End If
            Next

            If objTable IsNot Nothing Then objPdfCell.AddElement(objTable)
            objPdfCell = CellAlignment(objPdfCell, MyDataRow("CellAlignment"))
            ' CellBorder is the iText border bitmask: 1 top, 2 bottom, 4 left, 8 right, 15 box.
            objPdfCell.Border = MyDataRow("CellBorder")

            ' CellPadding holds left, top, right and bottom separated by commas. Fewer than four
            ' parts throws; the error is logged and the cell keeps what was built so far.
            If New Padding(MyDataRow("CellPadding")).All Then
                objPdfCell.PaddingLeft = MyDataRow("CellPadding").ToString.Split(",")(0)
                objPdfCell.PaddingTop = MyDataRow("CellPadding").ToString.Split(",")(1)
                objPdfCell.PaddingRight = MyDataRow("CellPadding").ToString.Split(",")(2)
                objPdfCell.PaddingBottom = MyDataRow("CellPadding").ToString.Split(",")(3)
            End If

            ' A stacked cell is fixed to the inner table's height. A single-control cell uses
            ' CellHeight, where "0" means it keeps its natural height.
            If objTable IsNot Nothing Then
                objPdfCell.FixedHeight = objTable.TotalHeight
            Else
                If MyDataRow("CellHeight").ToString <> "0" Then
                    objPdfCell.FixedHeight = MyDataRow("CellHeight")
                End If
            End If

            ' CellBgColor holds a color name resolved by Color.FromName, such as White.
            objPdfCell.BackgroundColor = New BaseColor(Color.FromName(MyDataRow("CellBgColor")))

            ' Spans are applied only when positive, so 0 keeps iText's default of 1.
            If MyDataRow("ColSpan") > 0 Then objPdfCell.Colspan = Val(MyDataRow("ColSpan"))
            If MyDataRow("RowSpan") > 0 Then objPdfCell.Rowspan = Val(MyDataRow("RowSpan"))
        Catch ex As Exception
            WriteErrorLogFile("CreatePDFCell" & vbCrLf & ex.Message)
        End Try
        Return objPdfCell
    End Function

    ''' <summary>
    ''' Runs the same layout steps as CreatePDFCell, except that a failure returns Nothing without
    ''' logging.
    ''' </summary>
    Private Function CreatePDFCell_BAK(ByVal MyDataRow As DataRow, ByVal MyReports_Tables_Cells_Controls As DataTable, ByVal objWriter As PdfWriter, ByVal objTemplate As PdfTemplate) As PdfPCell
        Try
            objPdfCell = New PdfPCell
            objTable = Nothing
            Dim objNewTable As PdfPTable = Nothing

            MyTempDataTable = MyReports_Tables_Cells_Controls.Select("CellId=" & MyDataRow("CellId")).CopyToDataTable
            If MyTempDataTable.Rows.Count > 1 Then
                objTable = New PdfPTable(1)
                objTable.DefaultCell.Border = 0
                objTable.WidthPercentage = 100
            End If

            For iDataRowIndex = 0 To MyTempDataTable.Rows.Count - 1
                If MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.LeftLogo Then 'Left Logo
                    If imgLogoLeft IsNot Nothing Then
                        If objTable IsNot Nothing Then
                            objTable.AddCell(imgLogoLeft)
                        Else
                            objPdfCell.AddElement(imgLogoLeft)
                        End If
                    End If
                ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.RightLogo Then 'Right Logo
                    If imgLogoRight IsNot Nothing Then objPdfCell.AddElement(imgLogoRight)
                Else
                    If MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.CompanyName Then 'Company Name
                        objPhrase = New Phrase(ApplicationSetup_DT.Rows(0)("CompanyName"), GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                    ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.ApplicationName Then 'Application Name
                        objPhrase = New Phrase(ApplicationSetup_DT.Rows(0)("ApplicationName"), GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                    ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.TextLabel Then 'Text Label
                        objPhrase = New Phrase(MyTempDataTable.Rows(iDataRowIndex)("ControlText"), GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                    ElseIf MyTempDataTable.Rows(iDataRowIndex)("ControlType") = Control_Type.PageNumber Then 'Page Number
                        PageNumberFonts = GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor"))
                        objPhrase = New Phrase("Page Alex" & objWriter.PageNumber & " of ", GetPdfFonts(MyTempDataTable.Rows(iDataRowIndex)("ControlFonts"), MyTempDataTable.Rows(iDataRowIndex)("ControlColor")))
                        objNewTable = New PdfPTable(2)
                        objNewTable.DefaultCell.Border = 0
                        objNewTable.WidthPercentage = 100
                        objNewTable.AddCell(objPhrase)
                        Dim TempImage As Image
                        TempImage = Image.GetInstance(objTemplate)
                        TempImage.Border = 0
                        TempImage.ScaleToFit(15.0F, 15.0F)
                        Dim TempPdfCell As New PdfPCell()
                        TempPdfCell.Border = 0
                        TempPdfCell.HorizontalAlignment = 0
                        TempPdfCell.AddElement(TempImage)
                        objNewTable.AddCell(TempPdfCell)
                        intPageNumberYPosition = objWriter.GetVerticalPosition(False)
                    End If

                    If objNewTable IsNot Nothing Then
                        objPdfCell.AddElement(objNewTable)
                    Else
                        objParagraph = New Paragraph
                        objParagraph.Add(objPhrase)
                        objParagraph = ParagraphAlignment(objParagraph, MyDataRow("CellAlignment"))
                        If objTable IsNot Nothing Then
                            TempPdfCell = New PdfPCell
                            TempPdfCell.AddElement(objParagraph)
                            TempPdfCell = CellAlignment(TempPdfCell, MyDataRow("CellAlignment"))
                            TempPdfCell.Border = 0
                            objTable.AddCell(TempPdfCell)
                        Else
                            objPdfCell.AddElement(objParagraph)
                        End If
                    End If
                End If
            Next


            If objTable IsNot Nothing Then objPdfCell.AddElement(objTable)
            objPdfCell = CellAlignment(objPdfCell, MyDataRow("CellAlignment"))
            objPdfCell.Border = MyDataRow("CellBorder")

            If New Padding(MyDataRow("CellPadding")).All Then
                objPdfCell.PaddingLeft = MyDataRow("CellPadding").ToString.Split(",")(0)
                objPdfCell.PaddingTop = MyDataRow("CellPadding").ToString.Split(",")(1)
                objPdfCell.PaddingRight = MyDataRow("CellPadding").ToString.Split(",")(2)
                objPdfCell.PaddingBottom = MyDataRow("CellPadding").ToString.Split(",")(3)
            End If

            If objTable IsNot Nothing Then
                objPdfCell.FixedHeight = objTable.TotalHeight
            Else
                If MyDataRow("CellHeight").ToString <> "0" Then
                    objPdfCell.FixedHeight = MyDataRow("CellHeight")
                End If
            End If

            objPdfCell.BackgroundColor = New BaseColor(Color.FromName(MyDataRow("CellBgColor")))

            If MyDataRow("ColSpan") > 0 Then objPdfCell.Colspan = Val(MyDataRow("ColSpan"))
            If MyDataRow("RowSpan") > 0 Then objPdfCell.Rowspan = Val(MyDataRow("RowSpan"))
        Catch ex As Exception
            objPdfCell = Nothing
        End Try
        Return objPdfCell
    End Function

    ''' <summary>
    ''' Converts a Report_Sections value to its short section code. A value not listed gives an
    ''' empty string.
    ''' </summary>
    Public Function GetReportSection(ByVal intSection As Integer) As String
        Dim strSection As String = String.Empty
        If intSection = Report_Sections.Page_Header Then strSection = "PH"
        If intSection = Report_Sections.Page_Header_Left Then strSection = "PHL"
        If intSection = Report_Sections.Page_Header_Right Then strSection = "PHR"
        If intSection = Report_Sections.Report_Header Then strSection = "RH"
        If intSection = Report_Sections.Details Then strSection = "DS"
        If intSection = Report_Sections.Report_Footer Then strSection = "RF"
        If intSection = Report_Sections.Page_Footer Then strSection = "PF"
        Return strSection
    End Function

    ''' <summary>
    ''' Maps only the exact values 0, 1, 2, 4, 8 and 15. A combination such as 3, top plus bottom,
    ''' falls back to NO_BORDER.
    ''' </summary>
    Public Function GetEnumCellBorder(ByVal CellBorder As Integer) As Cell_Border
        Dim objCellBorder As Cell_Border = Cell_Border.NO_BORDER

        If CellBorder = 0 Then
            objCellBorder = Cell_Border.NO_BORDER
        End If

        If CellBorder = 1 Then
            objCellBorder = Cell_Border.TOP_BORDER
        End If

        If CellBorder = 2 Then
            objCellBorder = Cell_Border.BOTTOM_BORDER
        End If

        If CellBorder = 4 Then
            objCellBorder = Cell_Border.LEFT_BORDER
        End If

        If CellBorder = 8 Then
            objCellBorder = Cell_Border.RIGHT_BORDER
        End If

        If CellBorder = 15 Then
            objCellBorder = Cell_Border.BOX
        End If

        Return objCellBorder
    End Function

    ''' <summary>
    ''' "T", "B" and "BS" map directly. Any other string, including an empty one, gives Top_Summary.
    ''' </summary>
    Public Function GetEnumSummaryDisplay(ByVal SummaryDisplay As String) As Summary_Display
        If SummaryDisplay = "T" Then
            Return Summary_Display.Top
        ElseIf SummaryDisplay = "B" Then
            Return Summary_Display.Bottom
        ElseIf SummaryDisplay = "BS" Then
            Return Summary_Display.Bottom_Summary
        Else
            Return Summary_Display.Top_Summary
        End If
    End Function

    ''' <summary>
    ''' Returns the iText page size for a setting name. Matching is exact and case-sensitive, and
    ''' unknown names give A4. Each test runs even after a match, so only the last matching line
    ''' decides the result.
    ''' </summary>
    Public Function GetPaperSize(ByVal strPaperSize As String) As Rectangle
        GetPaperSize = PageSize.A4
        If strPaperSize = "_11X17" Then GetPaperSize = PageSize._11X17
        If strPaperSize = "A0" Then GetPaperSize = PageSize.A0
        If strPaperSize = "A1" Then GetPaperSize = PageSize.A1
        If strPaperSize = "A10" Then GetPaperSize = PageSize.A10
        If strPaperSize = "A2" Then GetPaperSize = PageSize.A2
        If strPaperSize = "A3" Then GetPaperSize = PageSize.A3
        If strPaperSize = "A4" Then GetPaperSize = PageSize.A4
        If strPaperSize = "A5" Then GetPaperSize = PageSize.A5
        If strPaperSize = "A6" Then GetPaperSize = PageSize.A6
        If strPaperSize = "A7" Then GetPaperSize = PageSize.A7
        If strPaperSize = "A8" Then GetPaperSize = PageSize.A8
        If strPaperSize = "A9" Then GetPaperSize = PageSize.A9
        ' Rectangle takes width and then height in points, so these custom sizes are portrait.
        If strPaperSize = "ARCH_A" Then GetPaperSize = New Rectangle(648, 864)
        If strPaperSize = "ARCH_B" Then GetPaperSize = New Rectangle(864, 1296)
        If strPaperSize = "ARCH_C" Then GetPaperSize = New Rectangle(1296, 1728)
        If strPaperSize = "ARCH_D" Then GetPaperSize = New Rectangle(1728, 2592)
        If strPaperSize = "ARCH_E" Then GetPaperSize = New Rectangle(2592, 3456)
        If strPaperSize = "B0" Then GetPaperSize = PageSize.B0
        If strPaperSize = "B1" Then GetPaperSize = PageSize.B1
        If strPaperSize = "B10" Then GetPaperSize = PageSize.B10
        If strPaperSize = "B2" Then GetPaperSize = PageSize.B2
        If strPaperSize = "B3" Then GetPaperSize = PageSize.B3
        If strPaperSize = "B4" Then GetPaperSize = PageSize.B4
        If strPaperSize = "B5" Then GetPaperSize = PageSize.B5
        If strPaperSize = "B6" Then GetPaperSize = PageSize.B6
        If strPaperSize = "B7" Then GetPaperSize = PageSize.B7
        If strPaperSize = "B8" Then GetPaperSize = PageSize.B8
        If strPaperSize = "B9" Then GetPaperSize = PageSize.B9
        If strPaperSize = "CROWN_OCTAVO" Then GetPaperSize = New Rectangle(348, 527)
        If strPaperSize = "CROWN_QUARTO" Then GetPaperSize = New Rectangle(535, 697)
        If strPaperSize = "DEMY_OCTAVO" Then GetPaperSize = New Rectangle(391, 612)
        If strPaperSize = "DEMY_QUARTO" Then GetPaperSize = New Rectangle(620, 782)
        If strPaperSize = "EXECUTIVE" Then GetPaperSize = PageSize.EXECUTIVE
        If strPaperSize = "FLSA" Then GetPaperSize = PageSize.FLSA
        If strPaperSize = "FLSE" Then GetPaperSize = PageSize.FLSE
        If strPaperSize = "HALFLETTER" Then GetPaperSize = PageSize.HALFLETTER
        If strPaperSize = "LEDGER" Then GetPaperSize = PageSize.LEDGER
        If strPaperSize = "LEGAL" Then GetPaperSize = PageSize.LEGAL
        If strPaperSize = "LETTER" Then GetPaperSize = PageSize.LETTER
        If strPaperSize = "NOTE" Then GetPaperSize = PageSize.NOTE
    End Function

    ''' <summary>
    ''' Only "D" selects a user-defined width; every other value is Auto.
    ''' </summary>
    Public Function GetEnumTableWidthType(ByVal TableWidthType As String) As Table_Width_Type
        If TableWidthType = "D" Then
            Return Table_Width_Type.User_Defined
        Else
            Return Table_Width_Type.Auto
        End If
    End Function

    ''' <summary>
    ''' Writes a message to two logs and never throws to the caller. The first is PdfReport\Log.txt
    ''' in the web application. Outside a web request HttpContext.Current is Nothing, and the inner
    ''' Catch skips that log.
    ''' </summary>
    Public Sub WriteErrorLogFile(ByVal strMsg As String)
        Dim w As StreamWriter
        Dim LogFile As String
        Try
            Try
                Dim strPath As String = HttpContext.Current.Server.MapPath("~\PdfReport\Log.txt")

                If File.Exists(strPath) Then
                    w = File.AppendText(strPath)
                Else
                    w = File.CreateText(strPath)
                End If
                w.WriteLine(strMsg)
                w.Close()
            Catch ex As Exception

            End Try

            'Write Error Log Based on every PDF...
            If pdfPath = String.Empty OrElse pdfPath Is Nothing Then pdfPath = CreatePDFFileName(Nothing)

            If pdfPath IsNot Nothing AndAlso pdfPath <> String.Empty Then
                ' The second log sits beside the PDF with the same name and a .txt extension, and
                ' the message is written in upper case.
                LogFile = pdfPath.ToString.Replace(".pdf", ".txt")
            End If

            If File.Exists(LogFile) Then
                w = File.AppendText(LogFile)
            Else
                w = File.CreateText(LogFile)
            End If
            w.WriteLine(strMsg.ToUpper)
            w.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends an entry with time, section and message to a daily file, ErrorLog_yyyyMMdd.xml. The
    ''' file is first created with an empty ErrorLog root so XDocument.Load has a root to add to.
    ''' </summary>
    Public Sub WriteErrorLogFileXml_Backup(ByVal strMsg As String, ByVal strSection As String)
        Dim objXmlWriter As System.Xml.XmlWriter = Nothing
        Try
            If Not Directory.Exists(Application.StartupPath & "\PdfReport\") Then
                Directory.CreateDirectory(Application.StartupPath & "\PdfReport\")
            End If
            If Not File.Exists(Application.StartupPath & "\PdfReport\\ErrorLog_" & DateTime.Now.ToString("yyyyMMdd") & ".xml") Then
                Dim objWriterSetting As New System.Xml.XmlWriterSettings
                objWriterSetting.Indent = True
                objXmlWriter = System.Xml.XmlWriter.Create(Application.StartupPath & "\PdfReport\\ErrorLog_" & DateTime.Now.ToString("yyyyMMdd") & ".xml")
                With objXmlWriter
                    .WriteStartDocument(True)
                    .WriteStartElement("ErrorLog")
                    .WriteEndElement()
                    .WriteEndDocument()
                    .Close()
                End With
            End If
            Dim objXmlDocument As System.Xml.Linq.XDocument
            objXmlDocument = System.Xml.Linq.XDocument.Load(Application.StartupPath & "\PdfReport\\ErrorLog_" & DateTime.Now.ToString("yyyyMMdd") & ".xml")

            Dim objElement As System.Xml.Linq.XElement
            objElement = New System.Xml.Linq.XElement("ErrorLogFile")
            objElement.Add(New System.Xml.Linq.XElement("LogDateTime", TranslateDateTime(Now)))
            objElement.Add(New System.Xml.Linq.XElement("Section", strSection))
            objElement.Add(New System.Xml.Linq.XElement("Error", strMsg))

            objXmlDocument.Root.Add(objElement)
            objXmlDocument.Save(Application.StartupPath & "\PdfReport\\ErrorLog_" & DateTime.Now.ToString("yyyyMMdd") & ".xml")

            ' Find the error log file before Week....
            If File.Exists(Application.StartupPath & "\PdfReport\\ErrorLog_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml") Then
                File.Delete(Application.StartupPath & "\PdfReport\\ErrorLog_" & Now.AddDays(-7).ToString("yyyyMMdd") & ".xml")
            End If
        Catch ex As Exception

        Finally
            If objXmlWriter IsNot Nothing Then
                objXmlWriter.Dispose()
                objXmlWriter.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the schema and data of the first table of dt's DataSet to Test_Sh.xml and Test.xml,
    ''' then reads both back into a local table. dt must belong to a DataSet: dt.DataSet is used
    ''' outside the Try, so Nothing throws to the caller.
    ''' </summary>
    Public Sub XMLTODATATABLE(ByVal dt As DataTable)
        Dim ds As DataSet = New DataSet()
        ds = dt.DataSet
        Dim xmlString As String = ds.GetXml()
        Dim dtTable As DataTable = New DataTable
        Try
            ds.Tables(0).WriteXmlSchema(Application.StartupPath & "\PdfReport\\Test_Sh.xml", True)
            ds.Tables(0).WriteXml(Application.StartupPath & "\PdfReport\\Test.xml", True)
            dtTable.ReadXmlSchema(Application.StartupPath & "\PdfReport\\Test_Sh.xml")
            dtTable.ReadXml(Application.StartupPath & "\PdfReport\\Test.xml")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scratch parts shared by FormatDateTime and reset at the start of each call.
    ''' </summary>
    Dim strDate As String = String.Empty
    Dim strMonth As String = String.Empty
    Dim strYear As String = String.Empty
    Dim strHour As String = String.Empty
    Dim strMin As String = String.Empty
    Dim strSec As String = String.Empty
    Dim strChar As String = String.Empty

    ''' <summary>
    ''' The strType argument is ignored and recomputed from the format. More than three parts
    ''' separated by / space - . or : gives date and time. Otherwise a first part containing dd,
    ''' MM or a year gives date only, and anything else is treated as time only.
    ''' </summary>
    Public Function FormatDateTime(ByVal strValue As Object, Optional ByVal strDateFormat As String = "", Optional ByVal strType As String = "DTT") As String
        Dim strRetValue As String = String.Empty
        ' DBNull returns a fixed marker string instead of a formatted value.
        If IsDBNull(strValue) Then Return "NUll"
        strRetValue = TranslateDateTime(strValue)
        strValue = TranslateDateTime(strValue)

        dtValue = CDate(strValue)
        ' Example: "dd/MM/yyyy HH:mm:ss" splits into six parts, so date and time are both used.
        ' "HH:mm:ss" gives three parts whose first holds no date token, so it is time only. An
        ' empty format yields one empty part and is also treated as time only.
        strSplit = strDateFormat.Split("/", " ", "-", ".", ":")
        If strSplit.Length > 3 Then
            strType = "DTT"
        Else
            ' InStr returns a position, or zero when the token is absent. Or-ing the positions
            ' gives a non-zero, true result when any token appears.
            If InStr(strSplit(0), "DD") Or InStr(strSplit(0), "dd") Or InStr(strSplit(0), "MM") Or InStr(strSplit(0), "y") Or InStr(strSplit(0), "Y") Then
                strType = "DT"
            Else
                strType = "TT"
            End If
        End If


        strChar = String.Empty
        strDate = String.Empty
        strMonth = String.Empty
        strYear = String.Empty
        strHour = String.Empty
        strMin = String.Empty
        strSec = String.Empty
        strRetValue = String.Empty

        ' Later checks override earlier ones, so a format containing both "/" and a space uses the
        ' space.
        If strDateFormat.ToString.Contains("/") Then
            strChar = "/"
        End If
        If strDateFormat.ToString.Contains("-") Then
            strChar = "-"
        End If
        If strDateFormat.ToString.Contains(".") Then
            strChar = "."
        End If
        If strDateFormat.ToString.Contains(" ") Then
            strChar = " "
        End If

        Dim strDtValue As String
        If strType = "DT" Or strType = "DTT" Or strType = "DTS" Then
            ' Day and month are padded to two digits, so day 5 and month 3 become "05" and "03".
            ' The date is rebuilt year first with the chosen separator and re-parsed by CDate
            ' below.
            If dtValue.Day.ToString.Length < 2 Then strDate = "0"
            strDate = strDate + dtValue.Day.ToString

            If dtValue.Month.ToString.Length < 2 Then strMonth = "0"
            strMonth = strMonth + dtValue.Month.ToString

            strYear = dtValue.Year.ToString
            strDtValue = strYear & strChar & strMonth & strChar & strDate
        End If

        Dim strTmValue As String
        If strType = "TT" Or strType = "DTT" Or strType = "DTS" Then
            ' Hours, minutes and seconds are padded the same way, giving for example "07:04:09".
            If dtValue.Hour.ToString.Length < 2 Then strHour = "0"
            strHour = strHour + dtValue.Hour.ToString

            If dtValue.Minute.ToString.Length < 2 Then strMin = "0"
            strMin = strMin + dtValue.Minute.ToString

            If dtValue.Second.ToString.Length < 2 Then strSec = "0"
            strSec = strSec + dtValue.Second.ToString

            strTmValue = strHour & ":" & strMin & ":" & strSec
        End If

        If strType = "DT" Then
            strRetValue = CDate(strDtValue).ToString(strDateFormat, CultureInfo.InvariantCulture)
        ElseIf strType = "TT" Then
            ' Only these formats are re-rendered. Any other time-only format, including an empty
            ' one, returns the padded 24-hour "HH:mm:ss" text.
            If strDateFormat = "HH:mm:ss" Then
                strTmValue = CDate(strTmValue).ToString("HH:mm:ss")
            ElseIf strDateFormat = "HH:mm" Then
                strTmValue = CDate(strTmValue).ToString("HH:mm")
            ElseIf strDateFormat = "hh:mm:ss" Then
                ' The 12-hour formats get an invariant AM or PM suffix, so hour 14, minute 30 with
                ' "hh:mm" gives "02:30 PM".
                strTmValue = CDate(strTmValue).ToString("hh:mm:ss tt", CultureInfo.InvariantCulture)
            ElseIf strDateFormat = "hh:mm" Then
                strTmValue = CDate(strTmValue).ToString("hh:mm tt", CultureInfo.InvariantCulture)
            ElseIf strDateFormat = "HHmm" Then
                strTmValue = CDate(strTmValue).ToString("HHmm", CultureInfo.InvariantCulture)
            ElseIf strDateFormat = "HHmmss" Then
                strTmValue = CDate(strTmValue).ToString("HHmmss", CultureInfo.InvariantCulture)
            ElseIf strDateFormat = "hhmm" Then
                strTmValue = CDate(strTmValue).ToString("hhmm tt", CultureInfo.InvariantCulture)
            ElseIf strDateFormat = "hhmmss" Then
                strTmValue = CDate(strTmValue).ToString("hhmmss tt", CultureInfo.InvariantCulture)
            End If

            strRetValue = strTmValue
        Else
            ' Date and time parts are joined, parsed again and rendered with the caller's format
            ' in the invariant culture.
            strRetValue = CDate(strDtValue & " " & strTmValue).ToString(strDateFormat, CultureInfo.InvariantCulture)
        End If

        FormatDateTime = strRetValue
    End Function

    ''' <summary>
    ''' Reads one column by index as strings; DBNull cells become Nothing.
    ''' </summary>
    Public Function ColumnToStringArray(ByVal dataTable As DataTable, ByVal columnIndex As Integer) As String()
        Dim columnArray = From row In dataTable Let autoComplete = row.Field(Of String)(columnIndex) Select autoComplete

        ColumnToStringArray = columnArray.ToArray()
    End Function

    Public Function ColumnToDateTimeArray(ByVal dataTable As DataTable, ByVal columnIndex As Integer) As DateTime()
        Try
            ' DBNull or a non-date value throws here. The Catch swallows it, so the function
            ' returns Nothing.
            Dim columnArray = From row In dataTable Let autoComplete = row.Field(Of DateTime)(columnIndex) Select autoComplete
            ColumnToDateTimeArray = columnArray.ToArray()
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Identical to ColumnToStringArray: the column must already hold strings, and values come back
    ''' as text, not numbers.
    ''' </summary>
    Public Function ColumnToNumberArray(ByVal dataTable As DataTable, ByVal columnIndex As Integer) As String()
        Dim columnArray = From row In dataTable Let autoComplete = row.Field(Of String)(columnIndex) Select autoComplete
        ColumnToNumberArray = columnArray.ToArray()
    End Function

    ''' <summary>
    ''' Parses with the current culture and returns 0 for text that does not parse.
    ''' </summary>
    Public Function DoubleConverter(ByVal text As String) As Double
        Dim convertedValue As Double = 0
        Double.TryParse(text, convertedValue)
        Return convertedValue
    End Function

    ''' <summary>
    ''' Splits the gap between two times into whole years, months and days by calendar, with hours
    ''' and minutes taken from the total span. Argument order does not matter because the later time
    ''' is moved into d1.
    ''' </summary>
    Public Sub TimeSpanToDateParts(ByVal d1 As DateTime, ByVal d2 As DateTime, ByRef years As Integer, ByRef months As Integer, ByRef days As Integer, ByRef hours As Integer, ByRef minutes As Integer)
        'Ensure d1 is greater than d2
        If d1.CompareTo(d2) < 0 Then
            Dim t As DateTime = d2
            d2 = d1
            d1 = t
        End If

        'get timespan
        Dim span = d1 - d2

        ' first, get the number of months
        months = 12 * (d1.Year - d2.Year) + (d1.Month - d2.Month)

        ' Calendar month difference is one too many when d1's day or time is earlier than d2's.
        ' For example, d2 on day 20 and d1 on day 10 two months later: d2 plus 2 months passes d1,
        ' so months drops to 1. The half-second margin lets times within half a second of the
        ' boundary still count as a full month.
        Dim boundary = d2.AddMonths(months).AddMilliseconds(-500)
        If d1.CompareTo(boundary) <= 0 Then
            months -= 1
        End If

        ' get years
        years = months \ 12
        months = months - (years * 12)

        ' get the number of days
        If months = 0 AndAlso years = 0 Then
            ' Days are counted from d2 moved forward by the whole years and months. When both are
            ' 0 this is simply the span's days.
            days = span.Days
        Else
            days = (d1 - d2.AddMonths(years * 12 + months)).Days
        End If
        ' Get the time difference
        hours = span.Hours
        minutes = span.Minutes
    End Sub

    ''' <summary>
    ''' Reports CurrentRecord as a rounded percentage of TotalRecord, for example 37 of 120 is
    ''' 30.83, reported as 31. A zero total overflows CLng, and the Catch ignores it along with any
    ''' error from ReportProgress.
    ''' </summary>
    Public Sub UpdateProgressBar(ByVal CurrentRecord As Long, ByVal TotalRecord As Long, ByVal objBackgroundWorker As BackgroundWorker)
        If objBackgroundWorker Is Nothing Then Exit Sub
        Try
            lngProgress = CLng(CurrentRecord / TotalRecord * 100)
            objBackgroundWorker.ReportProgress(CInt(lngProgress))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The condition string is a list of pairs separated by "^", each written "from|to", for
    ''' example "1|On^0|Off". Data exactly equal to a "from" returns its "to", so "0" gives "Off".
    ''' Data with no match comes back unchanged. A matched pair that has no "|" throws, and the
    ''' Catch then also returns the original data.
    ''' </summary>
    Private Function ReplaceCondition(ByVal strReplaceCondtion As String, ByVal strData As String) As String
        Try
            Dim strManyReplacement() As String = Nothing
            Dim strValueReplacement() As String = Nothing
            Dim strValue As String = String.Empty

            strValue = strData
            strManyReplacement = strReplaceCondtion.ToString.Split("^")
            For intCnt As Integer = 0 To strManyReplacement.Length - 1
                strValueReplacement = strManyReplacement(intCnt).Split("|")
                If strData = strValueReplacement(0) Then
                    strValue = strValueReplacement(1)
                    Exit For
                End If
            Next
            Return strValue
        Catch ex As Exception
            Return strData
        End Try
    End Function

    ''' <summary>
    ''' Uses the DataColumn expression engine: input goes into a column named Condition, and formula
    ''' is evaluated as a computed column of type K. For example, formula "IIF(Condition &gt; 5,
    ''' 'High', 'Low')" with input 7 gives "High". Any error is logged and the default of K is
    ''' returned.
    ''' </summary>
    Public Function EvaluateExpression(Of T, K)(ByVal input As T, ByVal formula As String) As K
        Try
            Dim currentEvaluateColumn As New DataColumn
            With currentEvaluateColumn
                .DataType = GetType(T)
                .ColumnName = "Condition"
            End With

            Dim currentEvaluatedColumn As New DataColumn
            With currentEvaluatedColumn
                .DataType = GetType(K)
                .ColumnName = "Expression"
                .Expression = formula
            End With

            Dim dt As New DataTable
            With dt.Columns
                .Add(currentEvaluateColumn)
                .Add(currentEvaluatedColumn)
            End With

            Dim rowWithCurrentValues As DataRow = dt.NewRow()
            rowWithCurrentValues.SetField("Condition", input)
            dt.Rows.Add(rowWithCurrentValues)

            Return rowWithCurrentValues.Field(Of K)("Expression")
        Catch ex As Exception
            WriteErrorLogFile("EvaluateExpression" & vbCrLf & ex.Message)
            Return Nothing
        End Try
    End Function

    Public Function Evaluate(ByVal input As String) As Double
        ' Wrapping the whole input in parentheses makes the final ")" apply every pending
        ' operator.
        input = "(" + input + ")"

        ' operator precedence
        Dim operators As Stack(Of String) = New Stack(Of String)
        ' holds values of sub expressions
        Dim values As Stack(Of Double) = New Stack(Of Double)

        ' The input is read one character at a time: digits become values, operator characters are
        ' pushed, "(" and any other character are skipped.
        For i = 0 To input.Length - 1
            Dim s As String = input.Substring(i, 1)

            If s.Equals("(") Then
            ElseIf s.Equals("+") Then
                operators.Push(s)
            ElseIf s.Equals("-") Then
                operators.Push(s)
            ElseIf s.Equals("*") Then
                operators.Push(s)
            ElseIf s.Equals("/") Then
                operators.Push(s)
            ElseIf s.Equals("sqrt") Then
                operators.Push(s)
            ElseIf s.Equals(")") Then
                ' Each ")" pops and applies every pending operator, including those from enclosing
                ' parentheses, from the last pushed to the first. For "2+3*4", 3*4 gives 12 and
                ' then 2+12 gives 14.
                For j As Integer = operators.Count To 1 Step -1
                    Dim op As String = operators.Pop()
                    Dim v As Double = values.Pop()

                    If op.Equals("+") Then
                        v = values.Pop() + v
                    ElseIf op.Equals("-") Then
                        v = values.Pop() - v
                    ElseIf op.Equals("*") Then
                        v = values.Pop() * v
                    ElseIf op.Equals("/") Then
                        v = values.Pop() / v
                    ElseIf op.Equals("sqrt") Then
                        v = Math.Sqrt(v)
                    End If

                    values.Push(v)
                Next
            Else
                If IsNumeric(s) Then
                    values.Push(Double.Parse(s))
                End If
            End If
        Next

        ' The last remaining value is the result; an input with no digits makes this Pop throw.
        Return values.Pop()
    End Function

    Public Function CustomQuery(ByVal strCustomQuery As String) As String
        ' Replaces each placeholder with a value from the first row of ReportFormDataTable.
        ' Matching is case-sensitive, every referenced column must exist, and the result is also
        ' left in the shared strQuery.
        strQuery = strCustomQuery
        ' Date placeholders go through TranslateDateTime and text placeholders through
        ' ReplaceStr1. Both are wrapped in single quotes so they drop into SQL as literals.
        strQuery = strQuery.Replace("{FromDateTime}", "'" & TranslateDateTime(ReportFormDataTable.Rows(0)("FromDateTime")) & "'")
        strQuery = strQuery.Replace("{ToDateTime}", "'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ToDateTime")) & "'")

        strQuery = strQuery.Replace("{ReportType}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ReportType")) & "'")
        strQuery = strQuery.Replace("{ReportName}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ReportName")) & "'")
        strQuery = strQuery.Replace("{ReportCode}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ReportCode")) & "'")
        strQuery = strQuery.Replace("{Unit_Name}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Unit_Name")) & "'")
        strQuery = strQuery.Replace("{Unit_Code}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Unit_Code")) & "'")
        strQuery = strQuery.Replace("{Unit_Desc}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Unit_Desc")) & "'")
        strQuery = strQuery.Replace("{Sub_Unit_Name}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Sub_Unit_Name")) & "'")
        strQuery = strQuery.Replace("{Sub_Unit_Code}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Sub_Unit_Code")) & "'")
        strQuery = strQuery.Replace("{Sub_Unit_Desc}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("Sub_Unit_Desc")) & "'")
        strQuery = strQuery.Replace("{ProductName}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ProductName")) & "'")
        strQuery = strQuery.Replace("{ProductCode}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ProductCode")) & "'")
        strQuery = strQuery.Replace("{BatchNo}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("BatchNo")) & "'")
        strQuery = strQuery.Replace("{BatchId}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("BatchId")) & "'")
        strQuery = strQuery.Replace("{AddOn1}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn1")) & "'")
        strQuery = strQuery.Replace("{AddOn2}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn2")) & "'")
        strQuery = strQuery.Replace("{AddOn3}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn3")) & "'")
        strQuery = strQuery.Replace("{AddOn4}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn4")) & "'")
        strQuery = strQuery.Replace("{AddOn5}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn5")) & "'")
        strQuery = strQuery.Replace("{AddOn6}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn6")) & "'")
        strQuery = strQuery.Replace("{AddOn7}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("AddOn7")) & "'")
        strQuery = strQuery.Replace("{ShiftName}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("ShiftName")) & "'")
        strQuery = strQuery.Replace("{ShiftStartTime}", "'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftStartTime")) & "'")
        strQuery = strQuery.Replace("{ShiftEndTime}", "'" & TranslateDateTime(ReportFormDataTable.Rows(0)("ShiftEndTime")) & "'")

        ' The log interval is inserted without quotes, as a number.
        strQuery = strQuery.Replace("{LI}", modDeclaration.intLogInterval)

        strQuery = strQuery.Replace("{BatchStartTime}", "'" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchStartTime")) & "'")
        strQuery = strQuery.Replace("{BatchEndTime}", "'" & TranslateDateTime(ReportFormDataTable.Rows(0)("BatchEndTime")) & "'")

        strQuery = strQuery.Replace("{LotNo}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("LotNo")) & "'")
        strQuery = strQuery.Replace("{LotId}", "'" & ReplaceStr1(ReportFormDataTable.Rows(0)("LotId")) & "'")

        Return strQuery
    End Function

    ''' <summary>
    ''' Places a data table either inside a horizontal table or in an indented paragraph added to
    ''' the document. The indents come from shared percentages of the usable page width.
    ''' </summary>
    Public Sub IndentTable(ByVal pdfDoc As iTextSharp.text.Document, ByVal objDataTable As PdfPTable, ByVal objHorizontalTable As PdfPTable)
        objParagraph = New Paragraph

        ' Converts a percentage into points of usable width. For example, page width 600 with
        ' margins of 50 each leaves 500, and 10 becomes 50. The result overwrites the shared
        ' field, which then holds points rather than a percentage.
        If IndentationLeft > 0 Then IndentationLeft = (pdfDoc.PageSize.Width - pdfDoc.LeftMargin - pdfDoc.RightMargin) * (IndentationLeft / 100)
        If IndentationRight > 0 Then IndentationRight = (pdfDoc.PageSize.Width - pdfDoc.LeftMargin - pdfDoc.RightMargin) * (IndentationRight / 100)

        If IndentationLeft > 0 Then
            ' Adds 5 extra points beyond the computed indent.
            objParagraph.IndentationLeft = IndentationLeft + 5
        End If

        If IndentationRight > 0 Then
            objParagraph.IndentationRight = IndentationRight + 5
        End If

        objParagraph.Add(objDataTable)

        ' With a horizontal table the data table becomes one of its cells and the indented
        ' paragraph is not used. Otherwise the paragraph goes straight into the document.
        If objHorizontalTable IsNot Nothing Then
            objHorizontalTable.AddCell(objDataTable)

        Else
            pdfDoc.Add(objParagraph)
        End If
    End Sub

End Module
