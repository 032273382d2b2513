' Reads tag lists and historical values from a Proficy Historian server through the IHUAPI user
' API and returns them as DataTables. A caller connects first, which stores the connection handle
' in a field, and then calls ReadTagValue. ReadTagValue sets the time window, tag list and result
' table in fields and passes control to one private reader, chosen by the data-pattern code. Each
' reader appends rows to that shared table. PopulateTags connects, lists tag names and disconnects
' on its own. Depending on the alert flag, errors are shown in a message box or written to the
' log, and they are also handed back through the optional ByRef exception.
Imports IHUAPI_Class
Imports Newtonsoft.Json

Public Class clsPROFICY_HISTORIAN_API
    ''' <summary>
    ''' Holds the TagConfigId of the tag being read. When a tag path has no matching row in the
    ''' caller's table, the value from the previous tag stays in place and is written to the new
    ''' rows.
    ''' </summary>
    Dim lngTagConfigId As Long = 0
    ''' <summary>
    ''' Set by ReadTagValue before any reader runs; the readers query the server with this array.
    ''' </summary>
    Dim tags() As String
    Dim strErrorMessage As String
    ''' <summary>
    ''' Connection handle filled in by ihuConnect and read by every API call in the readers. It is 0
    ''' after a failed connect.
    ''' </summary>
    Dim ihuHandel As Integer = 0
    ''' <summary>
    ''' Result table that ReadTagValue creates anew on each call and the private readers fill.
    ''' Because this and the other working state live in fields, overlapping calls on one instance
    ''' would overwrite each other's window, tags and table.
    ''' </summary>
    Dim Historian_DT As DataTable
    Dim dr, dr1 As DataRow
    ''' <summary>
    ''' FromDate and ToDate are built in UTC by ReadTagValue, and the readers rely on them being set
    ''' first.
    ''' </summary>
    Dim FromDate As Proficy.Historian.UserAPI.IHU_TIMESTAMP
    Dim ToDate As Proficy.Historian.UserAPI.IHU_TIMESTAMP
    Dim values As Proficy.Historian.UserAPI.IHU_DATA_SAMPLE() = Nothing
    Dim sample As Proficy.Historian.UserAPI.IHU_DATA_SAMPLE
    Dim result As Proficy.Historian.UserAPI.ihuErrorCode
    Dim tagvalues As Proficy.Historian.UserAPI.IHU_RETRIEVED_DATA_VALUES() = Nothing
    Dim retrievevalue As Proficy.Historian.UserAPI.IHU_RETRIEVED_DATA_VALUES
    Dim timestamps() As Proficy.Historian.UserAPI.IHU_TIMESTAMP
    Dim samplevalues() As Proficy.Historian.UserAPI.ihuValue
    Dim comment()() As Proficy.Historian.UserAPI.IHU_COMMENT
    Dim percents() As Single
    Dim errors() As Proficy.Historian.UserAPI.ihuErrorCode = Nothing
    Dim intLogInterval As UInteger
    Dim multitagvalues As Proficy.Historian.UserAPI.IHU_RETRIEVED_RAW_VALUES() = Nothing
    Dim retrieverawvalue As Proficy.Historian.UserAPI.IHU_RETRIEVED_RAW_VALUES
    ''' <summary>
    ''' One subsecond is a nanosecond, since a millisecond holds 1,000,000 of them. With 10,000
    ''' ticks per millisecond, SubsecondsPerTick works out to 1,000,000 / 10,000 = 100.
    ''' </summary>
    Dim SubsecondsPerMillisecond As Integer = 1000000
    Dim SubsecondsPerTick As Integer = SubsecondsPerMillisecond / TimeSpan.TicksPerMillisecond


    ''' <summary>
    ''' Returns the handle that ihuConnect set through its ByRef argument. A non-OK result resets
    ''' the handle to 0. If an exception is thrown, the handle keeps whatever value it had before.
    ''' </summary>
    Public Function ConnectPROFICY_HISTORIANServer(ByVal strOPCServerName As String, ByVal strOPCUserName As String, ByVal strOPCPassword As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As Integer
        Try

            result = IHUAPI.ihuConnect(strOPCServerName, strOPCUserName, strOPCPassword, ihuHandel)
            ' The error code is compared by its enum name text, so only the member named OK counts
            ' as connected.
            If result.ToString().Trim().ToUpper() = "OK" Then
                WriteErrorLogFile("PROFICY_HISTORIANServer GET CONNECTED.")
            Else
                ihuHandel = 0
                WriteErrorLogFile("PROFICY_HISTORIAN Server NOT CONNECTED." & vbNewLine & "Server Response: " & result.ToString())
            End If

        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile(ex.Message)
            End If
            FuncEx = ex
        End Try
        Return ihuHandel
    End Function
    ''' <summary>
    ''' Disconnects using the field handle rather than the server-name argument. It returns that
    ''' field as it stands, because this method never clears it.
    ''' </summary>
    Public Function DisConnectPROFICY_HISTORIANServer(ByVal strOPCServerName As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As Integer
        Try
            If IHUAPI.ihuIsServerConnected(ihuHandel) = True Then
                IHUAPI.ihuDisconnect(ihuHandel)
            End If
        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile(ex.Message)
            End If
            FuncEx = ex
        End Try
        Return ihuHandel
    End Function
    ''' <summary>
    ''' Returns Nothing when the given handle is not connected or when an exception escapes. The
    ''' private readers catch their own errors, so a table with partial rows can still come back.
    ''' Pattern "R" reads raw data per tag by time, "MR" reads one raw sample per tag starting at
    ''' FromDate, "MT" reads raw data for all tags by time, and any other code reads interpolated
    ''' samples.
    ''' </summary>
    Public Function ReadTagValue(ByVal MyTagDataTable As DataTable, ByVal dtpFromDate As String, ByVal dtpToDate As String, ByVal lngInterval As Long, ByVal ihuHandel As Integer, ByVal strDataPattern As String, ByVal objBackGroundWorker As System.ComponentModel.BackgroundWorker, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim MyHistorian_DT As DataTable = Nothing
        Try
            ' The ihuHandel parameter hides the field here, so only this connection check uses the
            ' caller's value. The readers called below use the field.
            If IHUAPI.ihuIsServerConnected(ihuHandel) = True Then
                strProgress = "READING TAGS FROM PROFICY HISTORIAN SERVER"
                UpdateProgressBar(-1, 100, objBackGroundWorker)
                Historian_DT = New DataTable
                ' For "MT" the table starts without columns. Merge with its default schema action
                ' adds them from the first merged table.
                If strDataPattern <> "MT" Then
                    Historian_DT.Columns.Add("TagConfigId", GetType(Long))
                    Historian_DT.Columns.Add("LogDateTime", GetType(DateTime))
                    Historian_DT.Columns.Add("Value", GetType(System.String))
                    Historian_DT.Columns.Add("Quality", GetType(System.String))
                End If

                ' The window starts earlier than dtpFromDate. For "S" with interval 60 and a start
                ' of 10:00:00, the query begins at 09:59:00. Every other case moves the start back
                ' one second, to 09:59:59.
                If strDataPattern = "S" And lngInterval > 0 Then
                    FromDate = New Proficy.Historian.UserAPI.IHU_TIMESTAMP(DateAdd(DateInterval.Second, -lngInterval, Convert.ToDateTime(dtpFromDate)).ToUniversalTime)
                Else
                    FromDate = New Proficy.Historian.UserAPI.IHU_TIMESTAMP(DateAdd(DateInterval.Second, -1, Convert.ToDateTime(dtpFromDate)).ToUniversalTime)
                End If
                ToDate = New Proficy.Historian.UserAPI.IHU_TIMESTAMP(Convert.ToDateTime(dtpToDate).ToUniversalTime)
                ' Joining on commas and splitting again turns a tag path that contains a comma
                ' into two entries. Rows "A" and "B" give {"A","B"}. An empty table gives one
                ' empty entry.
                tags = String.Join(",", MyTagDataTable.Rows.Cast(Of Object).[Select](Function(row) CStr(row.item("TagPath"))).ToArray()).Split(",")

                If strDataPattern = "R" Then
                    GetRawData(MyTagDataTable, blnMsgBoxAlert, FuncEx)
                ElseIf strDataPattern = "MR" Then
                    GetMultiTagRawDataByCount(MyTagDataTable, blnMsgBoxAlert, FuncEx)
                ElseIf strDataPattern = "MT" Then
                    GetMultiTagRawData(MyTagDataTable, blnMsgBoxAlert, FuncEx)
                Else
                    GetSampleData(MyTagDataTable, lngInterval, blnMsgBoxAlert, FuncEx)
                End If
                MyHistorian_DT = Historian_DT
            End If
        Catch ex As Exception
            ' Because it is assigned only after the reader returns, the result variable stays
            ' Nothing when an exception lands here.
            strErrorMessage = ex.Message & vbNewLine & vbNewLine & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS."
            WriteErrorLogFile("ReadTagValue: " & strErrorMessage)
            If blnMsgBoxAlert = True Then
                MsgBox(strErrorMessage, vbCritical)
            End If
            FuncEx = ex
        End Try
        Return MyHistorian_DT
    End Function


    ''' <summary>
    ''' Opens its own connection, loads the server's tag cache and reads each tag name by index. The
    ''' name goes into both columns, names that come back empty are skipped, and the connection is
    ''' closed in Finally.
    ''' </summary>
    Public Function PopulateTags(ByVal strServerName As String, ByVal strOPCUserName As String, ByVal strOPCPassword As String, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim OPCAE_DT As New DataTable
        Dim intTagCount As Integer = 0
        Dim tagname As String = String.Empty
        Try
            OPCAE_DT.Columns.Add("TagIndex", GetType(String))
            OPCAE_DT.Columns.Add("TagName", GetType(String))
            ' The caller's alert flag and exception holder are passed on to the connect call.
            ihuHandel = ConnectPROFICY_HISTORIANServer(strServerName, strOPCUserName, strOPCPassword, blnMsgBoxAlert, FuncEx)
            If IHUAPI.ihuIsServerConnected(ihuHandel) = True Then
                result = IHUAPI.ihuFetchTagCacheEx(ihuHandel, intTagCount)
                ' Names are read only when the cache fetch returns code 0. Otherwise an empty
                ' two-column table is returned.
                If result = 0 Then
                    For k = 0 To intTagCount - 1
                        ' A failure reading one index is ignored, so the loop moves on to the next
                        ' tag.
                        Try
                            tagname = String.Empty
                            IHUAPI.ihuGetStringTagPropertyByIndex(k, Proficy.Historian.UserAPI.ihuTagProperties.Tagname, tagname)
                            If tagname <> String.Empty Then
                                OPCAE_DT.Rows.Add()
                                OPCAE_DT.Rows(OPCAE_DT.Rows.Count - 1).Item("TagIndex") = tagname.ToString
                                OPCAE_DT.Rows(OPCAE_DT.Rows.Count - 1).Item("TagName") = tagname.ToString
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If
            End If
        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile(ex.Message)
            End If
            FuncEx = ex
        Finally
            If IHUAPI.ihuIsServerConnected(ihuHandel) = True Then
                ' The integer handle fills the string server-name parameter. The disconnect itself
                ' uses the field handle.
                DisConnectPROFICY_HISTORIANServer(ihuHandel)
            End If
        End Try
        Return OPCAE_DT
    End Function

    ''' <summary>
    ''' Issues one raw-by-time read per tag and adds one row per returned sample. A tag whose read
    ''' leaves values as Nothing gets an XML log entry with the result code instead. Any exception
    ''' stops the remaining tags.
    ''' </summary>
    Private Sub GetRawData(ByVal MyTagDataTable As DataTable, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing)
        Try
            For Each strCurrentTag As String In tags
                ' Single quotes in the tag path are doubled so the filter expression stays valid.
                dr = MyTagDataTable.Select("TagPath='" & strCurrentTag.ToString.Replace("'", "''") & "'").FirstOrDefault()
                If Not dr Is Nothing Then
                    lngTagConfigId = dr.Item("TagConfigId")
                End If

                result = IHUAPI.ihuReadRawDataByTime(ihuHandel, strCurrentTag, FromDate, ToDate, values)
                If Not values Is Nothing Then
                    For i As Integer = 0 To values.Length - 1
                        dr = Historian_DT.NewRow()

                        sample = values(i)
                        ' Each sample is disposed once its row is filled.
                        Using sample

                            dr.Item("TagConfigId") = lngTagConfigId
                            If Not sample.ValueObject Is Nothing Then
                                dr.Item("Value") = sample.ValueObject.ToString
                            Else
                                dr.Item("Value") = "null"
                            End If

                            dr.Item("LogDateTime") = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(sample.TimeStamp.ToDateTime.ToLocalTime)
                            ' Quality is stored through the string-typed Quality column.
                            dr.Item("Quality") = sample.Quality
                            Historian_DT.Rows.Add(dr)
                        End Using
                    Next
                Else
                    AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Raw Data", String.Empty, String.Empty, "Nothing", result.ToString)
                End If

            Next
        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile("GetRawData: " & ex.Message)
            End If
            FuncEx = ex
        End Try
    End Sub

    ''' <summary>
    ''' Makes a single interpolated request for all tags and adds one row per sample. The Quality
    ''' column receives the sample's percent-good figure.
    ''' </summary>
    Private Sub GetSampleData(ByVal MyTagDataTable As DataTable, ByVal lngInterval As Long, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing)
        Try

            ' Converts the interval from seconds to milliseconds, so 60 becomes 60000. CInt throws
            ' OverflowException above about 2,147,483 seconds, and that exception is caught below.
            intLogInterval = CInt(lngInterval * 1000)

            result = IHUAPI.ihuRetrieveSampledData(ihuHandel, tags, FromDate, ToDate, Proficy.Historian.UserAPI.ihuSamplingMode.Interpolated, 0, intLogInterval, tagvalues, errors)
            If Not tagvalues Is Nothing Then
                For i As Integer = 0 To tagvalues.Length - 1
                    retrievevalue = tagvalues(i)
                    dr = MyTagDataTable.Select("TagPath='" & retrievevalue.Tagname.ToString.Replace("'", "''") & "'").FirstOrDefault()
                    If Not dr Is Nothing Then
                        lngTagConfigId = dr.Item("TagConfigId")
                    End If

                    Using retrievevalue

                        timestamps = retrievevalue.TimeStamps
                        samplevalues = retrievevalue.DataValues
                        comment = retrievevalue.Comments
                        percents = retrievevalue.PercentGoods

                        ' Timestamps and percents are indexed with the same j as the values, so
                        ' all three arrays must be the same length.
                        For j As Integer = 0 To samplevalues.Length - 1

                            dr = Historian_DT.NewRow()


                            dr.Item("TagConfigId") = lngTagConfigId

                            ' AsObject decodes the raw value according to the tag's data type.
                            If Not samplevalues(j).AsObject(retrievevalue.ValueDataType) Is Nothing Then
                                dr.Item("Value") = samplevalues(j).AsObject(retrievevalue.ValueDataType)
                            Else
                                dr.Item("Value") = "null"
                            End If
                            dr.Item("LogDateTime") = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(timestamps(j).ToDateTime.ToLocalTime)
                            dr.Item("Quality") = percents(j)
                            Historian_DT.Rows.Add(dr)
                        Next
                    End Using
                Next
            End If
        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile(ex.Message)
            End If
            FuncEx = ex
        End Try
    End Sub


    ''' <summary>
    ''' Asks for one sample per tag starting at FromDate and writes one row per tag.
    ''' </summary>
    Private Sub GetMultiTagRawDataByCount(ByVal MyTagDataTable As DataTable, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing)
        Try
            result = IHUAPI.ihuReadMultiTagRawDataByCount(ihuHandel, tags, FromDate, 1, False, multitagvalues, errors)
            If Not multitagvalues Is Nothing Then
                For j As Integer = 0 To multitagvalues.Length - 1
                    dr = Historian_DT.NewRow()
                    retrieverawvalue = multitagvalues(j)
                    dr1 = MyTagDataTable.Select("TagPath='" & retrieverawvalue.Tagname.ToString.Replace("'", "''") & "'").FirstOrDefault()
                    If Not dr1 Is Nothing Then
                        lngTagConfigId = dr1.Item("TagConfigId")
                    End If

                    dr.Item("TagConfigId") = lngTagConfigId
                    Try
                        ' Only the first sample is read. If a tag returned none, the indexing
                        ' error is swallowed and the row is added with only TagConfigId set.
                        If Not retrieverawvalue.Values(0).ValueObject Is Nothing Then
                            dr.Item("Value") = retrieverawvalue.Values(0).ValueObject.ToString
                        Else
                            dr.Item("Value") = "null"
                        End If
                        dr.Item("LogDateTime") = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(retrieverawvalue.Values(0).TimeStamp.ToDateTime.ToLocalTime)
                        dr.Item("Quality") = retrieverawvalue.Values(0).Quality
                    Catch
                    End Try
                    Historian_DT.Rows.Add(dr)
                Next
            Else
                AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Multi Tag Raw Data By Count", String.Empty, String.Empty, "Nothing", result.ToString)
            End If
        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile("GetMultiTagRawDataByCount: " & ex.Message)
            End If
            FuncEx = ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads raw samples for all tags over the window and projects them into rows. It then converts
    ''' them to a DataTable through JSON and merges that into the result. An error on one tag is
    ''' stored in FuncEx and the loop continues with the next tag.
    ''' </summary>
    Private Sub GetMultiTagRawData(ByVal MyTagDataTable As DataTable, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing)
        Try
            result = IHUAPI.ihuReadMultiTagRawDataByTime(ihuHandel, tags, FromDate, ToDate, multitagvalues, errors)

            If Not multitagvalues Is Nothing AndAlso multitagvalues.Length > 0 Then

                For i As Integer = 0 To multitagvalues.Length - 1
                    Try
                        dr = MyTagDataTable.Select("TagPath='" & multitagvalues(i).Tagname.ToString.Replace("'", "''") & "'").FirstOrDefault()

                        If Not dr Is Nothing Then
                            lngTagConfigId = dr.Item("TagConfigId")
                        End If

                        ' The JSON round trip copies the API samples into this project's Values,
                        ' whose TimeStamp and Quality members the projection below reads.
                        Dim jsonSerialize = JsonConvert.SerializeObject(multitagvalues(i).Values, Newtonsoft.Json.Formatting.Indented)
                        Dim deserialize = JsonConvert.DeserializeObject(Of Values())(jsonSerialize)

                        ' If evaluates only the branch it needs, so samples shown as "*" when
                        ' QualityStatus is "2" are not converted, and a missing value is stored as
                        ' "null". Because Select is lazy, an error raised here surfaces later in
                        ' SerializeObject and is caught per tag.
                        Dim query = deserialize.Select(Function(p) New With {
                                         .TagConfigId = lngTagConfigId,
                                         .LogDateTime = TranslateTimeStamp(p.TimeStamp.Seconds, p.TimeStamp.Subseconds),
                                         .Value = If(p.Quality.QualityStatus.ToString = "2", "*", If(p.ValueObject Is Nothing, "null", p.ValueObject.ToString)),
                                         .Quality = p.Quality.QualityStatus.ToString})

                        Dim output = JsonConvert.SerializeObject(query)
                        ' Json.NET picks column types from the first serialized record.
                        Dim dt As DataTable = JsonConvert.DeserializeObject(Of DataTable)(output)
                        'update returned list to datatable
                        Historian_DT.Merge(dt, False)

                    Catch ex As Exception
                        FuncEx = ex
                    End Try

                Next

            Else
                AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Multi Tag Raw Data", String.Empty, String.Empty, "Nothing", result.ToString)
            End If

        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile("GetMultiTagRawData: " & ex.Message)
            End If
            FuncEx = ex
        End Try

    End Sub


    ''' <summary>
    ''' Builds a wide table instead: one LogDateTime column plus one string column per TagConfigId,
    ''' named in brackets. Rows follow the first tag's sample count. Row 0 of the caller's table
    ''' supplies the bad-quality settings. With BadQuality 2, the value is replaced by
    ''' BadQualityValue. With BadQuality 1, the row is removed.
    ''' </summary>
    Private Sub GetMultiTagRawData_BAK(ByVal MyTagDataTable As DataTable, Optional ByVal blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing)
        Try
            result = IHUAPI.ihuReadMultiTagRawDataByTime(ihuHandel, tags, FromDate, ToDate, multitagvalues, errors)
            If Not multitagvalues Is Nothing AndAlso multitagvalues.Length > 0 Then
                ' Add LogDateTime As a Column to Datatable
                Historian_DT.Columns.Add("LogDateTime", GetType(DateTime))
                For i As Integer = 0 To multitagvalues.Length - 1
                    dr = MyTagDataTable.Select("TagPath='" & multitagvalues(i).Tagname.ToString & "'").FirstOrDefault()
                    If Not dr Is Nothing Then
                        lngTagConfigId = dr.Item("TagConfigId")
                        If Not Historian_DT.Columns.Contains("[" & lngTagConfigId.ToString() & "]") Then
                            Historian_DT.Columns.Add("[" & lngTagConfigId.ToString() & "]", GetType(String))
                        End If
                    End If
                Next

                ' Add Data into DataTable
                retrieverawvalue = multitagvalues(0)
                ' Each tag is indexed with j from the first tag's sample count, so every tag needs
                ' at least that many samples.
                For j As Integer = 0 To retrieverawvalue.Values.Count - 1
                    Historian_DT.Rows.Add() 'Add next row
                    Historian_DT.Rows(Historian_DT.Rows.Count - 1).Item("LogDateTime") = AldeBex_Functions.modGeneralFunctions.TranslateDateTime(retrieverawvalue.Values(j).TimeStamp.ToDateTime.ToLocalTime)

                    For k As Integer = 0 To multitagvalues.Length - 1
                        retrieverawvalue = multitagvalues(k)

                        dr = MyTagDataTable.Select("TagPath='" & multitagvalues(k).Tagname.ToString & "'").FirstOrDefault()
                        If Not dr Is Nothing Then
                            lngTagConfigId = dr.Item("TagConfigId")
                            Historian_DT.Rows(Historian_DT.Rows.Count - 1).Item("[" & lngTagConfigId.ToString() & "]") = If(retrieverawvalue.Values(j).ValueObject.ToString, "")
                            '''' Check if the Quality of the data is bad then replace the value
                            If retrieverawvalue.Values(j).Quality.ToString = MyTagDataTable.Rows(0).Item("BadQualityText").ToString And CInt(MyTagDataTable.Rows(0).Item("BadQuality")) = 2 Then
                                Historian_DT.Rows(Historian_DT.Rows.Count - 1).Item("[" & lngTagConfigId.ToString() & "]") = MyTagDataTable.Rows(0).Item("BadQualityValue").ToString
                            End If

                        End If
                    Next k
                    '' It is Not a good idea To remove row As this Shift data To another rows and make it more difficult To analyze
                    '' If Quality Is Bad And Skip Flag is Enabled Remove That Row.
                    If retrieverawvalue.Values(j).Quality.ToString = MyTagDataTable.Rows(0).Item("BadQualityText").ToString And CInt(MyTagDataTable.Rows(0).Item("BadQuality")) = 1 Then
                        Historian_DT.Rows.RemoveAt(Historian_DT.Rows.Count - 1)
                    End If

                Next j

            Else
                AldeBex_Functions.modGeneralFunctions.WriteErrorLogFileXml("Source Data", "OPC_PROFICY_HISTORIAN", "Get Multi Tag Raw Data", String.Empty, String.Empty, "Nothing", result.ToString)
            End If

        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, vbInformation)
            Else
                WriteErrorLogFile("GetMultiTagRawData: " & ex.Message)
            End If
            FuncEx = ex
        End Try

    End Sub

    ''' <summary>
    ''' Seconds count from 1970-01-01 UTC, and subseconds are turned into ticks before the result is
    ''' moved to local time. For example, Seconds 60 and Subseconds 250,000,000 give 00:01:00.25
    ''' UTC. The local DateTime is returned directly, keeping its fractional seconds.
    ''' </summary>
    Function TranslateTimeStamp(ByVal Seconds As Integer, ByVal SubSeconds As Integer) As DateTime
        Dim DT As DateTime = New DateTime(1970, 1, 1, 0, 0, 0, 0, DateTimeKind.Utc)
        Dim NewDT As DateTime = DT.AddSeconds(Seconds)
        ' Dividing by 100 gives a Double, which is rounded to whole ticks. For example, 150
        ' subseconds gives 1.5, which rounds to 2 ticks.
        NewDT = NewDT.AddTicks(SubSeconds / SubsecondsPerTick)
        NewDT = NewDT.ToLocalTime
        TranslateTimeStamp = NewDT
    End Function
End Class
