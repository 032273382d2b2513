' A combo box that swaps its own list for a pop-up checked list, plus a simple name/value item
' class. When the combo opens, it copies Items into the checked list and sizes it. Then, on a
' later message, it closes the native list and shows the pop-up under the combo. Checked state
' lives only in the checked list, which SyncItems rebuilds whenever Items change. The text is
' rebuilt from the checked items when SetItemChecked runs and when the pop-up closes. A flag lets
' DropDownClosed through only for that closing.
Namespace EvteVia_CheckedComboBox
    ''' <summary>
    ''' A combo box whose drop-down is a checked list of its Items. The text shows the checked
    ''' items joined by ValueSeparator, and DropDownClosed is raised when the checked list closes.
    ''' </summary>
    Partial Public Class CheckedComboBox
        Inherits ComboBox

        Private WithEvents lstItems As New CheckedListBox
        Private WithEvents tsdDropDown As New ToolStripDropDown
        ''' <summary>
        ''' True only while tsdDropDown_Closed is calling OnDropDownClosed.
        ''' </summary>
        Private blnListClosed As Boolean
        Public Property ValueSeparator As String = ", "

        Public Sub New()
            MyBase.New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            lstItems.BorderStyle = BorderStyle.None
            tsdDropDown.Padding = Padding.Empty
            ' AutoSize is off, so OnDropDown must set this host's size to match the list.
            tsdDropDown.Items.Add(New ToolStripControlHost(lstItems) With {.Padding = Padding.Empty, .AutoSize = False})
        End Sub

        Public Property CheckOnClick As Boolean
            Get
                Return lstItems.CheckOnClick
            End Get
            Set(value As Boolean)
                lstItems.CheckOnClick = value
            End Set
        End Property

        Public ReadOnly Property CheckedItems As CheckedListBox.CheckedItemCollection
            Get
                ' Syncing first keeps indexes and checks in step with the current Items.
                SyncItems()
                Return lstItems.CheckedItems
            End Get
        End Property

        Public Sub SetItemChecked(ByVal index As Integer, ByVal isChecked As Boolean)
            SyncItems()
            ' After syncing, index must be a valid position in Items, or CheckedListBox throws.
            lstItems.SetItemChecked(index, isChecked)
            Me.Text = GetCheckedText()
        End Sub

        ' The checked list mirrors Items; a changed item list starts again unchecked.
        Private Sub SyncItems()
            Dim blnSame As Boolean = (lstItems.Items.Count = Items.Count)
            For intI As Integer = 0 To Items.Count - 1
                If Not blnSame Then Exit For
                ' Items are compared with Is, so an equal but different object counts as a change,
                ' and rebuilding clears every check.
                blnSame = lstItems.Items(intI) Is Items(intI)
            Next
            If blnSame Then Exit Sub
            lstItems.Items.Clear()
            For Each objItem As Object In Items
                lstItems.Items.Add(objItem)
            Next
        End Sub

        Private Function GetCheckedText() As String
            Dim strText As String = String.Empty
            For Each objItem As Object In lstItems.CheckedItems
                ' The separator goes only between items: with A and C checked and ", ", the text
                ' is "A, C"; with nothing checked it is empty.
                If strText <> String.Empty Then strText &= ValueSeparator
                strText &= GetItemText(objItem)
            Next
            Return strText
        End Function

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            MyBase.OnDropDown(e)
            SyncItems()
            lstItems.DisplayMember = DisplayMember
            lstItems.Font = Font
            ' Rows are clamped to 1..MaxDropDownItems, plus 4 pixels. With 20 items, a limit of 8
            ' and ItemHeight 15, the height is 124; an empty list still gets 19.
            lstItems.Size = New Size(Width, Math.Max(1, Math.Min(Items.Count, MaxDropDownItems)) * lstItems.ItemHeight + 4)
            tsdDropDown.Items(0).Size = lstItems.Size
            ' Deferred so the native list finishes opening before it is closed and replaced by the
            ' pop-up just below the combo.
            BeginInvoke(New MethodInvoker(Sub()
                                              DroppedDown = False
                                              tsdDropDown.Show(Me, New Point(0, Height))
                                              lstItems.Focus()
                                          End Sub))
        End Sub

        ' The combo's own list closes at once; only the checked list's closing is reported.
        Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
            ' The native list's close arrives here with the flag false and is dropped.
            If blnListClosed Then MyBase.OnDropDownClosed(e)
        End Sub

        Private Sub tsdDropDown_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles tsdDropDown.Closed
            ' The text is set before the event is raised, so handlers read the final selection.
            Me.Text = GetCheckedText()
            blnListClosed = True
            OnDropDownClosed(EventArgs.Empty)
            ' Cleared so the next native close is suppressed again.
            blnListClosed = False
        End Sub

    End Class
End Namespace

''' <summary>
''' Holds a name and a value; ToString gives "name: 'X', value: Y".
''' </summary>
Public Class CCBoxItem
    Private val As String
    Private names As String

    Public Property Value() As String
        Get
            Return val
        End Get

        Set(ByVal value As String)
            val = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return names
        End Get

        Set(ByVal value As String)
            names = value
        End Set
    End Property

    Public Sub New()
    End Sub


    Public Sub New(ByVal itemName As String, ByVal val As String)
        Me.Name = itemName
        Me.val = val
    End Sub

    Public Overrides Function ToString() As String
        Return String.Format("name: '{0}', value: {1}", Name, val)
    End Function

End Class
