' Wraps the OPC HDA client library for a Windows Forms front end. It connects to and disconnects
' from a historical data server, lists local HDA servers in a ComboBox, and browses the server's
' address space into a TreeView one level at a time. Both read functions take a table with TagPath
' and TagConfigId columns and create and validate one server item per row. If any item fails, they
' stop and return the bad paths; otherwise they request processed history between two dates and
' return it as a DataTable. Item lists, tag lookup arrays and the step breadcrumb live in class
' fields, and each read overwrites them.
Imports Opc.Hda
Imports System.Data
Imports System.Windows.Forms
Imports Opc
Imports AldeBex_Functions.modGeneralFunctions
Public Class clsOPCHDA

    ''''''''''''''''''''' VARIABLE
    Public strErrorTag() As String
    ''' <summary>
    ''' Holds the tag paths that failed validation in the latest read, one per line. It is reset to
    ''' empty at the start of each read and replaced by the exception text plus breadcrumb if the
    ''' read throws.
    ''' </summary>
    Public strOPCErrorMessage As String
    ''' <summary>
    ''' Holds a breadcrumb string despite its name, and it is appended to error messages to show how
    ''' far a read got. For one valid tag "A" it grows "1-A", then "2-1-A", then "3-2-1-A", then
    ''' "0-3-2-1-A", and it keeps growing across tags until it is reset to "11".
    ''' </summary>
    Public intSteps As String
    Dim objItemIdentifier As ItemIdentifier
    Dim items() As ItemIdentifier
    Dim addItemResults() As IdentifiedResult
    Dim validateItemResults() As IdentifiedResult

    ''' <summary>
    ''' Holds one entry per input tag row, each carrying the server handle of a created item. The
    ''' same array is passed to ReadProcessed and then to ReleaseItems.
    ''' </summary>
    Dim ItemsList() As Opc.Hda.Item
    Dim StartTime As Time
    Dim EndTime As Time
    ''' <summary>
    ''' Filled only by ReadTagValue, with the timestamps of the first item collection returned. It
    ''' gets Count + 1 slots, so the last slot stays Nothing.
    ''' </summary>
    Public strTimeData() As String
    ''' <summary>
    ''' Runs parallel to strTagConfigId: index k holds the TagPath of input row k. Results are
    ''' mapped back by finding the item name here and reading the same index there.
    ''' </summary>
    Public strColumnList() As String
    Public strTagConfigId() As String
    ''' <summary>
    ''' Holds the result of Array.IndexOf during result mapping. It is -1 when a returned item name
    ''' matches no TagPath, and the following array access then throws and is handled by the local
    ''' Catch.
    ''' </summary>
    Public lngTagIndex As Long
    Public strOPCServerError As String
    ''''''''''''''''''''' LOCAL VARIABLE'
    Private myDataTabel As DataTable
    Private objDataColumn As DataColumn

    ''' <summary>
    ''' Returns a connected server, or Nothing on any failure. On failure the error goes to a
    ''' message box when blnMsgBoxAlert is True, and to the log file otherwise.
    ''' </summary>
    Function ConnectOPCServer(strServerULR As String, Optional blnMsgBoxAlert As Boolean = True) As Opc.Hda.Server
        Dim objOPCServer As Opc.Hda.Server = Nothing

        Dim Factory As New OpcCom.Factory
        'Create a server object.

        Try
            ' The factory is handed to the server here and is disposed only on the failure path,
            ' because a working server keeps using it.
            ConnectOPCServer = New Opc.Hda.Server(Factory, Nothing)
            ConnectOPCServer.Url = New Opc.URL(strServerULR)

            ConnectOPCServer.Connect()
        Catch ex As Exception
            If Not ConnectOPCServer Is Nothing Then ConnectOPCServer.Dispose()
            Factory.Dispose()
            ConnectOPCServer = Nothing
            If blnMsgBoxAlert = True Then
                MsgBox(ex.Message, MsgBoxStyle.Information)
            Else
                WriteErrorLogFile("ConnectOPCServer:- " & ex.Message)
            End If
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when a non-null, connected server was actually disconnected. A null or
    ''' already-disconnected server gives False with no message.
    ''' </summary>
    Function DisconnectOPCServer(ByVal objHDAOPCServer As Opc.Hda.Server) As Boolean

        DisconnectOPCServer = False

        Try
            If Not objHDAOPCServer Is Nothing Then
                If objHDAOPCServer.IsConnected Then
                    objHDAOPCServer.Disconnect()
                    DisconnectOPCServer = True
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Function

    ''' <summary>
    ''' Fills only the top level of the tree. Each node keeps its BrowseElement in Tag, which
    ''' GetChildTags later reads to browse one level deeper.
    ''' </summary>
    Public Sub BrowseHDAItems(ByVal tvHDAServerItems As TreeView, ByVal objHDAOPCServer As Opc.Hda.Server)
        tvHDAServerItems.Nodes.Clear()

        Dim nodBrowseNode As TreeNode

        ' A null identifier asks the browser for the root of the address space.
        Dim id As ItemIdentifier = Nothing

        'get the root elements.
        Dim elements As BrowseElement() = GetHDABrowseElements(id, objHDAOPCServer)

        ' GetHDABrowseElements returns Nothing on any browse error, so a failed browse simply
        ' leaves the tree empty.
        If elements Is Nothing Then Return


        'display the root elements.
        For Each item As BrowseElement In elements

            Try

                nodBrowseNode = New TreeNode
                nodBrowseNode.Text = item.Name
                nodBrowseNode.Name = item.Name
                nodBrowseNode.Tag = item

                tvHDAServerItems.Nodes.Add(nodBrowseNode)

            Catch ex As Exception

            End Try

        Next

    End Sub

    ''' <summary>
    ''' Browses the children of id, or the root when id is Nothing. Any exception, including a null
    ''' server, is swallowed and reported to the caller only as Nothing.
    ''' </summary>
    Function GetHDABrowseElements(ByVal id As ItemIdentifier, ByVal objHDAOPCServer As Opc.Hda.Server) As BrowseElement()

        Try
            Dim filter As New BrowseFilter()
            ' Attribute 13 with an Equal operator and no FilterValue set is what this browser is
            ' created with; resultIDs receives the per-filter results but is not inspected.
            filter.AttributeID = 13
            filter.Operator = Opc.Hda.Operator.Equal
            Dim filters() As BrowseFilter = New BrowseFilter() {filter}
            Dim resultIDs() As ResultID = Nothing


            ' The Using block disposes the browser even when Browse throws, before the Catch
            ' returns Nothing.
            Using browser As Opc.Hda.IBrowser = objHDAOPCServer.CreateBrowser(filters, resultIDs)

                Dim elements As BrowseElement() = browser.Browse(id)

                Return elements
            End Using
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Expands the currently selected node on demand: it rebuilds an ItemIdentifier from the
    ''' BrowseElement stored in the node's Tag, browses that item's children and replaces the node's
    ''' existing children with them. Calling it again on the same node refreshes rather than
    ''' duplicates the children.
    ''' </summary>
    Public Sub GetChildTags(ByVal tvHDAServerItems As TreeView, ByVal objHDAOPCServer As Opc.Hda.Server)
        If Not tvHDAServerItems Is Nothing Then

            Dim ndBrowseNode As TreeNode
            Dim beItem As BrowseElement

            ndBrowseNode = tvHDAServerItems.SelectedNode

            If ndBrowseNode Is Nothing Then Exit Sub

            ' This relies on the node's Tag holding a BrowseElement, as set by BrowseHDAItems or
            ' by this method.
            beItem = ndBrowseNode.Tag

            Try
                If Not beItem Is Nothing Then
                    WriteErrorLogFile(beItem.ItemName)
                Else
                    WriteErrorLogFile("beItem.ToString")
                End If
            Catch ex As Exception
                WriteErrorLogFile("beItem.ToString" & ex.Message)
            End Try

            Dim OPCItem As New ItemIdentifier(beItem.ItemPath, beItem.ItemName)

            If Not OPCItem Is Nothing Then
                WriteErrorLogFile("OPCItem not nothing")
            Else
                WriteErrorLogFile("OPCItem is not nothing")
            End If

            Dim elements As BrowseElement() = GetHDABrowseElements(OPCItem, objHDAOPCServer)

            If Not elements Is Nothing Then
                WriteErrorLogFile(elements.Length)
            End If

            If Not elements Is Nothing Then
                ' Existing children are cleared only when the browse succeeded, so a failed browse
                ' keeps whatever was shown before.
                ndBrowseNode.Nodes.Clear()

                For Each item As BrowseElement In elements
                    Dim id As New ItemIdentifier(item.ItemPath, item.ItemName)

                    ' create the node.
                    Dim node As New TreeNode()
                    node.Text = item.Name
                    node.Name = item.Name
                    node.Tag = item

                    ' add the node to the tree.
                    ndBrowseNode.Nodes.Add(node)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists HDA 1.0 servers registered on the local machine by name. With no servers found,
    ''' setting SelectedIndex to 0 raises an exception, which the Catch shows in a message box.
    ''' </summary>
    Sub PopulateOPCServer(ByVal cmbObj As ComboBox)
        Dim i As Integer = 0

        cmbObj.Items.Clear()


        Try
            'Get a list of servers on the local machine
            Dim se As New OpcCom.ServerEnumerator
            Dim servers As Opc.Server() = se.GetAvailableServers(Opc.Specification.COM_HDA_10, "localhost", Nothing)

            'List the available servers
            For Each s As Opc.Server In servers

                cmbObj.Items.Add(s.Name)
            Next

            cmbObj.SelectedIndex = 0
        Catch exp As System.Exception
            MessageBox.Show(exp.ToString(), "Error Getting OPC Servers", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns one row per distinct timestamp, with a LogDateTime column and one column per
    ''' TagConfigId named with literal brackets, for example "[5]". Returns Nothing for a missing or
    ''' disconnected server or an invalid tag. On read errors it reports through strOPCError and
    ''' FuncEx, and through a message box if blnMsgBoxAlert is set.
    ''' </summary>
    Function ReadTagValue_BAK(ByVal MyTagDataTable As DataTable, ByVal dtpFromDate As String, ByVal dtpToDate As String, ByVal lngInterval As Long, ByVal objHDAOPCServer As Opc.Hda.Server, ByVal objBackGroundWorker As System.ComponentModel.BackgroundWorker, _
                                            Optional ByVal TableType As String = "", Optional blnMsgBoxAlert As Boolean = True, Optional ByRef strOPCError As String = "", Optional ByRef FuncEx As Exception = Nothing) As DataTable
        Dim objOPCItem As ItemIdentifier
        strOPCErrorMessage = String.Empty

        Try

            If IsNothing(objHDAOPCServer) Then Return Nothing
            If objHDAOPCServer.IsConnected = False Then Return Nothing


            strProgress = "READING TAGS FROM OPC SERVER"
            UpdateProgressBar(-1, 100, objBackGroundWorker)
            ' Each failing tag is written to the next free slot, so slot 0 is filled exactly when
            ' at least one tag failed; this is the test used after the loop.
            ReDim strErrorTag(MyTagDataTable.Rows.Count)

            Dim i As Integer = 0

            ReDim ItemsList(MyTagDataTable.Rows.Count - 1)
            ReDim strColumnList(MyTagDataTable.Rows.Count - 1)
            ReDim strTagConfigId(MyTagDataTable.Rows.Count - 1)

            intSteps = "1"

            For lngTagIndex As Integer = 0 To MyTagDataTable.Rows.Count - 1

                strColumnList(lngTagIndex) = MyTagDataTable.Rows(lngTagIndex)("TagPath")
                strTagConfigId(lngTagIndex) = MyTagDataTable.Rows(lngTagIndex)("TagConfigId")

                ' Create an item
                objItemIdentifier = New ItemIdentifier(MyTagDataTable.Rows(lngTagIndex)("TagPath").ToString())

                items = New ItemIdentifier() {objItemIdentifier}
                intSteps &= "-" & MyTagDataTable.Rows(lngTagIndex)("TagPath")
                ' Items are created and validated one at a time, so a failure can be pinned to a
                ' single TagPath.
                addItemResults = objHDAOPCServer.CreateItems(items)

                intSteps = "2-" & intSteps
                ' Validate the item as this verifies data access can supply
                ' a value for the item.
                validateItemResults = objHDAOPCServer.ValidateItems(items)
                intSteps = "3-" & intSteps
                ' Check the item was successfully validated.

                If (Not (validateItemResults(0).ResultID.ToString.Contains("_OK"))) Then
                    strErrorTag(i) = MyTagDataTable.Rows(lngTagIndex)("TagPath")

                    If strOPCErrorMessage <> String.Empty Then
                        strOPCErrorMessage &= vbCrLf
                    End If
                    strOPCErrorMessage &= MyTagDataTable.Rows(lngTagIndex)("TagPath")
                    i += 1
                End If

                intSteps = i.ToString & "-" & intSteps

            Next


            intSteps = "11"
            If IsNothing(strErrorTag(0)) = False Then
                WriteErrorLogFile("TAG IS INVALID" & vbCrLf & strOPCErrorMessage)
                strOPCError = "TAG IS INVALID " & strOPCErrorMessage
                ' Releases every item the server holds before returning, so the next read starts
                ' with no leftover items.
                ReleaseServerItems(objHDAOPCServer)
                Return Nothing
            Else
                i = 0

                ' ItemsList has one slot per tag row, so this loop expects the server to hold
                ' exactly the items created above. Every item is requested with aggregate 1 and
                ' addressed by its server handle.
                For Each objOPCItem In objHDAOPCServer.Items
                    ItemsList(i) = New Opc.Hda.Item With {.AggregateID = 1,
                                                  .ItemName = objOPCItem.ItemName,
                                                  .ServerHandle = objOPCItem.ServerHandle}
                    i += 1
                Next

            End If


            intSteps = "2"

            ' Create the request start and end times.
            StartTime = New Time(New DateTime(CDate(dtpFromDate).Year, CDate(dtpFromDate).Month, CDate(dtpFromDate).Day, CDate(dtpFromDate).Hour, CDate(dtpFromDate).Minute, CDate(dtpFromDate).Second, CDate(dtpFromDate).Millisecond))
            EndTime = New Time(New DateTime(CDate(dtpToDate).Year, CDate(dtpToDate).Month, CDate(dtpToDate).Day, CDate(dtpToDate).Hour, CDate(dtpToDate).Minute, CDate(dtpToDate).Second, CDate(dtpToDate).Millisecond))

            intSteps = "2.1"

            Try
                ' Returns one ItemValueCollection per requested item, each holding the processed
                ' samples at lngInterval spacing over the range.
                Dim itemValues() As ItemValueCollection = objHDAOPCServer.ReadProcessed(StartTime, EndTime, lngInterval, ItemsList)

                intSteps = "2.2"

                myDataTabel = New DataTable

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                intSteps = "3"

                Dim lngTagCount As Long = 0
                Dim lngTagIndexCount As Integer = 0
                Dim lngTotalTagRead As Integer = 0

                Dim objTagConfigId As Object = Nothing
                Dim objLogDate As Object = Nothing
                Dim objTagValue As Object = Nothing
                Dim myDatRow As DataRow = Nothing

                ' Maps a timestamp to its row so that samples from different tags at the same time
                ' land in one row. For example, tag 5 and tag 7 both sampled at 10:00 produce a
                ' single row with both [5] and [7] set.
                Dim myDataRowDic As Dictionary(Of Date, DataRow) = New Dictionary(Of Date, DataRow)

                myDataTabel.Columns.Add("LogDateTime", GetType(DateTime))

                lngProgress = 0

                For Each vItemValues As ItemValueCollection In itemValues

                    intSteps = "4"

                    UpdateProgressBar(lngTotalTagRead, itemValues.Count, objBackGroundWorker)

                    For lngTagCount = 0 To vItemValues.Count - 1

                        intSteps = "5"
                        Try
                            ' A name missing from strColumnList gives -1, the array access throws,
                            ' and the sample is filed under TagConfigId "0" instead.
                            lngTagIndex = Array.IndexOf(strColumnList, vItemValues.ItemName)
                            objTagConfigId = strTagConfigId(lngTagIndex)

                        Catch ex As Exception
                            WriteErrorLogFile("OPCHDA Tag Reading:-" & ex.Message)
                            objTagConfigId = "0"
                            FuncEx = ex
                        End Try


                        objLogDate = vItemValues(lngTagCount).Timestamp
                        objTagValue = DBNull.Value

                        Try
                            If IsDBNull(vItemValues(lngTagCount).Value) = False Then
                                If TableType = "MKT" Then
                                    ' For "MKT" the value must convert to Decimal, otherwise the
                                    ' Catch logs it and leaves DBNull. The column is created
                                    ' without a type, so it stores the value as text either way.
                                    objTagValue = CDec(vItemValues(lngTagCount).Value)
                                Else
                                    objTagValue = CStr(vItemValues(lngTagCount).Value)
                                End If
                            End If

                        Catch ex As Exception
                            WriteErrorLogFile("DBNull:" & ex.Message)
                            FuncEx = ex
                        End Try

                        ' Columns are added lazily the first time a TagConfigId appears, so the
                        ' column order follows the order in which the server returns items.
                        If myDataTabel.Columns.Contains("[" & objTagConfigId & "]") = False Then
                            myDataTabel.Columns.Add("[" & objTagConfigId & "]")
                        End If

                        If myDataRowDic.ContainsKey(CDate(objLogDate)) = True Then
                            myDataRowDic(CDate(objLogDate))("[" & objTagConfigId & "]") = objTagValue
                        Else
                            myDatRow = myDataTabel.NewRow()
                            myDatRow(0) = objLogDate
                            myDatRow("[" & objTagConfigId & "]") = objTagValue

                            myDataRowDic.Add(CDate(objLogDate), myDatRow)

                            myDataTabel.Rows.Add(myDatRow)

                        End If

                    Next

                    ' Marks the rows as Unchanged after each item collection, so callers see no
                    ' pending Added rows.
                    myDataTabel.AcceptChanges()

                    lngTotalTagRead += 1
                Next


                intSteps = "6"

                ReadTagValue_BAK = myDataTabel

            Catch ex As Exception
                ' Failures inside the read are reported here, yet execution still falls through to
                ' ReleaseItems below. The function then returns Nothing, because its result was
                ' never assigned.
                strOPCErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS (" & intSteps.ToString & ")"

                WriteErrorLogFile(strOPCErrorMessage)
                If blnMsgBoxAlert = True Then
                    MsgBox(strOPCErrorMessage, MsgBoxStyle.Critical)
                End If

                strOPCError = strOPCErrorMessage

                FuncEx = ex
            End Try

            intSteps = "7"

            ' Releases the items even when the read failed, though not when an exception is thrown
            ' before this point and caught by the outer Catch.
            objHDAOPCServer.ReleaseItems(ItemsList)

        Catch ex As Exception
            ' Catches failures during item creation, time parsing (CDate on a bad string) and
            ' release, tagging the message with the breadcrumb of the last step reached.
            strOPCErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS (" & intSteps.ToString & ")"

            WriteErrorLogFile(strOPCErrorMessage)
            If blnMsgBoxAlert = True Then
                MsgBox(strOPCErrorMessage, MsgBoxStyle.Critical)
            End If

            strOPCError = strOPCErrorMessage

            FuncEx = ex

        End Try

    End Function
    ''' <summary>
    ''' Builds one row per sample instead of one per timestamp, with TagConfigId, TagPath,
    ''' LogDateTime and TagValue. TagValue is Decimal for "MKT" tables and String otherwise.
    ''' Validation, error handling and item release follow ReadTagValue_BAK.
    ''' </summary>
    Function ReadTagValue(ByVal MyTagDataTable As DataTable, ByVal dtpFromDate As String, ByVal dtpToDate As String, ByVal lngInterval As Long, ByVal objHDAOPCServer As Opc.Hda.Server, ByVal objBackGroundWorker As System.ComponentModel.BackgroundWorker, _
                                            Optional ByVal TableType As String = "", Optional blnMsgBoxAlert As Boolean = True, Optional ByRef strOPCError As String = "", Optional ByRef FuncEx As Exception = Nothing) As DataTable
        ' The validation and release path is the same as in ReadTagValue_BAK. Only the shape of
        ' the returned table and the timestamped log lines differ.
        Dim objOPCItem As ItemIdentifier
        strOPCErrorMessage = String.Empty

        Try

            If IsNothing(objHDAOPCServer) Then Return Nothing
            If objHDAOPCServer.IsConnected = False Then Return Nothing

            WriteErrorLogFile("NORTHWIND START READING TAGS:- " & TranslateDateTime(Now))

            strProgress = "READING TAGS FROM OPC SERVER"
            UpdateProgressBar(-1, 100, objBackGroundWorker)

            WriteErrorLogFile("NORTHWIND TOTAL TAGS:- " & MyTagDataTable.Rows.Count)

            ' Slot 0 being non-Nothing after the loop means at least one tag failed validation.
            ReDim strErrorTag(MyTagDataTable.Rows.Count)

            Dim i As Integer = 0

            ReDim ItemsList(MyTagDataTable.Rows.Count - 1)
            ReDim strColumnList(MyTagDataTable.Rows.Count - 1)
            ReDim strTagConfigId(MyTagDataTable.Rows.Count - 1)

            intSteps = "1"
            WriteErrorLogFile("NORTHWIND START CREATE & VALIDATE TAGS:- " & TranslateDateTime(Now))
            For lngTagIndex As Integer = 0 To MyTagDataTable.Rows.Count - 1

                strColumnList(lngTagIndex) = MyTagDataTable.Rows(lngTagIndex)("TagPath")
                strTagConfigId(lngTagIndex) = MyTagDataTable.Rows(lngTagIndex)("TagConfigId")

                ' Create an item
                objItemIdentifier = New ItemIdentifier(MyTagDataTable.Rows(lngTagIndex)("TagPath").ToString())

                items = New ItemIdentifier() {objItemIdentifier}
                intSteps &= "-" & MyTagDataTable.Rows(lngTagIndex)("TagPath")
                addItemResults = objHDAOPCServer.CreateItems(items)

                intSteps = "2-" & intSteps
                ' Validate the item as this verifies data access can supply
                ' a value for the item.
                validateItemResults = objHDAOPCServer.ValidateItems(items)
                intSteps = "3-" & intSteps
                ' Check the item was successfully validated.

                If (Not (validateItemResults(0).ResultID.ToString.Contains("_OK"))) Then
                    strErrorTag(i) = MyTagDataTable.Rows(lngTagIndex)("TagPath")

                    If strOPCErrorMessage <> String.Empty Then
                        strOPCErrorMessage &= vbCrLf
                    End If
                    strOPCErrorMessage &= MyTagDataTable.Rows(lngTagIndex)("TagPath")
                    i += 1
                End If

                intSteps = i.ToString & "-" & intSteps

            Next


            intSteps = "11"
            WriteErrorLogFile("NORTHWIND COMPLETE CREATE & VALIDATE TAGS:- " & TranslateDateTime(Now))
            If IsNothing(strErrorTag(0)) = False Then
                WriteErrorLogFile("TAG IS INVALID" & vbCrLf & strOPCErrorMessage)
                strOPCError = "TAG IS INVALID " & strOPCErrorMessage
                ReleaseServerItems(objHDAOPCServer)
                Return Nothing
            Else
                i = 0

                ' This expects the server to hold exactly one item per tag row created above; any
                ' extra item would overrun ItemsList and end in the outer Catch.
                For Each objOPCItem In objHDAOPCServer.Items
                    ItemsList(i) = New Opc.Hda.Item With {.AggregateID = 1,
                                                  .ItemName = objOPCItem.ItemName,
                                                  .ServerHandle = objOPCItem.ServerHandle}
                    i += 1
                Next

            End If


            intSteps = "2"

            ' Create the request start and end times.
            StartTime = New Time(New DateTime(CDate(dtpFromDate).Year, CDate(dtpFromDate).Month, CDate(dtpFromDate).Day, CDate(dtpFromDate).Hour, CDate(dtpFromDate).Minute, CDate(dtpFromDate).Second, CDate(dtpFromDate).Millisecond))
            EndTime = New Time(New DateTime(CDate(dtpToDate).Year, CDate(dtpToDate).Month, CDate(dtpToDate).Day, CDate(dtpToDate).Hour, CDate(dtpToDate).Minute, CDate(dtpToDate).Second, CDate(dtpToDate).Millisecond))

            intSteps = "2.1"

            Try
                WriteErrorLogFile("NORTHWIND SEND REQUEST TO OPC:- " & TranslateDateTime(Now))
                Dim itemValues() As ItemValueCollection = objHDAOPCServer.ReadProcessed(StartTime, EndTime, lngInterval, ItemsList)

                WriteErrorLogFile("NORTHWIND RECEIVED RESPONSE TO OPC:- " & TranslateDateTime(Now))

                intSteps = "2.2"

                myDataTabel = New DataTable

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


                myDataTabel.Columns.Add("TagConfigId", GetType(Long))

                myDataTabel.Columns.Add("TagPath", GetType(String))

                myDataTabel.Columns.Add("LogDateTime", GetType(DateTime))

                ' Create a DataColumn object.
                objDataColumn = New DataColumn("TagValue")

                ' Set the column's AllowDBNull property to True.
                objDataColumn.AllowDBNull = True

                ''''''''''''''''''''''''''''
                If TableType = "MKT" Then
                    ' "MKT" tables get a Decimal column, so each stored value must convert to
                    ' Decimal. Any other TableType stores the text form.
                    objDataColumn.DataType = GetType(Decimal)
                Else
                    objDataColumn.DataType = GetType(String)
                End If

                myDataTabel.Columns.Add(objDataColumn)

                objDataColumn.Dispose()

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                intSteps = "3"

                Dim lngTagCount As Long = 0
                Dim lngTagIndexCount As Integer = 0
                Dim lngTotalTagRead As Integer = 0

                WriteErrorLogFile("NORTHWIND TOTAL OPC RESULTS:- " & itemValues.Count)

                WriteErrorLogFile("NORTHWIND START ADDING TAGS:- " & TranslateDateTime(Now))

                lngProgress = 0

                For Each vItemValues As ItemValueCollection In itemValues

                    intSteps = "4"

                    UpdateProgressBar(lngTotalTagRead, itemValues.Count, objBackGroundWorker)

                    WriteErrorLogFile("NORTHWIND ITEM:- " & lngTotalTagRead & " " & vItemValues.ItemName & " START " & TranslateDateTime(Now))

                    For Each value As Opc.Hda.ItemValue In vItemValues
                        intSteps = "5"
                        WriteErrorLogFile("NORTHWIND ITEM:- " & lngTotalTagRead & " " & vItemValues.ItemName & " ITEM VALUE COUNT " & vItemValues.Count & " ITEM VALUE LOOP " & lngTagCount)

                        ' A blank row is appended first and then filled through the last row
                        ' index. Every field assignment below therefore targets this sample's row.
                        myDataTabel.Rows.Add()

                        Try
                            ' An unknown item name makes IndexOf return -1. The lookup then
                            ' throws, and the Catch stores TagConfigId 0 while keeping the row.
                            lngTagIndex = Array.IndexOf(strColumnList, vItemValues.ItemName)
                            myDataTabel.Rows(myDataTabel.Rows.Count - 1)("TagConfigId") = strTagConfigId(lngTagIndex)
                        Catch ex As Exception
                            WriteErrorLogFile("OPCHDA Tag Reading:-" & ex.Message)
                            myDataTabel.Rows(myDataTabel.Rows.Count - 1)("TagConfigId") = 0
                            FuncEx = ex
                        End Try

                        myDataTabel.Rows(myDataTabel.Rows.Count - 1)("TagPath") = vItemValues.ItemName
                        myDataTabel.Rows(myDataTabel.Rows.Count - 1)("LogDateTime") = TranslateDateTime(value.Timestamp)

                        Try
                            If IsDBNull(value.Value) = False Then
                                ' A conversion failure here, for example non-numeric text in a
                                ' Decimal column, is logged and leaves TagValue as DBNull.
                                myDataTabel.Rows(myDataTabel.Rows.Count - 1)("TagValue") = value.Value
                            End If
                        Catch ex As Exception
                            WriteErrorLogFile("DBNull:" & ex.Message)
                            FuncEx = ex
                        End Try

                        myDataTabel.AcceptChanges()

                        ' Only the first item collection supplies strTimeData. lngTagCount is
                        ' never reset between collections, so for later items it keeps counting
                        ' upward in the log lines only.
                        If lngTotalTagRead = 0 Then
                            If lngTagIndexCount = 0 Then
                                ReDim strTimeData(vItemValues.Count)
                                lngTagIndexCount += 1
                            End If

                            strTimeData(lngTagCount) = TranslateDateTime(value.Timestamp)
                        End If

                        lngTagCount += 1
                    Next

                    lngTotalTagRead += 1

                    WriteErrorLogFile("NORTHWIND ITEM:- " & lngTotalTagRead & " " & vItemValues.ItemName & " COMPLETE " & TranslateDateTime(Now))
                Next


                intSteps = "6"

                WriteErrorLogFile("NORTHWIND COMPLETE ADDING TAGS:- " & TranslateDateTime(Now))

                ReadTagValue = myDataTabel

            Catch ex As Exception
                strOPCErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS (" & intSteps.ToString & ")"

                WriteErrorLogFile(strOPCErrorMessage)
                If blnMsgBoxAlert = True Then
                    MsgBox(strOPCErrorMessage, MsgBoxStyle.Critical)
                End If

                strOPCError = strOPCErrorMessage

                FuncEx = ex
            End Try

            intSteps = "7"

            ' Runs after a successful read and also after a read failure caught by the inner
            ' Catch, so the created items are released in both cases.
            objHDAOPCServer.ReleaseItems(ItemsList)

        Catch ex As Exception
            strOPCErrorMessage = ex.Message & vbCrLf & vbCrLf & " SYSTEM BUSY PLEASE TRY AFTER 5 MINS (" & intSteps.ToString & ")"

            WriteErrorLogFile(strOPCErrorMessage)
            If blnMsgBoxAlert = True Then
                MsgBox(strOPCErrorMessage, MsgBoxStyle.Critical)
            End If

            strOPCError = strOPCErrorMessage

            FuncEx = ex

        End Try

        ' Runs on every path except the early Return statements, including after errors caught
        ' above.
        WriteErrorLogFile("NORTHWIND COMPLETE READING TAGS:- " & TranslateDateTime(Now))

    End Function

    ''' <summary>
    ''' Copies the server's item collection into a list first, so the collection is no longer being
    ''' enumerated when ReleaseItems runs on that set of items.
    ''' </summary>
    Private Sub ReleaseServerItems(ByVal objHDAOPCServer As Opc.Hda.Server)
        Dim lstItems As New List(Of ItemIdentifier)
        For Each objOPCItem As ItemIdentifier In objHDAOPCServer.Items
            lstItems.Add(objOPCItem)
        Next
        objHDAOPCServer.ReleaseItems(lstItems.ToArray())
    End Sub

End Class
