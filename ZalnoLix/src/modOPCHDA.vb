' Reads historical tag data from an OPC HDA server over COM and returns it as a DataTable of tag
' name, timestamp and value rows. ConnectOPCHDA must run first, because it stores the connected
' server in a module field that ReadTagValue, DisconnectServer and ReleaseAllItems all use.
' ReadTagValue clears any leftover items, then registers and validates each requested tag. It then
' reads processed values for the whole time span and releases the items again. Besides the table,
' a read fills the public strColumnList and strTimeData arrays, and failures are gathered as text
' in strErrorMessage.
Imports Opc
Imports Opc.Da
Imports Opc.Ua
Imports AldeBex_Functions.modGeneralFunctions
Imports System.Security.AccessControl
Imports System.Security.Principal

Public Module modOPCHDA
    Dim HDA_WinCCOPCServer As Opc.Hda.Server
    Dim HDA_COMFactory As OpcCom.Factory
    Dim HDA_SS As Opc.Hda.ServerStatus
    Dim itemIdentifier As Opc.ItemIdentifier
    Dim items() As Opc.ItemIdentifier
    Dim addItemResults() As Opc.IdentifiedResult
    Dim validateItemResults() As Opc.IdentifiedResult
    Dim ItemsList() As Opc.Hda.Item
    Dim StartTime As Opc.Hda.Time
    Dim EndTime As Opc.Hda.Time
    ''' <summary>
    ''' Holds the timestamps of the first tag's values only, and is rewritten on each successful
    ''' read.
    ''' </summary>
    Public strTimeData() As String
    Public strColumnList() As String
    Dim strErrorMessage As String

    ''' <summary>
    ''' Names of tags that failed validation, filled from index 0, so index 0 still being Nothing
    ''' means every tag passed.
    ''' </summary>
    Dim strErrorTag() As String
    ''' <summary>
    ''' Returns "OK" or the exception text instead of throwing, so the caller must compare the
    ''' returned string.
    ''' </summary>
    Public Function ConnectOPCHDA(ByVal strOPCHDAServerName As String) As String
        Dim strResult As String
        Try
            HDA_COMFactory = New OpcCom.Factory()

            HDA_SS = New Opc.Hda.ServerStatus()

            Dim server As Opc.Hda.Server = New Opc.Hda.Server(HDA_COMFactory, Nothing)
            ' The name string is parsed as an OPC URL, so it must be in a form Opc.URL accepts.
            server.Url = New Opc.URL(strOPCHDAServerName)

            HDA_WinCCOPCServer = server
            HDA_WinCCOPCServer.Connect()
            strResult = "OK"
        Catch ex As Exception
            If Not HDA_WinCCOPCServer Is Nothing Then HDA_WinCCOPCServer.Dispose()
            If Not HDA_COMFactory Is Nothing Then HDA_COMFactory.Dispose()
            strResult = ex.Message
        End Try
        Return strResult
    End Function

    Public Function ReadTagValue(strTagPath() As String, dtpFromDate As String, dtpToDate As String, lngInterval As Long) As DataTable
        Dim iResultValues() As Opc.Hda.ItemValueCollection
        Dim iValue As Opc.Hda.ItemValue
        Dim dt As DataTable
        ReadTagValue = Nothing
        strErrorMessage = String.Empty
        Try
            ' If there is no server or it is not connected, nothing is read and the function
            ' returns Nothing.
            If IsNothing(HDA_WinCCOPCServer) = False Then
                If HDA_WinCCOPCServer.IsConnected = True Then
                    ' Releasing leftovers first makes the server's Items collection hold only the
                    ' tags created below, and the ItemsList loop relies on that.
                    ReleaseAllItems()
                    ReDim strErrorTag(strTagPath.Length)
                    Dim iCount As Integer = 0
                    ReDim ItemsList(strTagPath.Length - 1)
                    ReDim strColumnList(strTagPath.Length - 1)
                    For itmTick As Integer = 0 To UBound(strTagPath)
                        strColumnList(itmTick) = strTagPath(itmTick)
                        ' Each tag is created and validated on its own, so a bad tag is identified
                        ' by name without stopping the others.
                        itemIdentifier = New Opc.ItemIdentifier(strTagPath(itmTick))
                        items = {itemIdentifier}

                        ' activate the OPC items
                        addItemResults = HDA_WinCCOPCServer.CreateItems(items)
                        ' check whether the OPC item is available

                        validateItemResults = HDA_WinCCOPCServer.ValidateItems(items)
                        ' Validation is judged by the text of the result ID. Any ID whose name
                        ' lacks "_OK" marks the tag as failed and appends its name to
                        ' strErrorMessage on a new line.
                        If validateItemResults(0).ResultID.ToString.Contains("_OK") = False Then
                            strErrorTag(iCount) = strTagPath(itmTick)
                            If strErrorMessage = String.Empty Then
                            Else
                                strErrorMessage += vbCrLf
                            End If
                            strErrorMessage += strTagPath(itmTick)
                            iCount += 1
                        End If
                    Next
                    ' The read goes ahead only when no tag failed. For example, three tags with
                    ' the second invalid yields Nothing, all items released, and strErrorMessage
                    ' holding just that tag's name.
                    If IsNothing(strErrorTag(0)) Then
                        Dim iCount2 As Integer = 0
                        ' ItemsList is filled in the order of the server's Items collection,
                        ' copying each item's name and server handle so ReadProcessed can address
                        ' it.
                        For Each iItem As Opc.ItemIdentifier In HDA_WinCCOPCServer.Items
                            ItemsList(iCount2) = New Opc.Hda.Item() With {
                            .AggregateID = 1,
                            .ItemName = iItem.ItemName,
                            .ServerHandle = iItem.ServerHandle}
                            iCount2 += 1
                        Next

                        ' Each string is parsed with CDate under the current culture and rebuilt
                        ' field by field down to milliseconds; an unparseable string throws into
                        ' the outer Catch.
                        StartTime = New Opc.Hda.Time(New Date(CDate(dtpFromDate).Year, CDate(dtpFromDate).Month, CDate(dtpFromDate).Day, CDate(dtpFromDate).Hour, CDate(dtpFromDate).Minute, CDate(dtpFromDate).Second, CDate(dtpFromDate).Millisecond))
                        EndTime = New Opc.Hda.Time(New Date(CDate(dtpToDate).Year, CDate(dtpToDate).Month, CDate(dtpToDate).Day, CDate(dtpToDate).Hour, CDate(dtpToDate).Minute, CDate(dtpToDate).Second, CDate(dtpToDate).Millisecond))

                        Try
                            ' lngInterval is passed straight through as the processing interval,
                            ' and the server returns one value collection per item.
                            iResultValues = HDA_WinCCOPCServer.ReadProcessed(StartTime, EndTime, lngInterval, ItemsList)
                            dt = New DataTable()
                            dt.Columns.Add("TagName")
                            dt.Columns.Add("TimeStamp")
                            dt.Columns.Add("TagValue")
                            Dim iItemValueCount As Long = 0
                            Dim iTimeDataStamp As Integer = 0
                            Dim itemCount As Integer = 0
                            For Each iItem As Opc.Hda.ItemValueCollection In iResultValues
                                For Each iValue In iItem
                                    dt.Rows.Add()
                                    ' The collection is cast to ItemIdentifier to get its tag
                                    ' name, so every row carries its tag.
                                    dt.Rows(dt.Rows.Count - 1)(0) = CType(iItem, Opc.ItemIdentifier).ItemName
                                    dt.Rows(dt.Rows.Count - 1)(1) = TranslateDateTime(iValue.Timestamp)
                                    dt.Rows(dt.Rows.Count - 1)(2) = iValue.Value
                                    dt.AcceptChanges()
                                    ' Only the first collection feeds strTimeData; iItemValueCount
                                    ' keeps counting through later collections, but they skip the
                                    ' write. With two tags of three values each, the table gets
                                    ' six rows and strTimeData holds three timestamps at indices 0
                                    ' to 2 in a four-slot array.
                                    If itemCount = 0 Then
                                        If iTimeDataStamp = 0 Then
                                            ReDim strTimeData(iItem.Count)
                                            iTimeDataStamp += 1
                                        End If
                                        strTimeData(iItemValueCount) = TranslateDateTime(iValue.Timestamp)
                                    End If
                                    iItemValueCount += 1
                                Next
                                itemCount += 1
                            Next
                            ReadTagValue = dt
                        Catch ex As Exception
                            ' A failed read leaves the result as Nothing, but the items are still
                            ' released below.
                            strErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS"
                        End Try
                        HDA_WinCCOPCServer.ReleaseItems(ItemsList)
                    Else
                        ReleaseAllItems()
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            strErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS"
        End Try
    End Function
    ''' <summary>
    ''' Exceptions are swallowed, so calling this without a prior connection does nothing visible.
    ''' </summary>
    Public Sub DisconnectServer()
        Try
            If HDA_WinCCOPCServer.IsConnected = True Then
                HDA_WinCCOPCServer.Disconnect()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Releases every item currently held in the server's item collection.
    ''' </summary>
    Private Sub ReleaseAllItems()
        Dim lstItems As New List(Of Opc.ItemIdentifier)
        For Each iItem As Opc.ItemIdentifier In HDA_WinCCOPCServer.Items
            lstItems.Add(iItem)
        Next
        ' Skips the release call when the server holds no items.
        If lstItems.Count > 0 Then
            HDA_WinCCOPCServer.ReleaseItems(lstItems.ToArray())
        End If
    End Sub
End Module
