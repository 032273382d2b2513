Imports System.Windows.Forms
Imports Opc.Ua
Imports ZalnoLix.Siemens.OpcUA.Client

''' <summary>
''' Holds one server-session object for the instance's lifetime, plus the tree view last passed to
''' BrowserTag. The sort comparer reads that tree view's image list, so BrowserTag must set it
''' before any sort runs.
''' </summary>
Public Class clsOPCUA
    Dim m_objOPCServer As New Global.Siemens.OpcUA.Server
    Dim m_Subscipition As Global.Siemens.OpcUA.Subscription
    ''' <summary>
    ''' PopulateOPCServer sets this to the last endpoint it added, and GetServerURL overwrites it;
    ''' no other member reads it.
    ''' </summary>
    Dim wrapper As EndpointWrapper
    Dim objclsTreeView As TreeView
    Dim objSubscription As Opc.Ua.Client.Subscription

    ''' <summary>
    ''' Asks the discovery service on localhost at the given port for known servers. For each server
    ''' it then fetches the endpoints at its first discovery URL and adds one wrapper per endpoint
    ''' to the combo box, which shows each one through EndpointWrapper.ToString. The combo is
    ''' cleared only after the server list arrives, so a failed FindServers leaves the old entries
    ''' in place.
    ''' </summary>
    Public Sub PopulateOPCServer(cmbObj As ComboBox, strComPort As String)
        Try
            Dim servers As ApplicationDescriptionCollection = New ApplicationDescriptionCollection()
            Dim discover As Global.Siemens.OpcUA.Discovery = New Global.Siemens.OpcUA.Discovery()
            Dim serverUri As Uri = New Uri("opc.tcp://localhost:" & strComPort)
            discover.FindServers(serverUri, servers)

            cmbObj.Items.Clear()
            For i As Integer = 0 To servers.Count - 1
                ' Each server has its own try block, so a server with no discovery URL or
                ' unreachable endpoints shows a message and the loop moves on to the next server.
                Try
                    Dim endpoints As EndpointDescriptionCollection = Nothing
                    Dim discoveryEndpointUrl As String = servers(i).DiscoveryUrls(0)
                    ' Get the endpoints for the server with the given discovery url.
                    serverUri = New Uri(discoveryEndpointUrl)
                    discover.GetEndpoints(serverUri, endpoints)
                    For ii As Integer = 0 To endpoints.Count - 1
                        wrapper = New EndpointWrapper(endpoints(ii))
                        cmbObj.Items.Add(wrapper)
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Information)
                End Try
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when Connect, and the optional Disconnect, finish without throwing. With
    ''' blnDisconnect set, the call connects and disconnects again at once, which only tests that
    ''' the server can be reached.
    ''' </summary>
    Public Function ConnectOPCServer(strOPCServerName As String, Optional blnDisconnect As Boolean = False) As Boolean
        ConnectOPCServer = False
        Try
            ' Removing the handler before adding it keeps a single handler attached across
            ' repeated calls; otherwise each call would add another prompt per certificate event.
            RemoveHandler m_objOPCServer.CertificateEvent, AddressOf ObjOPCServer_CertificateEvent
            AddHandler m_objOPCServer.CertificateEvent, AddressOf ObjOPCServer_CertificateEvent
            m_objOPCServer.Connect(strOPCServerName)
            If (blnDisconnect = True) Then
                m_objOPCServer.Disconnect()
            End If

            ConnectOPCServer = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' The field is created with New at its declaration and never reassigned here, so the result is
    ''' False only when Disconnect throws.
    ''' </summary>
    Public Function DisconnectOPCServer() As Boolean
        DisconnectOPCServer = False
        Try
            If (IsNothing(m_objOPCServer) = False) Then
                m_objOPCServer.Disconnect()
            End If
            DisconnectOPCServer = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' Runs when the server certificate fails validation; the user's answer sets e.Accept, and any
    ''' answer except No accepts the certificate.
    ''' </summary>
    Private Sub ObjOPCServer_CertificateEvent(validator As Opc.Ua.CertificateValidator, e As Opc.Ua.CertificateValidationEventArgs)
        e.Accept = (MsgBox("The server certificate could not be validated: " & e.Certificate.Subject & vbCrLf & "Accept this certificate?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation) <> MsgBoxResult.No)
    End Sub

    ''' <summary>
    ''' Expects an EndpointWrapper, such as an item from the combo filled by PopulateOPCServer. The
    ''' parameter is untyped, so any other type fails at the assignment at run time.
    ''' </summary>
    Public Function GetServerURL(objOPCServer)
        wrapper = objOPCServer
        GetServerURL = wrapper.Endpoint.EndpointUrl.ToString
    End Function

    ''' <summary>
    ''' Fills one level of the tree. With no node it browses the Objects folder into the root
    ''' collection; otherwise it replaces the clicked node's children with the references found
    ''' under the node id in its Tag. Each new node gets a "dummy" child so it shows an expand
    ''' marker, and calling this again for that node clears the dummy and loads the real children.
    ''' strCurrCode records the step reached and appears in the error box title.
    ''' </summary>
    Public Sub BrowserTag(objTreeViewNode As TreeNode, objTreeView As TreeView, imgList As ImageList)
        Dim strCurrCode As String = "1"
        Try
            objclsTreeView = objTreeView
            ' Stored for CompareTreeNodes, which looks up image keys in this list while sorting.
            objclsTreeView.ImageList = imgList

            strCurrCode = "2"
            If IsNothing(m_objOPCServer) = True Then Exit Sub

            Dim references As ReferenceDescriptionCollection = Nothing
            Dim objBrowser As Opc.Ua.Client.Browser = New Opc.Ua.Client.Browser()
            Dim nodeToBrowse As NodeId = Nothing
            Dim nodeClicked As TreeNodeCollection

            strCurrCode = "3"
            If IsNothing(objTreeViewNode) = True Then
                strCurrCode = "4-1"
                ' This is the standard Objects folder in namespace 0, the top of the address
                ' space's object hierarchy.
                nodeToBrowse = New Opc.Ua.NodeId(Opc.Ua.Objects.ObjectsFolder, 0)
                nodeClicked = objTreeView.Nodes
                strCurrCode = "4"
            Else
                strCurrCode = "5-1"
                Try
                    ' The clear is retried once and a second failure is ignored, so browsing goes
                    ' on even if the old children could not be removed.
                    objTreeViewNode.Nodes.Clear()
                Catch ex As Exception
                    Try
                        objTreeViewNode.Nodes.Clear()
                    Catch ex1 As Exception

                    End Try
                End Try

                strCurrCode = "5"
                Dim refDescription As ReferenceDescription = objTreeViewNode.Tag
                ' A node whose Tag holds no ReferenceDescription, such as a dummy placeholder, has
                ' nothing to browse; its children are already cleared by this point.
                If IsNothing(refDescription) = True Then Exit Sub
                nodeToBrowse = CType(refDescription.NodeId, NodeId)

                nodeClicked = objTreeViewNode.Nodes
            End If

            strCurrCode = "6"
            m_objOPCServer.Browse(nodeToBrowse, references)

            ' BeginUpdate and EndUpdate stop redraws while nodes are added and sorted, and the
            ' Finally block restores drawing even if a node fails.
            objTreeView.BeginUpdate()
            Try
            For Each refDescription As ReferenceDescription In references
                Dim node As TreeNode = New TreeNode()
                node.Text = refDescription.BrowseName.Name.ToString()
                node.Tag = refDescription

                CustomizeTreeNode(node)

                ' add a dummy node so that a variable can be expanded.
                Dim nodeEvent As TreeNode = New TreeNode("dummy")
                node.Nodes.Add(nodeEvent)
                nodeClicked.Add(node)
            Next
            ' Sorts the same collection the loop filled, so nodes group by image and sort by name
            ' within each group.
            SortTreeNode(If(objTreeViewNode Is Nothing, objTreeView.Nodes, objTreeViewNode.Nodes))
            Finally
                objTreeView.EndUpdate()
            End Try

            strCurrCode = "7"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Browser Tag " & strCurrCode)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are swallowed and Nothing is returned, so callers must check the result.
    ''' </summary>
    Public Function AddSubscription() As Global.Siemens.OpcUA.Subscription
        AddSubscription = Nothing
        Try
            AddSubscription = m_objOPCServer.AddSubscription(100)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Copies the nodes to an array, sorts the array, then clears and refills the collection; one
    ''' node or none needs no sort.
    ''' </summary>
    Private Sub SortTreeNode(ByVal nodes As TreeNodeCollection)
        If nodes.Count <= 1 Then Return
        Dim nodeArray As TreeNode() = New TreeNode(nodes.Count - 1) {}
        nodes.CopyTo(nodeArray, 0)
        Array.Sort(nodeArray, AddressOf CompareTreeNodes)
        nodes.Clear()
        nodes.AddRange(nodeArray)
    End Sub

    ''' <summary>
    ''' Orders nodes first by the position of their image key in the tree view's image list, then by
    ''' text ignoring case. IndexOfKey gives -1 for an unknown key, so such nodes come before every
    ''' listed key. Example: with "treefolder" at index 0 and "variable" at index 3, every folder
    ''' precedes every variable whatever the names.
    ''' </summary>
    Private Function CompareTreeNodes(ByVal nodeA As TreeNode, ByVal nodeB As TreeNode) As Integer
        Dim imageIndexA As Long = objclsTreeView.ImageList.Images.IndexOfKey(nodeA.ImageKey)
        Dim imageIndexB As Long = objclsTreeView.ImageList.Images.IndexOfKey(nodeB.ImageKey)

        Dim result As Long = Decimal.Compare(imageIndexA, imageIndexB)

        If result = 0 Then
            Return String.Compare(nodeA.Text, nodeB.Text, True)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Chooses the image key by priority: a folder type definition first, then a HasProperty
    ''' reference, then the node class. The chosen key is copied to the selected and state images so
    ''' the icon stays the same when the node is selected.
    ''' </summary>
    Private Sub CustomizeTreeNode(ByRef node As TreeNode)
        ' get the reference that lead to this node.
        Dim reference As ReferenceDescription = node.Tag

        If reference Is Nothing Then Return

        ' update display.
        If ExpandedNodeId.ToNodeId(reference.TypeDefinition, Nothing) = ObjectTypes.FolderType Then
            node.ImageKey = "treefolder"
        Else
            If ExpandedNodeId.ToNodeId(reference.ReferenceTypeId, Nothing) = ReferenceTypes.HasProperty Then
                node.ImageKey = "property"
            Else
                Select Case (reference.NodeClass)
                    Case NodeClass.Object
                        node.ImageKey = "object"
                        Exit Select
                    Case NodeClass.Variable
                        node.ImageKey = "variable"
                        Exit Select
                    Case NodeClass.Method
                        node.ImageKey = "method"
                        Exit Select
                    Case NodeClass.ObjectType
                        node.ImageKey = "objecttype"
                        Exit Select
                    Case NodeClass.VariableType
                        node.ImageKey = "variabletype"
                        Exit Select
                    Case NodeClass.ReferenceType
                        node.ImageKey = "reftype"
                        Exit Select
                    Case NodeClass.DataType
                        node.ImageKey = "datatype"
                        Exit Select
                    Case NodeClass.View
                        node.ImageKey = "view"
                        Exit Select
                    ' Unspecified or unknown node classes get the "error" image.
                    Case Else
                        node.ImageKey = "error"
                        Exit Select
                End Select
            End If
        End If

        node.SelectedImageKey = node.ImageKey
        node.StateImageKey = node.ImageKey
    End Sub

    ''' <summary>
    ''' Returns the string form of the node id in the node's Tag, or an empty string when no node is
    ''' given. The node must carry a ReferenceDescription tag, which the dummy child does not.
    ''' </summary>
    Public Function GetTagPath(ByVal objTreeViewNode As TreeNode) As String
        GetTagPath = String.Empty
        If objTreeViewNode Is Nothing Then Return GetTagPath

        ' get the reference that lead to this node.
        Dim reference As ReferenceDescription = objTreeViewNode.Tag
        GetTagPath = reference.NodeId.ToString
    End Function

    ''' <summary>
    ''' Pairs a client handle with a callback; the delegate below passes that handle back together
    ''' with the new DataValue.
    ''' </summary>
    Public Class ClientMonitoredItemData
        Public clientHandle As Long = 0
        Public callback As valueChanged = Nothing
    End Class
    Public Delegate Sub valueChanged(ByVal clientHandle As Object, ByVal value As Opc.Ua.DataValue)
End Class

Namespace Siemens.OpcUA.Client
Friend Class EndpointWrapper
    Public Sub New(endpoint As EndpointDescription)
        m_endpoint = endpoint
    End Sub

    Private m_endpoint As EndpointDescription
    Public Property Endpoint() As EndpointDescription
        Get
            Return m_endpoint
        End Get
        Set(value As EndpointDescription)
            m_endpoint = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim strEndpoint As String = m_endpoint.Server.ApplicationName.Text
        strEndpoint += " ["
        Dim securitySplit As String() = m_endpoint.SecurityPolicyUri.Split("#"c)
        strEndpoint += securitySplit(1)
        strEndpoint += ", "
        strEndpoint += m_endpoint.SecurityMode.ToString()
        strEndpoint += "] ["
        strEndpoint += m_endpoint.EndpointUrl
        strEndpoint += "]"
        Return strEndpoint
    End Function
End Class
End Namespace
