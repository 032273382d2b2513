' Draws report-defined tables onto every page of an iTextSharp document as a page event handler.
' The constructor filters the shared report DataTables by report id into the sections 'PH', 'PF',
' 'PHL' and 'PHR', and builds each table's tag and formula data once. OnOpenDocument creates the
' page-number template, and OnEndPage lays out every section on each page through a new
' clsiTextSharpClass. OnCloseDocument then writes the page number into that template.
' OnOpenDocument must run before the first OnEndPage, because PageNoTemplate is passed to every
' clsiTextSharpClass.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.HttpContext
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.ComponentModel
Imports AldeBex_Functions.modGeneralFunctions
Imports System.Drawing

''' <summary>
''' Inheriting PdfPageEventHelper lets the writer call the overridden On*Document and On*Page
''' methods; the other events keep the helper's empty behaviour.
''' </summary>
Public Class clsPageHeader
    Inherits PdfPageEventHelper
    Dim headerTemplate As PdfTemplate
    Dim footerTemplate As PdfTemplate
    Dim leftTemplate As PdfTemplate
    Dim ReportDisplayFormat As String
    Dim _header As String    'Header Text Provided

    ''' <summary>
    ''' Every Select filter in the constructor and every clsiTextSharpClass built in OnEndPage is
    ''' keyed on this value.
    ''' </summary>
    Dim ReportId As Long 'Reference To Report Id 

    'Report Variables
    Dim MyReports As DataTable
    ''' <summary>
    ''' Rows for the 'PH' section, sorted by TableSrNo; this order is the top-to-bottom drawing
    ''' order in OnEndPage.
    ''' </summary>
    Dim MyReports_Tables As DataTable
    Dim MyReports_Tables_Cells As DataTable
    Dim MyReports_Tables_Cells_Controls As DataTable
    Dim MyTableDataTable, MyFormulaDataTable As DataTable

    ''' <summary>
    ''' Rows for the 'PF' section; OnEndPage walks them from last to first, so the last row is drawn
    ''' lowest on the page.
    ''' </summary>
    Dim MyFooterReports_Tables As DataTable
    Dim MyDataTable_1 As DataTable
    Dim MyDataTable_2 As DataTable
    Dim MyDataTable_3 As DataTable
    Dim MyDataTable_4 As DataTable
    Dim MyTempDataTable As DataTable

    Dim forIndex, forIndex1 As Integer
    Dim IndentationLeftRightValue As Integer

    Dim HeaderTable As PdfPTable
    Dim FooterTable As PdfPTable
    Dim LeftTable As PdfPTable
    Dim RightTable As PdfPTable


    Dim dblTableWidth() As Single
    Dim objPdfCell As PdfPCell
    Dim objPhrase As Phrase
    Dim objParagraph As Paragraph
    Dim objTable As PdfPTable
    Dim TempPdfCell As PdfPCell

    Dim strPhraseText As String
    Dim document As Document
    Dim cb As PdfContentByte
    Dim bf As BaseFont
    ''' <summary>
    ''' Fallback font for the page number, used in OnCloseDocument when PageNumberFonts has no
    ''' BaseFont of its own.
    ''' </summary>
    Dim bfPageNo As BaseFont = BaseFont.CreateFont(BaseFont.TIMES_ROMAN, BaseFont.CP1252, BaseFont.EMBEDDED)
    ''' <summary>
    ''' Created once in OnOpenDocument and filled only at close, so every page that placed it shows
    ''' the same text.
    ''' </summary>
    Dim PageNoTemplate As PdfTemplate
    Dim objItextSharp As clsiTextSharpClass
    Dim objBackgroundWorker As BackgroundWorker
    ''' <summary>
    ''' The tag and formula arrays for each section are parallel to that section's table rows:
    ''' element i belongs to row i and is passed to CreateTable(i, ...) on every page.
    ''' </summary>
    Dim MyFooterTagDataTable() As DataTable
    Dim MyFooterFormulaDataTable() As DataTable
    Dim MyHeaderTagDataTable() As DataTable
    Dim MyHeaderFormulaDataTable() As DataTable

    Dim MyLeftTagDataTable() As DataTable
    Dim MyLeftFormulaDataTable() As DataTable
    Dim MyRightTagDataTable() As DataTable
    Dim MyRightFormulaDataTable() As DataTable
    Dim MyLeft_Tables As DataTable
    Dim MyRight_Tables As DataTable
    ''' <summary>
    ''' Reset on each page to the summed TotalHeight of the 'PH' tables (spacing excluded); the left
    ''' and right panels start below it.
    ''' </summary>
    Dim HeaderTableHeight As Single
    Dim MyLeft_DataRow() As DataRow
    Dim MyRight_DataRow() As DataRow
    Dim MyFooterReports_DataRow() As DataRow
    ''' <summary>
    ''' Typed as Object, so TableDataTable is resolved late-bound on whichever class was assigned.
    ''' </summary>
    Dim objclsCreateReport As Object
    Public Sub New(ByVal lngReportId As Long, ByVal ReportDisplayFormat As String, ByVal BackgroundWorker1 As BackgroundWorker)
        WriteErrorLogFileXml("Report Processing", String.Empty, "Page Header Initializing Started", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
        ' A non-empty result from CheckApplicationVersion selects clsCreateReport_1_1, but only
        ' the 'PH' tables use it, because each later section replaces it with a plain
        ' clsCreateReport.
        If CheckApplicationVersion("1.1.0.0") <> String.Empty Then
            objclsCreateReport = New clsCreateReport_1_1
        Else
            objclsCreateReport = New clsCreateReport
        End If

        iTextSharp.text.FontFactory.RegisterDirectories()
        objBackgroundWorker = BackgroundWorker1
        ReportId = lngReportId
        Me.ReportDisplayFormat = ReportDisplayFormat
        ' This line has no Try. CopyToDataTable throws on an empty row set, so a ReportId with no
        ' row in Reports_DT stops the constructor here.
        MyReports = Reports_DT.Select("ReportId=" & ReportId).CopyToDataTable
        WriteErrorLogFile("PRINT PAGE HEADER!")

        Try
            ' Empty Catch: when the report has no cells, the field keeps its previous value,
            ' Nothing for a new instance.
            MyReports_Tables_Cells = Reports_Tables_Cells_DT.Select("ReportId=" & ReportId, "RowNo,ColumnNo").CopyToDataTable
        Catch ex As Exception

        End Try
        Try
            MyReports_Tables_Cells_Controls = Reports_Tables_Cells_Controls_DT.Select("ReportId=" & ReportId).CopyToDataTable
        Catch ex As Exception

        End Try

        Try

            Try
                ' Cells and controls are filtered only by ReportId, but section tables also need a
                ' ReportSection code and are ordered by TableSrNo, the order in which they are
                ' stacked on the page.
                MyReports_Tables = Reports_Tables_DT.Select("ReportId=" & ReportId & " AND ReportSection='PH'", "TableSrNo").CopyToDataTable

            Catch ex As Exception
                MyReports_Tables = Nothing
            End Try

            Try
                ' The Length check avoids the exception CopyToDataTable raises on zero rows, so a
                ' report without this section leaves the field Nothing and OnEndPage skips it.
                MyFooterReports_DataRow = Reports_Tables_DT.Select("ReportId=" & ReportId & " AND ReportSection='PF'", "TableSrNo")
                If MyFooterReports_DataRow.Length > 0 Then
                    MyFooterReports_Tables = MyFooterReports_DataRow.CopyToDataTable
                End If
            Catch ex As Exception
                MyFooterReports_Tables = Nothing
            End Try

            Try
                MyLeft_DataRow = Reports_Tables_DT.Select("ReportId=" & ReportId & " AND ReportSection='PHL'", "TableSrNo")
                If MyLeft_DataRow.Length > 0 Then
                    MyLeft_Tables = MyLeft_DataRow.CopyToDataTable
                End If

            Catch ex As Exception
                MyLeft_Tables = Nothing
            End Try
            Try
                MyRight_DataRow = Reports_Tables_DT.Select("ReportId=" & ReportId & " AND ReportSection='PHR'", "TableSrNo")
                If MyRight_DataRow.Length > 0 Then
                    MyRight_Tables = MyRight_DataRow.CopyToDataTable
                End If
            Catch ex As Exception
                MyRight_Tables = Nothing
            End Try

            Dim i As Integer
            ' An exception anywhere in these loops jumps to the outer empty Catch and skips all
            ' later sections. One case is a missing MyReports_Tables_Cells, which makes Compute
            ' fail in the left or right loop.
            If Not MyReports_Tables Is Nothing Then
                ' ReDim takes an upper bound, so each array gets Count + 1 slots, and only indices
                ' 0 through Count - 1 are filled.
                ReDim MyHeaderTagDataTable(MyReports_Tables.Rows.Count)
                ReDim MyHeaderFormulaDataTable(MyReports_Tables.Rows.Count)
                For i = 0 To MyReports_Tables.Rows.Count - 1
                    MyHeaderFormulaDataTable(i) = objclsCreateReport.TableDataTable(MyReports_Tables.Rows(i)("TableId"), "Formula")
                    ' The same TableDataTable call is made twice per table: once with "Formula"
                    ' and once with the row's own TableType.
                    MyHeaderTagDataTable(i) = objclsCreateReport.TableDataTable(MyReports_Tables.Rows(i)("TableId"), MyReports_Tables.Rows(i)("TableType"))
                Next
            End If
            If Not MyFooterReports_Tables Is Nothing Then
                objclsCreateReport = Nothing
                ReDim MyFooterTagDataTable(MyFooterReports_Tables.Rows.Count)
                ReDim MyFooterFormulaDataTable(MyFooterReports_Tables.Rows.Count)
                objclsCreateReport = New clsCreateReport
                For i = 0 To MyFooterReports_Tables.Rows.Count - 1
                    MyFooterFormulaDataTable(i) = objclsCreateReport.TableDataTable(MyFooterReports_Tables.Rows(i)("TableId"), "Formula")
                    MyFooterTagDataTable(i) = objclsCreateReport.TableDataTable(MyFooterReports_Tables.Rows(i)("TableId"), MyFooterReports_Tables.Rows(i)("TableType"))
                Next
            End If
            If Not MyLeft_Tables Is Nothing Then
                objclsCreateReport = Nothing
                ReDim MyLeftTagDataTable(MyLeft_Tables.Rows.Count)
                ReDim MyLeftFormulaDataTable(MyLeft_Tables.Rows.Count)
                objclsCreateReport = New clsCreateReport
                For i = 0 To MyLeft_Tables.Rows.Count - 1
                    MyLeftFormulaDataTable(i) = objclsCreateReport.TableDataTable(MyLeft_Tables.Rows(i)("TableId"), "Formula")
                    MyLeftTagDataTable(i) = objclsCreateReport.TableDataTable(MyLeft_Tables.Rows(i)("TableId"), MyLeft_Tables.Rows(i)("TableType"))
                    ' IndentationLeft is kept as the widest CellWidth among the left panel tables
                    ' and is only ever raised here. If a table has no cells, Compute gives DBNull,
                    ' which Val reads as 0.
                    IndentationLeftRightValue = Val(MyReports_Tables_Cells.Compute("Max(CellWidth)", "TableId=" & MyLeft_Tables.Rows(i)("TableId")).ToString)
                    If IndentationLeftRightValue > IndentationLeft Then
                        IndentationLeft = IndentationLeftRightValue
                    End If
                Next
            End If
            ' Works like the left panel, except that the widest cell width is kept in
            ' IndentationRight.
            If Not MyRight_Tables Is Nothing Then
                objclsCreateReport = Nothing

                ReDim MyRightTagDataTable(MyRight_Tables.Rows.Count)
                ReDim MyRightFormulaDataTable(MyRight_Tables.Rows.Count)
                objclsCreateReport = New clsCreateReport
                For i = 0 To MyRight_Tables.Rows.Count - 1
                    MyRightFormulaDataTable(i) = objclsCreateReport.TableDataTable(MyRight_Tables.Rows(i)("TableId"), "Formula")
                    MyRightTagDataTable(i) = objclsCreateReport.TableDataTable(MyRight_Tables.Rows(i)("TableId"), MyRight_Tables.Rows(i)("TableType"))
                    ' Example: a table whose cells are 80 and 120 wide yields 120. This replaces
                    ' IndentationRight only if IndentationRight is below 120.
                    IndentationLeftRightValue = Val(MyReports_Tables_Cells.Compute("Max(CellWidth)", "TableId=" & MyRight_Tables.Rows(i)("TableId")).ToString)
                    If IndentationLeftRightValue > IndentationRight Then
                        IndentationRight = IndentationLeftRightValue
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
        ' The application folder is tried first, then the web root through HttpContext when there
        ' is one. If neither file exists, the logo is left unchanged.
        If File.Exists(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg") Then
            imgLogoRight = iTextSharp.text.Image.GetInstance(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_R.jpg")
        ElseIf Current IsNot Nothing AndAlso File.Exists(Current.Server.MapPath("~\Logo\Logo_R.jpg")) Then
            imgLogoRight = iTextSharp.text.Image.GetInstance(Current.Server.MapPath("~\Logo\Logo_R.jpg"))
        End If

        If File.Exists(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_L.jpg") Then
            imgLogoLeft = iTextSharp.text.Image.GetInstance(System.Windows.Forms.Application.StartupPath & "\Logo\Logo_L.jpg")
        ElseIf Current IsNot Nothing AndAlso File.Exists(Current.Server.MapPath("~\Logo\Logo_L.jpg")) Then
            imgLogoLeft = iTextSharp.text.Image.GetInstance(Current.Server.MapPath("~\Logo\Logo_L.jpg"))
        End If

        ' The watermark font and both phrases are built once here and reused on every page in
        ' OnEndPage.
        objWaterMarkFontColor = ColorTranslator.FromHtml("DarkGray")
        objWatermarkFont = FontFactory.GetFont("Times-Roman".ToString, 50, iTextSharp.text.Font.BOLD, New iTextSharp.text.BaseColor(objWaterMarkFontColor.R, objWaterMarkFontColor.G, objWaterMarkFontColor.B))

        objWaterMarkPhrase = New Phrase("DEMO APPPLICATION", objWatermarkFont)
        objWaterMarkPhrase_DraftMode = New Phrase("DRAFT MODE", objWatermarkFont)
        FontFactory.RegisterDirectories()
        WriteErrorLogFileXml("Report Processing", String.Empty, "Page Header Initializing Completed", String.Empty, String.Empty, TranslateDateTime(Now), String.Empty)
    End Sub

    Public Overrides Sub OnStartPage(writer As PdfWriter, Mydocument As Document)
        'On before page header Start 
    End Sub
    ''' <summary>
    ''' headerTemplate, footerTemplate and leftTemplate have fixed sizes in points. PageNoTemplate
    ''' is 30 by 15, so the page number written at close has to fit in that box.
    ''' </summary>
    Public Overrides Sub OnOpenDocument(writer As PdfWriter, document As Document)
        Try
            ' A DocumentException or IOException is swallowed, which leaves the fonts and
            ' templates Nothing for later events.
            bf = BaseFont.CreateFont(BaseFont.TIMES_ROMAN, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            cb = writer.DirectContent
            headerTemplate = cb.CreateTemplate(100, 100)
            footerTemplate = cb.CreateTemplate(50, 50)
            leftTemplate = cb.CreateTemplate(50, 50)
            PageNoTemplate = writer.DirectContent.CreateTemplate(30, 15)
        Catch de As DocumentException
        Catch ioe As System.IO.IOException
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per finished page. It draws, in this order, the header tables down from the top
    ''' edge, the left and right panels below the header, the footer tables up from the bottom, an
    ''' optional watermark, and a progress update.
    ''' </summary>
    Public Overrides Sub OnEndPage(writer As PdfWriter, document As Document)
        'On before page footer end 
        MyBase.OnEndPage(writer, document)
        ' The Integer type rounds each Single position to whole points when it is assigned.
        Dim TableYPosition As Integer
        Dim YPosition_Temp As Integer = 0
        objItextSharp = New clsiTextSharpClass(ReportId, "PH", writer, document, ReportDisplayFormat, objBackgroundWorker, Nothing, PageNoTemplate)

        HeaderTableHeight = 0
        If Not MyReports_Tables Is Nothing Then
            For i As Integer = 0 To MyReports_Tables.Rows.Count - 1
                HeaderTable = objItextSharp.CreateTable(i, MyHeaderTagDataTable(i))
                If i = 0 Then
                    ' The top of the first table is the page height minus SpacingBefore. Example:
                    ' height 842 and SpacingBefore 20 give a top at 822. A TotalHeight of 50 and
                    ' SpacingAfter of 10 put the next table's top at 762. SpacingBefore is used
                    ' for the first table only.
                    TableYPosition = document.PageSize.Height - MyReports_Tables.Rows(i)("SpacingBefore")
                    YPosition_Temp = TableYPosition - HeaderTable.TotalHeight - MyReports_Tables.Rows(i)("SpacingAfter")
                Else
                    TableYPosition = YPosition_Temp
                    YPosition_Temp = TableYPosition - HeaderTable.TotalHeight - MyReports_Tables.Rows(i)("SpacingAfter")
                End If
                ' Every header table spans the full width between the left and right margins and
                ' is written from its top-left corner at the left margin.
                HeaderTable.TotalWidth = document.PageSize.Width - document.LeftMargin - document.RightMargin
                HeaderTable.WriteSelectedRows(0, -1, document.LeftMargin, TableYPosition, writer.DirectContent)
                HeaderTableHeight = HeaderTableHeight + HeaderTable.TotalHeight
            Next
        End If
        If Not MyLeft_Tables Is Nothing Then
            objItextSharp = New clsiTextSharpClass(ReportId, "PHL", writer, document, ReportDisplayFormat, objBackgroundWorker, Nothing, PageNoTemplate)
            For LeftTableCount As Integer = 0 To MyLeft_Tables.Rows.Count - 1

                LeftTable = objItextSharp.CreateTable(LeftTableCount, MyLeftTagDataTable(LeftTableCount))
                If LeftTableCount = 0 Then
                    ' Panels start 10 points below the summed header heights. Example: 842 - 10 -
                    ' 100 (header) - 5 (SpacingBefore) gives a top at 727.
                    TableYPosition = (document.PageSize.Height - 10 - HeaderTableHeight) - MyLeft_Tables.Rows(LeftTableCount)("SpacingBefore")
                    YPosition_Temp = TableYPosition - LeftTable.TotalHeight - MyLeft_Tables.Rows(LeftTableCount)("SpacingAfter")
                Else
                    TableYPosition = YPosition_Temp
                    YPosition_Temp = TableYPosition - LeftTable.TotalHeight - MyLeft_Tables.Rows(LeftTableCount)("SpacingAfter")
                End If
                ' dblTableCelllWidth is read from the section's clsiTextSharpClass and treated as
                ' a percent of the width between margins. Example: (595 - 36 - 36) × 20 / 100 =
                ' 104.6 points.
                LeftTable.TotalWidth = ((document.PageSize.Width - document.LeftMargin - document.RightMargin) * (objItextSharp.dblTableCelllWidth / 100))
                LeftTable.WriteSelectedRows(0, -1, document.LeftMargin, TableYPosition, writer.DirectContent)
            Next
        End If
        If Not MyRight_Tables Is Nothing Then
            objItextSharp = New clsiTextSharpClass(ReportId, "PHR", writer, document, ReportDisplayFormat, objBackgroundWorker, Nothing, PageNoTemplate)
            For i As Integer = 0 To MyRight_Tables.Rows.Count - 1
                RightTable = objItextSharp.CreateTable(i, MyRightTagDataTable(i))
                If i = 0 Then
                    TableYPosition = (document.PageSize.Height - 10 - HeaderTableHeight) - MyRight_Tables.Rows(i)("SpacingBefore")
                    YPosition_Temp = TableYPosition - RightTable.TotalHeight - MyRight_Tables.Rows(i)("SpacingAfter")
                Else
                    TableYPosition = YPosition_Temp
                    YPosition_Temp = TableYPosition - RightTable.TotalHeight - MyRight_Tables.Rows(i)("SpacingAfter")
                End If
                RightTable.TotalWidth = ((document.PageSize.Width - document.LeftMargin - document.RightMargin) * (objItextSharp.dblTableCelllWidth / 100))
                ' The x position subtracts the table's own width from the right margin edge, so
                ' the right edge of each right-panel table lines up with the right margin.
                ' Example: 595 - 36 - 104.6 = 454.4.
                RightTable.WriteSelectedRows(0, -1, document.PageSize.Width - document.RightMargin - RightTable.TotalWidth, TableYPosition, writer.DirectContent)
            Next
        End If

        TableYPosition = 0
        YPosition_Temp = 0
        ' Unlike the other sections, this object is created even when no footer tables exist.
        objItextSharp = New clsiTextSharpClass(ReportId, "PF", writer, document, ReportDisplayFormat, objBackgroundWorker, Nothing, PageNoTemplate)
        If Not MyFooterReports_Tables Is Nothing Then
            ' Counting down stacks the footers upward from the bottom: the last row sits lowest,
            ' and each earlier row goes above it.
            For i As Integer = MyFooterReports_Tables.Rows.Count - 1 To 0 Step -1
                FooterTable = objItextSharp.CreateTable(i, MyFooterTagDataTable(i))
                If i = MyFooterReports_Tables.Rows.Count - 1 Then
                    ' TableYPosition is the table's bottom edge. Example: GetBottom(30) = 30,
                    ' SpacingAfter 10 and table height 40 give a bottom at 40, so the table is
                    ' written from its top at 80. The next table's bottom is 40 + 40 + 10 - 5 = 85.
                    TableYPosition = document.PageSize.GetBottom(30) + MyFooterReports_Tables.Rows(i)("SpacingAfter")
                    YPosition_Temp = TableYPosition + FooterTable.TotalHeight + MyFooterReports_Tables.Rows(i)("SpacingAfter")
                Else
                    TableYPosition = YPosition_Temp - 5
                    YPosition_Temp = TableYPosition + FooterTable.TotalHeight + MyFooterReports_Tables.Rows(i)("SpacingAfter")
                End If
                FooterTable.TotalWidth = document.PageSize.Width - document.LeftMargin - document.RightMargin
                ' WriteSelectedRows takes the y of the table's top edge, so the table's height is
                ' added to the bottom position kept in TableYPosition.
                FooterTable.WriteSelectedRows(0, -1, document.LeftMargin, TableYPosition + FooterTable.TotalHeight, writer.DirectContent)
            Next
        End If

        ' Watermarks are drawn only when strApplicationLicense is exactly "NL".
        If strApplicationLicense = "NL" Then
            Try
                'Write Watermark on page 
                objoverPdfContentByte = writer.DirectContent
                ' SaveState and RestoreState keep the 0.5 fill opacity from applying to content
                ' drawn after the watermark on the same page.
                objoverPdfContentByte.SaveState()

                objPdfGState = New PdfGState
                objPdfGState.FillOpacity = 0.5F

                objoverPdfContentByte.SetGState(objPdfGState)
                ' tell the wter mark under the existing page
                ColumnText.ShowTextAligned(objoverPdfContentByte, Element.ALIGN_CENTER, objWaterMarkPhrase, xPosition, yPosition, angle)
                ' add watermark text and add to document 
                If ApplicationSetup_DT.Rows(0)("Display_Draft_Watermark") & "" = "Y" Then
                    If ESignatureLog_Check() = False Then
                        ColumnText.ShowTextAligned(objoverPdfContentByte, Element.ALIGN_CENTER, objWaterMarkPhrase_DraftMode, 400, 200, angle)
                    End If
                End If

                objoverPdfContentByte.RestoreState()
            Catch ex As Exception
                ' Any failure, including an empty ApplicationSetup_DT, is logged and page output
                ' continues without the rest of the watermark.
                WriteErrorLogFile("WRITING WATER MARK:- " & ex.Message)
            End Try

        End If

        strProgress = "PROCESSING PAGE: -" & writer.PageNumber
        ' Called once per page, after strProgress has been set to the current page number.
        UpdateProgressBar(-1, 100, objBackgroundWorker)
    End Sub

    Public Overrides Sub OnCloseDocument(writer As PdfWriter, document As Document)
        MyBase.OnCloseDocument(writer, document)

        ' With no PageNumberFonts, the template is never written, so wherever it was placed the
        ' page number stays blank.
        If PageNumberFonts IsNot Nothing Then
            PageNoTemplate.BeginText()
            Try
                ' A font that has no BaseFont falls back to bfPageNo at the requested size.
                If PageNumberFonts.BaseFont Is Nothing Then
                    PageNoTemplate.SetFontAndSize(bfPageNo, PageNumberFonts.Size)
                Else
                    PageNoTemplate.SetFontAndSize(PageNumberFonts.BaseFont, PageNumberFonts.Size)
                End If
                PageNoTemplate.SetColorFill(PageNumberFonts.Color)
            Catch ex As Exception
                WriteErrorLogFile("OnCloseDocument" & vbNewLine & ex.Message)
            End Try
            ' ShowText still runs if setting the font or colour failed, since that exception is
            ' caught and logged above.
            PageNoTemplate.ShowText(writer.PageNumber.ToString)
            PageNoTemplate.EndText()
        End If
    End Sub

    'WATERMARK
    Dim watermarkText As String = "DEMO APPPLICATION"
    Dim fontSize As Single = 50
    ''' <summary>
    ''' Page coordinates in points, and rotation in degrees, for the centred demo watermark; the
    ''' draft watermark shares only the angle.
    ''' </summary>
    Dim xPosition As Single = 250
    Dim yPosition As Single = 300
    Dim angle As Single = 45
    Dim objWatermarkFont As iTextSharp.text.Font
    Dim objoverPdfContentByte As PdfContentByte
    Dim objWaterMarkPhrase As iTextSharp.text.Phrase
    Dim objWaterMarkPhrase_DraftMode As iTextSharp.text.Phrase
    Dim objPdfGState As PdfGState

    Dim objWaterMarkFontColor As System.Drawing.Color
    ''' <summary>
    ''' Returns True unless the decrypted ESignature setting is "Y" and some required signature is
    ''' missing. Only the first row of Reports_ESignature_Log is checked. A missing or empty log
    ''' returns False.
    ''' </summary>
    Private Function ESignatureLog_Check() As Boolean
        ESignatureLog_Check = True
        If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")) = "Y" Then
            If Not Reports_ESignature_Log Is Nothing AndAlso Reports_ESignature_Log.Rows.Count > 0 Then
                If Reports_ESignature_Log.Rows(0)("LoginName_L1") & "" = String.Empty Then
                    ESignatureLog_Check = False
                End If
                ' ESignatureLevel decides how many login names are required. Level 1 needs L1,
                ' level 2 also needs L2, and level 3 or more also needs L3. Example: at level 2,
                ' with L1 set and L2 blank, the result is False.
                If ApplicationSetup_DT.Rows(0)("ESignatureLevel") > 1 Then
                    If Reports_ESignature_Log.Rows(0)("LoginName_L2") & "" = String.Empty Then
                        ESignatureLog_Check = False
                    End If
                End If
                If ApplicationSetup_DT.Rows(0)("ESignatureLevel") > 2 Then
                    ' The & "" turns DBNull into an empty string, so a null login name counts as
                    ' missing.
                    If Reports_ESignature_Log.Rows(0)("LoginName_L3") & "" = String.Empty Then
                        ESignatureLog_Check = False
                    End If
                End If
            Else
                ESignatureLog_Check = False
            End If
        End If
    End Function
End Class
