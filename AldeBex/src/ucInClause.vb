''' <summary>
''' Control used to edit a list of text values in a grid; the values are joined with ^ 
''' and set to the calling form's textbox control. 
'''  </summary>

Public Class ucInClause
    ''' <summary>
    ''' Textbox object of calling form. 
    ''' </summary>
    Public txtReplaceText As System.Windows.Forms.TextBox
    Public strColHeaderText As String = String.Empty
    '''<summary>
    ''' Form load event 
    ''' </summary>
    Private Sub ucInClause_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If (txtReplaceText Is Nothing) Then

        End If
    End Sub

    '''<summary>
    ''' Form close event 
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Visible = False
    End Sub
    ''' <summary>
    ''' Final data will be updated to calling form textbox control 
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim strReplacetext As String = String.Empty
        ' Rows "A" and "B" save as "A^B".
        For icnt = 0 To grdReplace.Rows.Count - 1
            ' Stops at the first empty cell, such as the grid's new-entry row, so later rows are
            ' not saved.
            If IsNothing(grdReplace.Rows(icnt).Cells(0).Value) = True Then
                Exit For
            End If
            ' A blank entry cancels the whole save, and the calling textbox keeps its text.
            If grdReplace.Rows(icnt).Cells(0).Value.ToString.Trim = String.Empty Then
                MsgBox("PLEASE ENTER DATA", MsgBoxStyle.Information)
                strReplacetext = String.Empty
                Exit Sub
            End If
            ' ^ is the separator, so such a value would reload as two rows.
            If grdReplace.Rows(icnt).Cells(0).Value.ToString.Contains("^") Then
                MsgBox("TEXT WITH ^ CHARACTER IS NOT ALLOWED", MsgBoxStyle.Information)
                strReplacetext = String.Empty
                Exit Sub
            End If
            If grdReplace.Rows(icnt).Cells(0).Value <> String.Empty Then
                If strReplacetext <> String.Empty Then
                    strReplacetext = strReplacetext & "^"
                End If
                strReplacetext = strReplacetext & grdReplace.Rows(icnt).Cells(0).Value
            End If
        Next
        ' The caller must set txtReplaceText first.
        txtReplaceText.Text = strReplacetext
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' Display final text in grdReplace control 
    ''' </summary>
    Public Sub DisplayReplaceCondition()
        ' Cleared first so that Rows(icnt) matches the split index.
        grdReplace.Rows.Clear()
        If strColHeaderText <> String.Empty Then
            grdReplace.Columns(0).HeaderText = strColHeaderText
        End If
        Dim arrReplaceText As String() = Nothing

        ' Splitting an empty string would add one blank row.
        If Not txtReplaceText.Text = String.Empty Then
            arrReplaceText = txtReplaceText.Text.Split("^")
            For icnt = 0 To arrReplaceText.Length - 1
                grdReplace.Rows.Add()
                grdReplace.Rows(icnt).Cells(0).Value = arrReplaceText(icnt)
            Next
        End If
        
    End Sub
    
End Class
