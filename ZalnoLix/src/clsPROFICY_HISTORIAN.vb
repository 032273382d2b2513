Imports Proficy.Historian.ClientAccess.API
Imports ZalnoLix.modReportFunctions
Imports ZalnoLix.modDeclaration
Imports System.Windows.Forms
Imports AldeBex_Functions.modGeneralFunctions

''' <summary>
''' Reads historian samples into a four-column table. ConnectPROFICY_HISTORIANServer supplies the
''' connection, which the caller then passes to ReadTagValue.
''' </summary>
Public Class clsPROFICY_HISTORIAN
    Dim strTagName As String
    Dim strErrorMessage As String

    Dim Historian_DT As DataTable
    Dim dr As DataRow
    Dim query As DataQueryParams
    Dim errors As ItemErrors
    Dim [set] As New Proficy.Historian.ClientAccess.API.DataSet

    ''' <summary>
    ''' Returns a connected ServerConnection, or Nothing on failure. Depending on blnMsgBoxAlert,
    ''' the error is shown in a message box or written only to the log file.
    ''' </summary>
    Public Function ConnectPROFICY_HISTORIANServer(strOPCServerName As String, Optional blnMsgBoxAlert As Boolean = True) As ServerConnection
        ConnectPROFICY_HISTORIANServer = Nothing
        Try
            Dim objServerConnection As New ServerConnection(New ConnectionProperties With {.ServerHostName = strOPCServerName})
            objServerConnection.Connect()

            ConnectPROFICY_HISTORIANServer = objServerConnection

        Catch ex As Exception
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, MsgBoxStyle.Information)
            Else
                WriteErrorLogFile(ex.Message)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs one interpolated query per row of MyTagDataTable, using the row's TagPath as the tag
    ''' name. It appends one output row per returned sample, labelled with that row's TagConfigId.
    ''' Returns Nothing when the connection is missing or not connected, or when any query throws;
    ''' in that case rows already read are discarded, and the exception is logged and handed back
    ''' through FuncEx.
    ''' </summary>
    Public Function ReadTagValue(MyTagDataTable As DataTable, dtpFromDate As String, dtpToDate As String, lngInterval As Long, objPROFICY_HISTORIANServer As ServerConnection, objBackGroundWorker As System.ComponentModel.BackgroundWorker, Optional TableType As String = "", Optional blnMsgBoxAlert As Boolean = True, Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ReadTagValue = Nothing
        Try
            If IsNothing(objPROFICY_HISTORIANServer) = True Then Exit Function
            If objPROFICY_HISTORIANServer.IsConnected() = False Then Exit Function

            strProgress = "READING TAGS FROM PROFICY HISTORIAN SERVER"
            UpdateProgressBar(-1, 100, objBackGroundWorker)

            Historian_DT = New DataTable
            Historian_DT.Columns.Add("TagConfigId", GetType(Long))
            Historian_DT.Columns.Add("LogDateTime", GetType(DateTime))
            Historian_DT.Columns.Add("Value", GetType(String))
            Historian_DT.Columns.Add("Quality", GetType(String))

            Dim tag_list As List(Of String) = New List(Of String)

            For i As Integer = 0 To MyTagDataTable.Rows.Count - 1
                ' The list is cleared on each pass, so every query names exactly one tag.
                tag_list.Clear()
                strTagName = MyTagDataTable.Rows(i)("TagPath").ToString & ""

                tag_list.Add(strTagName)

                Dim criteria As DataCriteria
                criteria = New DataCriteria()
                criteria.Interval = lngInterval
                criteria.IntervalType = CType(5, DataCriteria.IntervalTypes)
                criteria.SamplingMode = DataCriteria.SamplingModeType.Interpolated
                criteria.Tagnames = New HashSet(Of String)(tag_list)
                criteria.Start = TranslateDateTime(dtpFromDate)
                criteria.End = TranslateDateTime(dtpToDate)

                query = New InterpolatedQuery(TranslateDateTime(dtpFromDate), TranslateDateTime(dtpToDate), 10, strTagName) With {
                    .Fields = CType(7, DataFields),
                    .Criteria = criteria
                }

                objPROFICY_HISTORIANServer.IData.Query(query, [set], errors)

                ' The number of samples is taken from the first entry in the result set, while the
                ' values themselves are looked up by the current tag name.
                If [set].Count > 0 Then
                    Dim length As Integer = [set].Values(0).Values().Length
                    For j As Integer = 0 To length - 1
                        dr = Historian_DT.NewRow()
                        dr("TagConfigId") = MyTagDataTable.Rows(i)("TagConfigId")
                        ' A missing value is stored as the text "null" rather than as DBNull.
                        If IsNothing([set](strTagName).GetValue(j)) = False Then
                            dr("Value") = [set](strTagName).GetValue(j).ToString
                        Else
                            dr("Value") = "null"
                        End If
                        ' Each sample time is moved forward by 330 minutes before it is stored;
                        ' for example, 10:00 becomes 15:30.
                        dr("LogDateTime") = TranslateDateTime(DateAdd(DateInterval.Minute, 330, Convert.ToDateTime([set](strTagName).GetTime(j))))

                        ' The Quality column holds the sample's percent-good figure as text.
                        dr("Quality") = [set](strTagName).GetQuality(j).PercentGood.ToString
                        Historian_DT.Rows.Add(dr)
                    Next
                End If
            Next

            ReadTagValue = Historian_DT
        Catch ex As Exception
            strErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS."
            WriteErrorLogFile(strErrorMessage)
            If blnMsgBoxAlert = True Then
                MsgBox(strErrorMessage, MsgBoxStyle.Critical)
            End If
            FuncEx = ex
        End Try
    End Function
End Class
