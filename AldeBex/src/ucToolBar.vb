''' <summary>
''' The record toolbar of the CRUD forms. The form sets strAccess (the menu's rights digits: add,
''' edit, delete, print), strMode ("A" add, "E" edit), myDataSet (the Search_Form result) and
''' lngRecordIndex, and hooks its own handlers to the buttons after this control's own, so the
''' navigation buttons below move lngRecordIndex before the form's Navigation_Click reads it.
''' </summary>
Public Class ucToolBar
    Public strMode As String = "A"
    Private strRights As String = String.Empty
    Public myDataSet As DataSet
    Public lngRecordIndex As Long

    ''' <summary>
    ''' Setting the rights sets the buttons, before the form disables any of its own.
    ''' </summary>
    Public Property strAccess As String
        Get
            Return strRights
        End Get
        Set(value As String)
            strRights = value & ""
            SaveValidate()
        End Set
    End Property

    Private Function HasRight(ByVal intRight As Integer) As Boolean
        Return strRights.Length > intRight AndAlso strRights.Substring(intRight, 1) = "1"
    End Function

    Private Function RecordCount() As Long
        If myDataSet Is Nothing OrElse myDataSet.Tables.Count = 0 Then Return 0
        Return myDataSet.Tables(0).Rows.Count
    End Function

    ''' <summary>
    ''' Sets the buttons for the mode after an add, save or delete: Save needs the add right in add
    ''' mode and the edit right in edit mode; Delete needs edit mode and the delete right.
    ''' </summary>
    Public Sub SaveValidate()
        cmdAdd.Enabled = HasRight(0)
        cmdSave.Enabled = IIf(strMode = "E", HasRight(1), HasRight(0))
        cmdDelete.Enabled = (strMode = "E" AndAlso HasRight(2))
        cmdFind.Enabled = True
        cmdRefresh.Enabled = True
        cmdFirst.Enabled = (strMode = "E" AndAlso RecordCount() > 0 AndAlso lngRecordIndex > 0)
        cmdPrevious.Enabled = cmdFirst.Enabled
        cmdNext.Enabled = (strMode = "E" AndAlso lngRecordIndex < RecordCount() - 1)
        cmdLast.Enabled = cmdNext.Enabled
    End Sub

    ''' <summary>
    ''' Called once a record is shown (DisplayOperation): edit mode, rights and the position in
    ''' myDataSet decide the buttons.
    ''' </summary>
    Public Sub EditOperation()
        strMode = "E"
        SaveValidate()
    End Sub

    Private Sub cmdFirst_Click(sender As Object, e As EventArgs) Handles cmdFirst.Click
        lngRecordIndex = 0
    End Sub

    Private Sub cmdPrevious_Click(sender As Object, e As EventArgs) Handles cmdPrevious.Click
        If lngRecordIndex > 0 Then lngRecordIndex = lngRecordIndex - 1
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        If lngRecordIndex < RecordCount() - 1 Then lngRecordIndex = lngRecordIndex + 1
    End Sub

    Private Sub cmdLast_Click(sender As Object, e As EventArgs) Handles cmdLast.Click
        lngRecordIndex = RecordCount() - 1
    End Sub

    ''' <summary>
    ''' Discards the changes on screen: the record shown is read again, or in add mode the form is
    ''' cleared through its own Add.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        If strMode = "E" AndAlso lngRecordIndex < RecordCount() Then
            CObj(Me.ParentForm).DisplayOperation(myDataSet.Tables(0).Rows(lngRecordIndex).Item(0), myDataSet, lngRecordIndex)
        Else
            cmdAdd.PerformClick()
        End If
    End Sub
End Class
