' Builds the data tables behind report tables, and pulls historical source data from an OPC HDA
' server in time-bounded chunks. TableDataTable picks a source table from MySourceDataSet using
' the tag rows in Reports_Tag_DataTable for a table id. It then either appends one-row tag columns
' ("STD") or fills blank aggregate cells from time-filtered source rows. GetSplitingData reads the
' report's From/To range through clsHDA, splitting it when the sample count exceeds SplitDataLimit
' and merging the pieces. Both methods work through class-level fields such as strQuery and
' MyTemp3DataTable, so either call overwrites what the other left there.
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports AldeBex_Functions

Partial Public Class clsCreateReport_1_1

    ''' <summary>
    ''' The result depends on how many distinct SourceId values the table's tag rows have. One
    ''' source gives a plain copy of that source table. Several give a copy of the table named by
    ''' the first StartSourceId, or CreateEventTable's result for "EVT", which is then extended.
    ''' Returns Nothing for format "P", for a table id with no tag rows, or for a single source
    ''' missing from MySourceDataSet. After a caught error it returns whatever had been assigned by
    ''' then.
    ''' </summary>
    Public Function TableDataTable(ByVal lngTableId As Long, ByVal strTableType As String) As DataTable
        TableDataTable = Nothing

        If ReportDisplayFormat = "P" Then
            Exit Function
        End If

        ' Set while scanning columns left to right, so for an "EVT" row they are only current if
        ' the start and stop columns come before the aggregate column; otherwise the previous
        ' row's index, or 0, is used.
        Dim colBegin, colFinished As Integer
        colBegin = 0
        colFinished = 0
        Try
            ' strQuery is a shared field, reused here as the tag-row filter and later overwritten
            ' with LogDateTime filters; GetSplitingData logs it in encrypted form.
            strQuery = "TableId=" & lngTableId
            If Reports_Tag_DataTable.Select(strQuery).Count = 0 Then
                Exit Function
            End If

            ' ToTable(True, "SourceId") keeps distinct SourceId values only, so five tag rows
            ' spread over two sources give two rows here.
            MySourceDataTable = Reports_Tag_DataTable.Select(strQuery).CopyToDataTable.DefaultView.ToTable(True, "SourceId")

            If MySourceDataTable.Rows.Count > 1 Then
                ' Only the first row with StartSourceId > 0 is used; if there is none,
                ' CopyToDataTable throws and the outer Catch logs it, returning Nothing.
                MyTemp3DataTable = Reports_Tag_DataTable.Select(strQuery & " AND StartSourceId > 0").CopyToDataTable
                If strTableType = "EVT" Then
                    ' CreateEventTable receives a copy, not the table stored in MySourceDataSet.
                    MyTemp3DataTable = MySourceDataSet.Tables(MyTemp3DataTable.Rows(0).Item("StartSourceId").ToString).Copy
                    TableDataTable = CreateEventTable(lngTableId, MyTemp3DataTable)
                Else
                    TableDataTable = MySourceDataSet.Tables(MyTemp3DataTable.Rows(0).Item("StartSourceId").ToString).Copy
                End If

                If strTableType = "STD" Then
                    If Not IsNothing(MyTemp2DataTable) Then MyTemp2DataTable = Nothing
                    ' Selects tag rows from every other source; this must run before
                    ' MyTemp3DataTable is cleared below, because it reads the start source id from
                    ' it.
                    MyTemp2DataTable = Reports_Tag_DataTable.Select(strQuery & " AND SourceId <>" & MyTemp3DataTable.Rows(0).Item("StartSourceId").ToString).CopyToDataTable

                    If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing
                    ' Only the first non-start row's SourceId is looked up, so every added tag
                    ' column reads from that one source table, and only from its first row.
                    If MySourceDataSet.Tables.Contains(MyTemp2DataTable.Rows(0).Item("SourceId").ToString) Then

                        MyTemp3DataTable = MySourceDataSet.Tables(MyTemp2DataTable.Rows(0).Item("SourceId").ToString).Copy

                        If Not IsNothing(MyTemp3DataTable) Then
                            If MyTemp3DataTable.Rows.Count > 0 Then
                                If Not IsNothing(MyTemp2DataTable) Then
                                    'Add NO of Tags Columns
                                    If MyTemp2DataTable.Rows.Count > 0 Then
                                        For indexLoop1 = 0 To (MyTemp2DataTable.Rows.Count - 1)
                                            ' Each tag row appends one column named
                                            ' prefix_ControlId and writes into row 0 only, so the
                                            ' base table needs at least one row. Without one, the
                                            ' write and its retry both throw, and the outer Catch
                                            ' logs it.
                                            TableDataTable.Columns.Add(GetControlType(MyTemp2DataTable.Rows(indexLoop1).Item("ControlType").ToString) & "_" & MyTemp2DataTable.Rows(indexLoop1).Item("ControlId").ToString)
                                            Try
                                                If MyTemp2DataTable.Rows(indexLoop1).Item("TagId").ToString = String.Empty Then
                                                    ' An empty TagId means the source column is named by
                                                    ' TagConfigId in brackets; otherwise TagId itself is
                                                    ' the column name.
                                                    TableDataTable.Rows(0).Item(TableDataTable.Columns.Count - 1) = MyTemp3DataTable.Rows(0).Item("[" & MyTemp2DataTable.Rows(indexLoop1).Item("TagConfigId").ToString & "]")
                                                Else
                                                    TableDataTable.Rows(0).Item(TableDataTable.Columns.Count - 1) = MyTemp3DataTable.Rows(0).Item(MyTemp2DataTable.Rows(indexLoop1).Item("TagId").ToString)
                                                End If
                                            Catch ex As Exception
                                                ' Any failure above, such as a missing column, is
                                                ' retried with the bare TagConfigId as the column
                                                ' name; a failure here escapes to the outer Catch.
                                                TableDataTable.Rows(0).Item(TableDataTable.Columns.Count - 1) = MyTemp3DataTable.Rows(0).Item(MyTemp2DataTable.Rows(indexLoop1).Item("TagConfigId").ToString)
                                            End Try
                                        Next
                                        TableDataTable.AcceptChanges()
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Non-"STD" types, including "EVT", fill aggregate columns cell by cell; a
                    ' column's kind is the text before its first underscore.
                    For mIndexLoop3 = 0 To TableDataTable.Rows.Count - 1
                        For mIndexLoop4 = 0 To TableDataTable.Columns.Count - 1
                            If strTableType = "EVT" Then
                                If TableDataTable.Columns(mIndexLoop4).ToString.Split("_")(0) = GetControlType(NodeType.EventStartTime) Then
                                    colBegin = mIndexLoop4
                                ElseIf TableDataTable.Columns(mIndexLoop4).ToString.Split("_")(0) = GetControlType(NodeType.EventStopTime) Then
                                    colFinished = mIndexLoop4
                                End If
                            End If

                            If TableDataTable.Columns(mIndexLoop4).ToString.Split("_")(0) = GetControlType(NodeType.aggregate) Then
                                If Not IsNothing(MyTemp2DataTable) Then MyTemp2DataTable = Nothing
                                If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing

                                ' The tag row is matched by ColumnNo equal to the zero-based
                                ' column index, so ColumnNo must follow column positions in the
                                ' built table.
                                MyTemp2DataTable = Reports_Tag_DataTable.Select("TableId=" & lngTableId & " AND ColumnNo =" & mIndexLoop4).CopyToDataTable

                                MyTemp3DataTable = MySourceDataSet.Tables(MyTemp2DataTable.Rows(0).Item("SourceId").ToString).Copy

                                ' Only blank cells are computed; cells that already hold a value
                                ' keep it.
                                If TableDataTable.Rows(mIndexLoop3).Item(mIndexLoop4).ToString.Trim = String.Empty Then
                                    ' Window precedence for non-EVT tables is the batch window for
                                    ' report type "BH", then the shift window when ShiftId is set,
                                    ' else the report From/To range. EVT tables always use the
                                    ' row's own start and stop cells.
                                    If ReportFormDataTable.Rows(0).Item("ReportType") = "BH" And strTableType <> "EVT" Then
                                        strQuery = "(LogDateTime >= '" & ReportFormDataTable.Rows(0).Item("BatchStartTime").ToString & "' AND LogDateTime <= '" & ReportFormDataTable.Rows(0).Item("BatchEndTime").ToString & "')"
                                    ElseIf ReportFormDataTable.Rows(0).Item("ShiftId") & "" <> String.Empty And strTableType <> "EVT" Then
                                        strQuery = "(LogDateTime >= '" & ReportFormDataTable.Rows(0).Item("ShiftStartTime").ToString & "' AND LogDateTime <= '" & ReportFormDataTable.Rows(0).Item("ShiftEndTime").ToString & "')"
                                    Else
                                        If strTableType = "EVT" Then
                                            strQuery = "(LogDateTime >= '" & TableDataTable.Rows(mIndexLoop3).Item(colBegin).ToString & "' AND LogDateTime <= '" & TableDataTable.Rows(mIndexLoop3).Item(colFinished).ToString & "')"
                                        Else
                                            strQuery = "(LogDateTime >= '" & ReportFormDataTable.Rows(0).Item("FromDateTime").ToString & "' AND LogDateTime <= '" & ReportFormDataTable.Rows(0).Item("ToDateTime").ToString & "')"
                                        End If
                                    End If


                                    Try

                                        ' If no source row falls in the window, CopyToDataTable
                                        ' throws, so the cell becomes 0, the error is logged, and
                                        ' the loop moves on to the next cell.
                                        MyTemp3DataTable = MyTemp3DataTable.Select(strQuery).CopyToDataTable
                                        TableDataTable.Rows(mIndexLoop3).Item(mIndexLoop4) = GetAggregateValue(MyTemp2DataTable.Rows(0).Item("ControlDataPosition"), MyTemp3DataTable, MyTemp2DataTable.Rows(0).Item("TagConfigId"), MyTemp2DataTable.Rows(0).Item("TagType").ToString, MyTemp2DataTable.Rows(0).Item("ControlFormat").ToString)
                                    Catch ex As Exception
                                        TableDataTable.Rows(mIndexLoop3).Item(mIndexLoop4) = 0
                                        WriteErrorLogFile("TableDataTable Add Tag Value" & vbNewLine & ex.Message)
                                    End Try
                                End If
                            End If
                        Next

                    Next
                    TableDataTable.AcceptChanges()
                End If

            Else
                ' Single-source tables come back as an unmodified copy of that source table, with
                ' no aggregate filling.
                If MySourceDataSet.Tables.Contains(MySourceDataTable.Rows(0).Item("SourceId").ToString) Then
                    TableDataTable = MySourceDataSet.Tables(MySourceDataTable.Rows(0).Item("SourceId").ToString).Copy

                End If
            End If


        Catch ex As Exception
            WriteErrorLogFile("TableDataTable" & vbNewLine & ex.Message)
        Finally
            ' Runs on every exit after the Try begins, including the early Exit Function for a
            ' table with no tag rows, and clears the temp tables that GetSplitingData also uses.
            If Not IsNothing(MyTemp2DataTable) Then
                MyTemp2DataTable.Dispose()
                MyTemp2DataTable = Nothing
            End If
            If Not IsNothing(MyTemp3DataTable) Then
                MyTemp3DataTable.Dispose()
                MyTemp3DataTable = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' FromDate and ToDate are overwritten before use in the split path and ignored in the unsplit
    ''' path; being ByVal, the caller's values never change.
    ''' </summary>
    Private Function GetSplitingData(ByVal FromDate As String, ByVal ToDate As String) As DataTable
        GetSplitingData = Nothing
        Dim mSplitDataInterval As Long = 0
        Dim mSplitDateRange As Integer
        Dim mLoop As Integer

        Try
            If Not IsNothing(MyTemp3DataTable) Then MyTemp3DataTable = Nothing
            ' Both formulas below give the span in seconds divided by intLogInterval, rounded into
            ' a Long. One day at 60 gives 1440 / (60 / 60) = 1440 samples.
            Dim diff As TimeSpan = CDate(TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime"))).Subtract(CDate(TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime"))))
            If ReportFormDataTable.Rows(0).Item("LogIntervalType").ToString = "M" Then
                mSplitDataInterval = diff.TotalMinutes / (intLogInterval / 60)
            Else
                mSplitDataInterval = diff.TotalSeconds / intLogInterval
            End If

            If mSplitDataInterval > MyTempDataTable.Rows(0).Item("SplitDataLimit") Then
                ' Chunk count. 1440 / 500 = 2.88, rounded up to 3, then converted to Integer.
                ' A SplitDataLimit of 0 overflows this conversion, and the Catch returns Nothing.
                mSplitDateRange = Math.Ceiling(CDbl(mSplitDataInterval / MyTempDataTable.Rows(0).Item("SplitDataLimit")))
                FromDate = TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime"))
                If ReportFormDataTable.Rows(0).Item("LogIntervalType").ToString = "M" Then
                    ' Each chunk spans SplitDataLimit samples. With a limit of 500 and
                    ' intLogInterval 60 in "M" mode, that is 500 * 1 = 500 minutes, so a
                    ' midnight-to-midnight report's first chunk ends at 08:20.
                    ToDate = TranslateDateTime(DateAdd(DateInterval.Minute, MyTempDataTable.Rows(0).Item("SplitDataLimit") * (intLogInterval / 60), CDate(FromDate)))
                Else
                    ToDate = TranslateDateTime(DateAdd(DateInterval.Second, MyTempDataTable.Rows(0).Item("SplitDataLimit") * intLogInterval, CDate(FromDate)))
                End If

                For mLoop = 0 To mSplitDateRange - 1
                    If mLoop > 0 Then
                        If ReportFormDataTable.Rows(0).Item("LogIntervalType").ToString = "M" Then
                            ' The next chunk starts one minute (or one second) after the previous
                            ' end, so a boundary sample is not read twice. Continuing the example,
                            ' chunks run 08:21–16:41, then 16:42 onward, the last clipped to the
                            ' report end.
                            FromDate = TranslateDateTime(DateAdd(DateInterval.Minute, 1, CDate(ToDate)))
                            ToDate = TranslateDateTime(DateAdd(DateInterval.Minute, MyTempDataTable.Rows(0).Item("SplitDataLimit") * (intLogInterval / 60), CDate(FromDate)))
                        Else
                            FromDate = TranslateDateTime(DateAdd(DateInterval.Second, 1, CDate(ToDate)))
                            ToDate = TranslateDateTime(DateAdd(DateInterval.Second, MyTempDataTable.Rows(0).Item("SplitDataLimit") * intLogInterval, CDate(FromDate)))
                        End If
                    End If


                    ' The last chunk ends at the report end, not past it.
                    If CDate(ToDate) > CDate(TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime"))) Then ToDate = TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime"))
                    ' The server is connected per chunk, because every successful read disconnects
                    ' and disposes it below.
                    If ObjOPCHDAServer Is Nothing Then
                        ObjOPCHDAServer = clsHDA.ConnectOPCServer(MyTempDataTable.Rows(0).Item("SourceServer"), True)
                    End If

                    ' If the server is not connected, the method returns at once with the chunks
                    ' merged so far, or Nothing if none.
                    If ObjOPCHDAServer.IsConnected Then
                        MyTemp3DataTable = clsHDA.ReadTagValue(MyTempDataTable, FromDate, ToDate, intLogInterval, ObjOPCHDAServer, objBackGroundWorker, String.Empty, False, String.Empty, OutEx)
                        If Not OutEx Is Nothing Then
                            ' Every read is logged with the error message or an empty one. The
                            ' logged range is the whole report range, not the chunk. OutEx is
                            ' cleared so the next chunk's check starts fresh.
                            WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0).Item("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")), OutEx.Message)
                            OutEx = Nothing
                        Else
                            WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0).Item("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")), String.Empty)
                        End If

                        If Not IsNothing(MyTemp3DataTable) Then
                            If MyTemp3DataTable.Rows.Count > 0 Then
                                ' The first non-empty chunk is copied as the result, and later
                                ' chunks are merged into it with DataTable.Merge.
                                If Not IsNothing(GetSplitingData) Then
                                    GetSplitingData.Merge(MyTemp3DataTable)
                                Else
                                    GetSplitingData = MyTemp3DataTable.Copy
                                End If
                                MyTemp3DataTable = Nothing
                            End If
                        End If

                        ' Disconnecting before the optional delay means the server is not held
                        ' open while waiting; the delay also runs after the final chunk.
                        clsHDA.DisconnectOPCServer(ObjOPCHDAServer)
                        If Not ObjOPCHDAServer Is Nothing Then
                            ObjOPCHDAServer.Dispose()
                            ObjOPCHDAServer = Nothing
                        End If

                        If MyTempDataTable.Rows(0).Item("SplitDataDelay") > 0 Then
                            Delay(MyTempDataTable.Rows(0).Item("SplitDataDelay"))
                        End If
                    Else
                        Exit Function
                    End If
                Next
            Else
                ' Unsplit path: one read over the whole range using ObjOPCHDAServer as it stands;
                ' this branch neither connects nor disconnects it.
                GetSplitingData = clsHDA.ReadTagValue(MyTempDataTable, TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")), TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")), intLogInterval, ObjOPCHDAServer, objBackGroundWorker, String.Empty, False, String.Empty, OutEx)
                If Not OutEx Is Nothing Then
                    WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0).Item("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")), OutEx.Message)
                    OutEx = Nothing
                Else
                    WriteErrorLogFileXml("Source Data", "OPC HDA", "Get Source DataTable", clsCryptography.Encrypt(MyTempDataTable.Rows(0).Item("SourceServer").ToString), clsCryptography.Encrypt(strQuery), TranslateDateTime(ReportFormDataTable.Rows(0).Item("FromDateTime")) & "," & TranslateDateTime(ReportFormDataTable.Rows(0).Item("ToDateTime")), String.Empty)
                End If
            End If

        Catch ex As Exception
            ' On an error the partially merged result, if any, is still returned.
            WriteErrorLogFile("GetSplitingData" & vbNewLine & ex.Message)
        End Try
    End Function

End Class
