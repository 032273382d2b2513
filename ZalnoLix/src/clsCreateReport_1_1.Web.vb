Imports System.ComponentModel
Imports System.IO
Imports System.Web
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports AldeBex_Functions.modGeneralFunctions

Partial Public Class clsCreateReport_1_1
    'BackgroundWorker used to report progress


    ''' <summary>
    ''' SQL WHERE CLAUSE GENERATION HERE BASED ON EVENT WHERE CONDITION OR REPORT SECTION EVENT WHERE CONDITION
    ''' CONNECTION BETWEEN REPORT SECTION TABLE COLUMN AND EVENT TABLE COLUMN IS DEFINE HERE
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <param name="strConditionFor">THIS IS USE TO IDENTIFY EVENT FILTER OR REPORT FILTER TO READ CORRECT RECORD FROM REPORT FILTER TABLE</param>
    ''' <param name="drEvent"> THIS DATA ROW IS COME FROM EVENT TABLE CORRESPONDING TO REPORT TABLE SQL WHERE CLAUSE GENERATED COLUMN VALUE WILL BE PICK FROM THIS PARAMITER WHICH COME FROM EVNT TABLE</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SQLWhereCaluse(ByVal dr As DataRow, ByVal strConditionFor As String, ByVal drEvent As DataRow) As String
        SQLWhereCaluse = " "
        For indexLoop = 1 To 5
            strTempString = String.Empty
            If dr.Item(strConditionFor & "WhereField" & indexLoop.ToString) & "" = String.Empty Then Exit For
            If ValidateWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString & "")) = False Then
                '' NO WHERE FILTER
            Else
                strTempString = strTempString & " " & dr.Item(strConditionFor & "WhereFieldType" & indexLoop.ToString) & ""
                strTempString = strTempString & " " & dr.Item(strConditionFor & "WhereOpenBracket" & indexLoop.ToString) & ""
                strTempString = strTempString & " [" & dr.Item(strConditionFor & "WhereField" & indexLoop.ToString) & "]"
                If dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "%like" Or dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "like%" Or dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "%like%" Then
                    strTempString = strTempString & " Like '" & (dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "").ToString.Replace("like", ReplaceStr1(GetWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString), Nothing) & "")) & "'"
                End If
                If dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "%not like" Or dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "not like%" Or (ReplaceStr1(dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "") = "%not like%") Then
                    strTempString = strTempString & " not like '" & (dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "").ToString.Replace("not like", ReplaceStr1(GetWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString) & "", Nothing))) & "'"
                End If
                If dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "=" Or dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "<>" Then
                    strTempString = strTempString & " " & dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & ""
                    If Not IsNothing(drEvent) Then
                        MyTempDataTable = drEvent.Table.Copy
                        If MyTempDataTable.Columns(dr.Item(strConditionFor & "WhereField" & indexLoop.ToString)).DataType.Name.ToString = "Boolean" Then
                            strTempString = strTempString & " " & ReplaceStr1(GetWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString), Nothing) & "") & ""
                        Else
                            strTempString = strTempString & " '" & ReplaceStr1(GetWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString), drEvent) & "") & "'"
                        End If
                        If Not IsNothing(MyTempDataTable) Then
                            MyTempDataTable = Nothing
                        End If
                    Else
                        strTempString = strTempString & " '" & ReplaceStr1(GetWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString), Nothing) & "") & "'"
                    End If
                End If
                If dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = ">" Or dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "<" Then
                    strTempString = strTempString & " " & dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & ""
                    Dim strFilterValue As String = ReplaceStr1(GetWhereFilterValue(dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString), Nothing) & "")
                    strTempString = strTempString & " " & If(Double.TryParse(strFilterValue, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, Nothing), strFilterValue, "'" & strFilterValue & "'")
                End If
                If dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "in" Or dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & "" = "not in" Then
                    strTempString = strTempString & " " & dr.Item(strConditionFor & "WhereCondition" & indexLoop.ToString) & ""
                    strTempString = strTempString & " " & "('" & (dr.Item(strConditionFor & "WhereFilter" & indexLoop.ToString) & "").ToString.Replace("'", "''").Replace("^", "','") & "')"
                End If
                strTempString = strTempString & " " & dr.Item(strConditionFor & "WhereCloseBracket" & indexLoop.ToString) & ""
                SQLWhereCaluse = SQLWhereCaluse & " " & strTempString
            End If
        Next
        SQLWhereCaluse = SQLWhereCaluse
    End Function

    ''' <summary>
    ''' CREATE PDF REPORT IN MEMORY
    ''' </summary>
    ''' <param name="ReportId"></param>
    ''' <param name="strReportDisplayFormat"></param>
    ''' <param name="BackgroundWorker1"></param>
    ''' <param name="strSourceError">PROGRESS MESSAGE</param>
    ''' <returns>THIS IS A BYTE ARRAY WHICH IS REPRESENT IN-MEMORY REPORT</returns>
    ''' <remarks>GENERATE PDF REPORT</remarks>
    Public Function CreateReportWeb(ByVal ReportId As Long, ByVal strReportDisplayFormat As String, ByVal BackgroundWorker1 As BackgroundWorker, ByRef strSourceError As String) As Byte()

        ' IF DIRECTION IS LEFT AND CENTER,THE IndentationLeft HAS TO BE INITIALIZED TO ZERO
        ApplicationSetup_DT = GetSQLiteDataTable("Select * from ApplicationSetup", strConfigDBName, True, Nothing)
        IndentationLeft = 0 : IndentationRight = 0

        ''' <summary>
        ''' CLEAR LOG FILE CONTENT FOR NEW ENTRY , TO AVOID BLANK LINE IGNORE EXCEPTION IF BLANK LINE OCCURED
        ''' </summary>
        Try
            Dim strLogFileName As String = HttpContext.Current.Server.MapPath("~\PdfReport\Log.txt")
            If System.IO.File.Exists(strLogFileName) = True Then
                System.IO.File.WriteAllText(strLogFileName, String.Empty)
            End If
        Catch ex As Exception
        End Try

        ''' <summary>
        ''' CREATE REPORT FILE NAME FOR REPORT
        ''' </summary>
        pdfPath = CreatePDFFileName(pdfDoc)

        objBackGroundWorker = BackgroundWorker1

        ''' <summary>
        ''' COLLECT ALL DATA WHICH IS USE TO CREATE REPORT THIS DATA IS IMPORTANT HERE.
        ''' </summary>
        CollectSourceData(strSourceError)

        ReportDisplayFormat = strReportDisplayFormat

        If Not Reports_DT Is Nothing AndAlso Reports_DT.Rows.Count > 0 Then

            ''' <summary>
            ''' GET MARGINS VALUE FROM REPORTS TABLE AND WE EXTRACT EACH MARGIN DIMENTION 1,2,3 AND 4
            ''' AND WE ASSIGN THIS MARGIN TO DOCUMENT AT STARTUP
            ''' </summary>
            strMargins = Reports_DT.Rows(0)("PageMarigns").ToString.Split(",")

            Using reportStream As New MemoryStream

                objPageSize = GetPaperSize(Reports_DT.Rows.Item(0)("PageSize"))

                pdfDoc = New Document(IIf(Reports_DT.Rows.Item(0)("PaperOrientation") = "P", objPageSize, objPageSize.Rotate), CSng(strMargins(0)), CSng(strMargins(1)), CSng(strMargins(2)), CSng(strMargins(3)))

                Dim WpdfDoc As PdfWriter = PdfWriter.GetInstance(pdfDoc, reportStream)

                Dim pdfPageEvent As New clsPageHeader(ReportId, ReportDisplayFormat, objBackGroundWorker)

                WpdfDoc.PageEvent = pdfPageEvent

                ''' <summary>
                ''' DOCUMENT OPENING IS HERE AT FIRST TIME OF DOCUMENT READ
                ''' </summary>
                pdfDoc.Open()

                blnDataLoop = False

                ''' <summary>
                ''' CREATE REPORT SECTIONS WISE DOCUMENT
                ''' </summary>
                For intMainLoop = Report_Sections.Report_Header To Report_Sections.Report_Footer

                    Try
                        strReportSection = GetReportSection(intMainLoop)

                        ''' <summary>
                        ''' FILTER SECTION TABLE SO THAT IT WILL AVAILABLE IN VARIABLE
                        ''' </summary>
                        Try
                            strQuery = "ReportId=" & ReportId & " And ReportSection=" & "'" & strReportSection & "'"
                            MyReports_Tables = Reports_Tables_DT.Select(strQuery, "TableSrNo").CopyToDataTable
                        Catch ex As Exception
                            MyReports_Tables = Nothing
                            Continue For
                        End Try

                        ''' <summary>
                        ''' IF CONTROL FLOW IS H THEN CREATE SECTION TABLE HORIZONTALLY ONE BY ONE HORIZONTALLY
                        ''' </summary>
                        ''' <remarks></remarks>
                        If Reports_DT.Rows(0)(strReportSection & "ControlFlow") = "H" Then
                            strQuery = "Select * FROM
                                    (
                                        Select TableId, TableSrNo, TableFlowBreak,RANK() OVER ( PARTITION BY TableFlowBreak            ORDER BY TableSrNo 
                                    ) TableGroup, 
                                 (Select Sum(CellWidth)  From Reports_Tables_Cells RTC Where RTC.TableId=RT.TableId AND RowNo=0) as  CellWidth
                                  FROM Reports_Tables RT Where ReportId=" & ReportId & " And ReportSection=" & "'" & strReportSection & "') ORDER bY TableGroup"
                            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True, Nothing)

                            If MyTempDataTable Is Nothing OrElse MyTempDataTable.Rows.Count = 0 Then
                                Continue For
                            End If

                            'Horizontal And Vertical Together
                            Try
                                indexLoop1Count = MyTempDataTable.Compute("MAX(TableFlowBreak)", String.Empty)
                            Catch ex As Exception
                                indexLoop1Count = 0
                            End Try

                            If indexLoop1Count = 0 Then
                                HorizontalTable(MyTempDataTable, ReportId, WpdfDoc)
                            Else
                                MyTemp1DataTable = MyTempDataTable.DefaultView.ToTable(True, "TableGroup")
                                For indexLoop1Count = 0 To MyTemp1DataTable.Rows.Count - 1
                                    MyTemp2DataTable = MyTempDataTable.Select("TableGroup=" & MyTemp1DataTable.Rows.Item(indexLoop1Count)("TableGroup")).CopyToDataTable
                                    HorizontalTable(MyTemp2DataTable, ReportId, WpdfDoc)
                                Next
                            End If
                        Else
                            ReportSectionTables(ReportId, WpdfDoc, Nothing)
                        End If


                    Catch ex As Exception
                        WriteErrorLogFile("CreateReport ReportSection:-" & strReportSection & vbCrLf & ex.Message)
                    End Try

                Next

                ''' <summary>
                ''' NO SECTION CONFIGURED...........
                ''' </summary>
                ''' <remarks></remarks>
                If Not blnDataLoop Then
                    pdfDoc.Add(New Paragraph("NO SECTION ARE CONFIGURED"))
                End If

                pdfDoc.Close()
                Dim bytes As Byte() = reportStream.ToArray
                reportStream.Close()

                ''' <summary>
                ''' RETURNING BYTE ARRAY CONTAINING DOCUMENT AS DOCUMENT CREATED
                ''' </summary>
                ''' <remarks></remarks>
                Return bytes

            End Using

        Else
            ''' <summary>
            '''IF REPORT TABLE SUPPOSE NOT CONFIGURE FOR THE PARTICULAR REPORT ID
            ''' </summary>
            ''' <remarks></remarks>

        End If

    End Function

    Public Function GetMapPath() As String
        GetMapPath = String.Empty

        Dim dtDateTime As DateTime = DateTime.Now

        Try
            GetMapPath = HttpContext.Current.Server.MapPath("~\PdfReport\")
            If IO.Directory.Exists(GetMapPath) = False Then
                IO.Directory.CreateDirectory(GetMapPath)
            End If

            pdfPath = GetMapPath & String.Format("{0}.pdf", dtDateTime.ToString("yyyyMMdd") & "_" & dtDateTime.ToString("HHmmss"))

            Return pdfPath

        Catch ex As Exception
            Return "Error While Getting Server Path " & ex.Message
        End Try

        Return GetMapPath

    End Function

    Public Function ConnectOPC() As String
        ConnectOPC = String.Empty

        Dim obj As Opc.Hda.Server
        clsHDA = New clsOPCHDA
        Dim fact As New OpcCom.Factory

        Try
            MyTempDataTable = GetSQLiteDataTable("SELECT * FROM Source_Config WHERE SourceType='OPC HDA'", strConfigDBName, True, Nothing)

            If MyTempDataTable IsNot Nothing AndAlso MyTempDataTable.Rows.Count > 0 Then
                WriteErrorLogFile("STEP 1 INITIALIZE OPC OBJECT")
                obj = New Opc.Hda.Server(fact, Nothing)
                obj.Url = New Opc.URL(MyTempDataTable.Rows(0)("SourceServer"))

                WriteErrorLogFile("STEP 2 OPC OBJECT INITIALIZATION DONE, TRY TO CONNECT SERVER")
                obj.Connect()
                WriteErrorLogFile("STEP 3 OPC SERVER CONNECTED")

                If obj IsNot Nothing Then
                    If obj.IsConnected Then obj.Disconnect()
                    WriteErrorLogFile("OPCServer:- " & MyTempDataTable.Rows(0)("SourceServer").ToString & " Connected Successfully.")
                End If

                Return "OPC Connected Successfully"
            End If

        Catch ex As Exception
            If obj IsNot Nothing Then obj.Dispose()
            fact.Dispose()
            ConnectOPC = MyTempDataTable.Rows(0)("SourceServer") & ex.Message

            WriteErrorLogFile("ConnectOPCServer:- " & ex.Message)
            Return ConnectOPC
        End Try
    End Function

    Private Function GetXMLString(ByVal dt As DataTable) As String
        GetXMLString = String.Empty

        Try
            If dt IsNot Nothing Then
                dt.TableName = "Table1"
                Dim stream As StringWriter = New StringWriter()
                dt.WriteXml(stream, XmlWriteMode.IgnoreSchema, False)
                Return stream.ToString()
            End If

        Catch ex As Exception
            Return String.Empty
        End Try

        Return GetXMLString

    End Function

    ''' <summary>
    ''' MANAGE BADQUALITY DATA TODAY, REPLACE NEGATIVE FIGURE BY PREVOUS DATETIME GOOD QUALITY DATA AND REMOVE NEGATIVE FIGURE DATA
    ''' IF NOT GOOD QUALITY DATA AVAILABLE THEN DEFAULT VALUE WILL BE TAKE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ManageBadQualityData(ByVal intBadQuality As Integer, ByVal strBadQualityText As String, ByVal strBadQualityValue As String, ByVal dtSourceData As DataTable) As DataTable

        Dim dtSource As DataTable, dtFilter As DataTable
        Dim rowIndex As Long = 0

        Try

            dtSource = dtSourceData

            'GETTING BAD QUALITY DATA
            dtFilter = dtSource.Select("Quality='" & strBadQualityText & "'").CopyToDataTable

            If Not dtFilter Is Nothing AndAlso dtFilter.Rows.Count > 0 Then
                strProgress = "MANAGING BAD QUALITY DATA"
                'Remove negative figure row and take back jump time greater than datetime
                If intBadQuality = 1 Then

                    For Each dr In dtFilter.Rows

                        UpdateProgressBar(rowIndex, dtFilter.Rows.Count, objBackGroundWorker)

                        Dim dtBadQuality As DataTable

                        dtBadQuality = Nothing
                        Dim drMatches As DataRow() = dtSource.Select("LogDateTime='" & dr("LogDateTime") & "'")
                        If drMatches.Length > 0 Then dtBadQuality = drMatches.CopyToDataTable

                        If Not dtBadQuality Is Nothing AndAlso dtBadQuality.Rows.Count > 0 Then
                            For Each drBadQuality In dtBadQuality.Rows
                                'REMOVE ROW
                                Dim rowIndexToRemove As Long = dtSource.Rows.IndexOf(dtSource.Select("TagConfigId=" & drBadQuality("TagConfigId") & " AND LogDateTime='" & drBadQuality("LogDateTime") & "'").FirstOrDefault)
                                If Not rowIndexToRemove < 0 Then
                                    dtSource.Rows.RemoveAt(rowIndexToRemove)
                                End If
                            Next
                        End If

                        rowIndex = rowIndex + 1

                    Next

                    dtSource.AcceptChanges()

                    'Replace bad quality value by default value
                ElseIf intBadQuality = 2 Then
                    dtSource.AsEnumerable().Where(Function(row) row("Quality").ToString = strBadQualityText).ToList().ForEach(Sub(row) row("Value") = strBadQualityValue)
                    dtSource.AcceptChanges()
                End If

            End If

        Catch ex As Exception
            dtSource = dtSourceData
        End Try

        Return dtSource

    End Function

    ''' <summary>
    ''' APPEND THE LAST RECORD AT BATCH END TIME TO THE SOURCE DATA
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="strQuery"></param>
    ''' <returns></returns>
    ''' <remarks>THIS IS CHECKED FOR BATCH ENDTIME REPORTS</remarks>
    Private Function AppendBatchLastRecord(dt As DataTable, strQuery As String) As DataTable

        AppendBatchLastRecord = Nothing

        Try '' EXTRACT THAT RECHARGE TIME RECORD AND ADD IT TO "dt". ALSO UPDATE FROM AND TO DATE FOR SQL FOR MULTIPLE REPORT SECTION WHICH REQURE BATCH ENDTIME OR RECHARGE TIME MINUS 60 SECOND AS FROM DATE
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

                '''' TAKING 60 SECOND BACK DATETIME
                strToDateTime = DateAdd("n", CInt(MyTempDataTable.Rows(0)("TimeOffSet").ToString), TranslateDateTime(ReportFormDataTable.Rows.Item(0)("BatchEndTime")))
                strFromDateTime = DateAdd("S", -59, TranslateDateTime(strToDateTime))
                strToDateTime = DateAdd("S", 1, TranslateDateTime(strToDateTime))

                strFromDateTime = TranslateDateTime(strFromDateTime)
                strToDateTime = TranslateDateTime(strToDateTime)

                Dim strTemp As String(), strTemp1 As String()
                strTemp = strQuery.Split(",")

                If strTemp.Length > 0 Then

                    strTemp1 = strTemp(1).Split("'")
                    strQuery = strQuery.Replace(strTemp1(1), strFromDateTime)

                    strTemp1 = strTemp(2).Split("'")
                    strQuery = strQuery.Replace(strTemp1(1), strToDateTime)

                    strTemp1 = strTemp(4).Split("=")
                    strQuery = strQuery.Replace(strTemp(4), strTemp(4).Replace(strTemp1(2), "1"))

                End If

                'FIRE SQL QUERY HERE To FETCH LAST RECORD
                MyTemp3DataTable = GetSQLDataTable(strQuery, strSQLConnectionString, False, Nothing)

                If Not MyTemp3DataTable Is Nothing AndAlso MyTemp3DataTable.Rows.Count > 0 Then

                    Dim dt1 As String

                    'EXTRACT LAST RECORD TIMESTAMP
                    dt1 = MyTemp3DataTable.Rows(MyTemp3DataTable.Rows.Count - 1)("TimeStamp").ToString

                    'FILTER LAST RECORD
                    MyTemp3DataTable = MyTemp3DataTable.Select("TimeStamp='" & Convert.ToDateTime(dt1) & "'").CopyToDataTable()

                    'MERGE THIS NEW SQL DATA IN TO SOURCE DATATABLE
                    dt.Merge(MyTemp3DataTable)

                    'ACCEPT CHANGES
                    'BY ACCEPTING THE CHANGES THE ABILITY TO ROLL BACK THE CHANGES IS LOST.
                    dt.AcceptChanges()

                End If

                'COPY DATA AND OUTPUT OF THIS FUNCTION
                AppendBatchLastRecord = dt.Copy

            End If
        Catch ex As Exception
            WriteErrorLogFile("AppendBatchLastRecord:- " & ex.Message)
        Finally
            If Not MyTemp3DataTable Is Nothing Then
                MyTemp3DataTable.Dispose()
            End If
        End Try

        Return AppendBatchLastRecord

    End Function

End Class
