' Wraps an OPC DA automation client for a WinForms front end: it lists servers into a combo box,
' connects and disconnects, browses the server's address space into a TreeView, and reads a batch
' of tags into a DataTable. The browse methods share the objOPCBrowser field, and each of them
' replaces it with a new browser. PopulateBranch builds the branch tree and then calls
' PopulateRootLeaf for root-level items, while PopulateChildLeaf fills leaves under the selected
' node on demand. ReadTagValue adds a temporary group, registers the table's tags, reads each one
' from the device and then removes the group. Most failures go to a message box or the error log.
Imports Opc
Imports AldeBex_Functions
Public Class clsOPCDA
    ''' <summary>
    ''' Browser cursor shared by the browse methods; DisplayBranch relies on it being positioned at
    ''' the branch whose children it enumerates.
    ''' </summary>
    Dim objOPCBrowser As GBDAAutomation.OPCBrowser
    Dim strErrorTag() As String
    Dim strTagErrorMsg As String
    Dim intActiveRow As Integer
    Private WithEvents ObjOPCGroups As GBDAAutomation.OPCGroups
    Private WithEvents ObjOPCGroup As GBDAAutomation.OPCGroup
    Dim ObjOPCItems As GBDAAutomation.OPCItems
    Dim ObjOPCItem As GBDAAutomation.OPCItem
    Dim Array_Items() As String
    ''' <summary>
    ''' Client handles carry each row's TagConfigId, so values read back can be matched to their
    ''' configuration rows.
    ''' </summary>
    Dim Array_ClientHanlers() As Integer
    Dim Array_ServerHandlers() As Integer
    Dim Array_ServerWriteHandlers() As Integer
    Dim Array_Values() As Object
    Dim Array_WriteValues() As Object
    ''' <summary>
    ''' gsErrors and gpServerHandlers are filled by AddItems as 1-based arrays, parallel to
    ''' Array_Items.
    ''' </summary>
    Dim gsErrors As Array
    Dim i As Integer
    Dim gpServerHandlers As Array
    Dim blnTagChecking As Boolean
    Dim strTagTime As String
    ''' <summary>
    ''' Kept between calls, so ReadTagValue returns the previous result when the server is not
    ''' running, or Nothing before the first successful read.
    ''' </summary>
    Dim MyDataTabel As DataTable
    Sub PopulateOPCServer(ByVal cmbObj As ComboBox, Optional ByVal strOPCServerIP As String = "")

        Try
            Dim OPCServer As New GBDAAutomation.OPCServer
            Dim OPCVersion As Array

            If strOPCServerIP <> String.Empty Then
                OPCVersion = OPCServer.GetOPCServers(strOPCServerIP)
            Else
                OPCVersion = OPCServer.GetOPCServers()
            End If

            Dim strOPCSrvVersion As String
            Dim intCount As Integer
            ' The server list is 1-based, so the loop runs from 1 to Length rather than from 0.
            For intCount = 1 To OPCVersion.Length
                strOPCSrvVersion = OPCVersion.GetValue(intCount)
                cmbObj.Items.Add(OPCVersion.GetValue(intCount))
            Next
        Catch e As Exception
            ' Any failure, such as an unreachable node, ends the method and leaves whatever items
            ' were already added in the combo box.
            MsgBox(e.Message, vbInformation)
            Exit Sub
        End Try
    End Sub
    Function ConnectOPCServer(ByVal strOPCServerName As String, Optional ByVal strNode As String = "", Optional ByVal blnMsgBoxAlert As Boolean = True) As GBDAAutomation.OPCServer
        ConnectOPCServer = Nothing

        Try
            ' An empty node means the local machine.
            If strNode = String.Empty Then
                strNode = "localhost"
            End If
            Dim OPCServer As New GBDAAutomation.OPCServer

            OPCServer.Connect(strOPCServerName, strNode)
            Return OPCServer
        Catch e As Exception
            If blnMsgBoxAlert Then
                MsgBox(e.Message, vbInformation)
            Else
                WriteErrorLogFile(e.Message)
            End If
            Exit Function
        End Try
        Return Nothing

    End Function
    Function DisconnectOPCServer(ByVal ObjOPCServer As GBDAAutomation.OPCServer, Optional ByVal blnMsgBoxAlert As Boolean = True) As Boolean

        DisconnectOPCServer = False

        Try
            ' Passing Nothing counts as a successful disconnect and returns True; only an
            ' exception from Disconnect yields False.
            If Not IsNothing(ObjOPCServer) Then
                ObjOPCServer.Disconnect()
            End If
            Return True
        Catch e As Exception
            If blnMsgBoxAlert Then
                MsgBox(e.Message, vbInformation)
            Else
                WriteErrorLogFile(e.Message)
            End If
            Exit Function
        End Try
        Return False

    End Function

    Sub PopulateBranch(ByVal tvHDAServerItems As TreeView, ByVal ObjOPCServer As GBDAAutomation.OPCServer)
        tvHDAServerItems.Nodes.Clear()
        objOPCBrowser = ObjOPCServer.CreateBrowser

        ' Restricting to readable or writeable items hides entries the client could not use.
        objOPCBrowser.AccessRights = GBDAAutomation.OPCBROWSEACCESSRIGHTS.OPC_READABLE Or GBDAAutomation.OPCBROWSEACCESSRIGHTS.OPC_WRITEABLE
        objOPCBrowser.MoveToRoot()
        Dim varItem As Object
        objOPCBrowser.ShowBranches()
        ' Create the root nodes
        For Each varItem In objOPCBrowser
            Dim oParMenuItem As TreeNode
            ' Each branch is entered, its sub-branches are listed, and MoveUp restores the
            ' position so the outer loop continues at the same level.
            objOPCBrowser.MoveDown(varItem)
            oParMenuItem = New TreeNode(varItem)
            tvHDAServerItems.Nodes.Add(oParMenuItem)
            objOPCBrowser.ShowBranches()
            If objOPCBrowser.Count > 0 Then
                DisplayBranch(oParMenuItem)
            End If
            objOPCBrowser.MoveUp()
        Next
        ' Root-level leaves are added after all branches, so they appear below the branch nodes in
        ' the tree.
        PopulateRootLeaf(tvHDAServerItems, ObjOPCServer)
    End Sub

    Private Sub DisplayBranch(ByVal MenuItem As TreeNode)
        Dim varItem As Object
        For Each varItem In objOPCBrowser
            Dim oMenuItem As TreeNode
            ' Branch nodes keep Tag as Nothing; this is what PopulateChildLeaf uses to tell them
            ' apart from leaf nodes.
            oMenuItem = New TreeNode(varItem)
            objOPCBrowser.MoveDown(varItem)
            MenuItem.Nodes.Add(oMenuItem)
            objOPCBrowser.ShowBranches()
            If objOPCBrowser.Count > 0 Then
                DisplayBranch(oMenuItem)
            End If
            objOPCBrowser.MoveUp()
        Next
    End Sub


    Sub PopulateRootLeaf(ByVal tvHDAServerItems As TreeView, ByVal ObjOPCServer As GBDAAutomation.OPCServer)

        objOPCBrowser = ObjOPCServer.CreateBrowser
        objOPCBrowser.AccessRights = GBDAAutomation.OPCBROWSEACCESSRIGHTS.OPC_READABLE Or GBDAAutomation.OPCBROWSEACCESSRIGHTS.OPC_WRITEABLE
        objOPCBrowser.MoveToRoot()
        Dim varItem As Object
        objOPCBrowser.ShowLeafs()
        ' Create the root nodes
        For Each varItem In objOPCBrowser
            Dim oMenuItem As New TreeNode
            oMenuItem.Text = varItem
            ' Name holds the full item ID needed to add the item to a group, while Tag holds the
            ' short leaf name and marks the node as a leaf.
            oMenuItem.Name = objOPCBrowser.GetItemID(varItem)
            oMenuItem.Tag = varItem
            tvHDAServerItems.Nodes.Add(oMenuItem)
        Next
    End Sub
    Sub PopulateChildLeaf(ByVal tvHDAServerItems As TreeView, ByVal ObjOPCServer As GBDAAutomation.OPCServer)
        If tvHDAServerItems Is Nothing Then Exit Sub

        Dim SearchNode As TreeNode

        SearchNode = tvHDAServerItems.SelectedNode
        Dim strLocation(tvHDAServerItems.SelectedNode.Level) As String
        ' The node's display path becomes the browse path, e.g. "A\B" with separator "\" gives
        ' {"A", "B"}, which MoveTo then follows from the root.
        strLocation = Split(tvHDAServerItems.SelectedNode.FullPath, tvHDAServerItems.PathSeparator)

        objOPCBrowser = ObjOPCServer.CreateBrowser
        objOPCBrowser.AccessRights = GBDAAutomation.OPCBROWSEACCESSRIGHTS.OPC_READABLE Or GBDAAutomation.OPCBROWSEACCESSRIGHTS.OPC_WRITEABLE
        Try
            ' If the path cannot be reached, the node is left unchanged without any message.
            objOPCBrowser.MoveTo(strLocation)
        Catch ex As Exception
            Exit Sub
        End Try


        objOPCBrowser.ShowLeafs()
        ' Create the leaf nodes
        Dim varItem As Object
        ' Existing leaf children are replaced, so selecting the same node again does not add
        ' duplicates.
        For intIdx As Integer = SearchNode.Nodes.Count - 1 To 0 Step -1
            ' The loop runs backwards so that removing a node does not shift the indexes of the
            ' nodes not yet visited; branch children with no Tag are kept.
            If SearchNode.Nodes(intIdx).Tag IsNot Nothing Then SearchNode.Nodes.RemoveAt(intIdx)
        Next
        For Each varItem In objOPCBrowser
            Dim oMenuItem As New TreeNode
            oMenuItem.Text = varItem
            oMenuItem.Name = objOPCBrowser.GetItemID(varItem)
            oMenuItem.Tag = varItem
            SearchNode.Nodes.Add(oMenuItem)
        Next
    End Sub

    Function ReadTagValue(MyTagDataTable As DataTable, ByVal ObjOPCServer As GBDAAutomation.OPCServer) As DataTable
        If ObjOPCServer Is Nothing Then
            WriteErrorLogFile("ReadTagValue Server Object is Nothing")
            Return Nothing
        End If
        ObjOPCGroups = ObjOPCServer.OPCGroups
        ' The group is added fresh on each call and removed at the end of the method.
        ObjOPCGroup = ObjOPCGroups.Add("Group1")
        ObjOPCGroup.IsActive = True
        ObjOPCGroup.IsSubscribed = ObjOPCGroup.IsActive

        ObjOPCItems = ObjOPCGroup.OPCItems
        blnTagChecking = False
        ' The arrays get one extra slot because AddItems reads them 1-based; with 3 rows they have
        ' length 4, and slots 1 to 3 are used.
        Array_Items = Array.CreateInstance(GetType(String), MyTagDataTable.Rows.Count + 1)
        Array_ClientHanlers = Array.CreateInstance(GetType(Integer), MyTagDataTable.Rows.Count + 1)

        Array_ServerHandlers = Array.CreateInstance(GetType(Integer), MyTagDataTable.Rows.Count + 1)


        For i = 0 To MyTagDataTable.Rows.Count - 1
            Array_Items(i + 1) = MyTagDataTable.Rows(i)("TagPath")
            Array_ClientHanlers(i + 1) = MyTagDataTable.Rows(i)("TagConfigId")
        Next

        ReDim strErrorTag(MyTagDataTable.Rows.Count)
        Try
            ' If AddItems throws, gsErrors may not be filled, and the verification loop below then
            ' fails into its own catch and log entry.
            ObjOPCItems.AddItems(MyTagDataTable.Rows.Count, Array_Items, Array_ClientHanlers, gpServerHandlers, gsErrors)
        Catch ex As Exception
            WriteErrorLogFile("ReadTagValue Tag Adding Error:- " & ex.Message)
        End Try
        Try
            strTagErrorMsg = String.Empty
            For i = 0 To MyTagDataTable.Rows.Count - 1
                ' A zero error code means the server accepted the item; failed tag paths are
                ' joined with commas into one log line.
                If gsErrors.GetValue(i + 1) = 0 Then
                    Array_ServerHandlers(i + 1) = gpServerHandlers.GetValue(i + 1)
                    strErrorTag(i) = ""
                Else
                    If strTagErrorMsg <> String.Empty Then
                        strTagErrorMsg = strTagErrorMsg & ","
                    End If

                    strTagErrorMsg = strTagErrorMsg & MyTagDataTable.Rows(i)("TagPath") & ""
                    blnTagChecking = True
                End If
            Next
        Catch ex As Exception
            WriteErrorLogFile("ReadTagValue Verify Tag Error:- " & ex.Message)
        End Try
        If strTagErrorMsg <> String.Empty Then
            WriteErrorLogFile("ReadTagValue Verify Tag Error:- " & strTagErrorMsg)
        End If

        If ObjOPCServer.ServerState = GBDAAutomation.OPCSERVERSTATES.OPCRunning Then
            MyDataTabel = New DataTable
            MyDataTabel.Columns.Add("TagConfigId", GetType(System.Int64))
            MyDataTabel.Columns.Add("TagPath", GetType(System.String))
            MyDataTabel.Columns.Add("LogDateTime", GetType(System.DateTime))
            MyDataTabel.Columns.Add("TagValue", GetType(System.String))

            ' One timestamp is taken before the loop, so every row from this call shares the same
            ' LogDateTime.
            strTagTime = Now.ToString

            For Each ObjOPCItem In ObjOPCGroup.OPCItems
                Try
                    Dim Value, Quality, dtime

                    ' Reading from the device rather than the cache asks the server for a fresh
                    ' value from the device on each item.
                    ObjOPCItem.Read(GBDAAutomation.OPCDATASOURCE.OPCDEVICE, Value, Quality, dtime)
                    MyDataTabel.Rows.Add()
                    ' TagConfigId is recovered from the client handle, and TagPath is left empty.
                    MyDataTabel.Rows(MyDataTabel.Rows.Count - 1)("TagConfigId") = ObjOPCItem.ClientHandle.ToString
                    MyDataTabel.Rows(MyDataTabel.Rows.Count - 1)("TagPath") = String.Empty
                    MyDataTabel.Rows(MyDataTabel.Rows.Count - 1)("LogDateTime") = TranslateDateTime(strTagTime)
                    MyDataTabel.Rows(MyDataTabel.Rows.Count - 1)("TagValue") = ObjOPCItem.Value.ToString

                    WriteErrorLogFile("TagPath:- & " & ObjOPCItem.ItemID.ToString & ",TagConfigId:-" & ObjOPCItem.ClientHandle.ToString & ",TagValue:-" & ObjOPCItem.Value.ToString)

                    ' Accepting after each row lets RejectChanges in the catch discard only the
                    ' row added in the failing iteration, for example when Value is Nothing and
                    ' ToString throws.
                    MyDataTabel.AcceptChanges()
                    i = i + 1
                Catch ex As Exception
                    MyDataTabel.RejectChanges()
                    WriteErrorLogFile("TagConfigId:-" & ObjOPCItem.ClientHandle.ToString & " " & ex.Message)
                End Try
            Next
            ObjOPCItem = Nothing
        Else
            WriteErrorLogFile("ReadTagValue OPC Server is not Running")
        End If
        ' Removing the group by its server handle keeps repeated calls from leaving groups behind
        ' on the server.
        ObjOPCGroups.Remove(ObjOPCGroup.ServerHandle)
        Return MyDataTabel
    End Function
End Class
