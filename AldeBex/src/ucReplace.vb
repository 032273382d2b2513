''' <summary>
''' Edits find-and-replace pairs that live in an outside text box as one string, with pairs joined
''' by "^" and the two values of each pair joined by "|". The caller must set txtReplaceText before
''' it calls DisplayReplaceCondition or before the user saves, because both use it.
''' DisplayReplaceCondition splits the string into grid rows. Save checks the rows, rebuilds the
''' string, writes it back and hides the control.
''' </summary>
Public Class ucReplace
    Public txtReplaceText As TextBox

    Public strCol1Text As String
    Public strCol2Text As String
    Private Sub ucReplace_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If (txtReplaceText Is Nothing) Then

        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim strStore As String = String.Empty
        For i As Integer = 0 To grdReplace.Rows.Count - 1 Step 1
            ' A row with no first-cell value ends the scan, so that row and every row after it are
            ' not saved.
            If grdReplace.Rows(i).Cells(0).Value Is Nothing Then Exit For
            ' An empty first cell leaves the text box unchanged and the panel open.
            If grdReplace.Rows(i).Cells(0).Value = String.Empty Then
                MsgBox("PLEASE ENTER TEXT WHICH NEEDS TO BE REPLACED", MsgBoxStyle.Information)
                strStore = String.Empty
                Exit Sub
            End If
            ' A row with an empty second cell is skipped and not stored.
            If grdReplace.Rows(i).Cells(0).Value <> String.Empty And grdReplace.Rows(i).Cells(1).Value <> String.Empty Then
                ' Both characters are the separators, so allowing them in a value would break the
                ' split in DisplayReplaceCondition.
                If (grdReplace.Rows(i).Cells(0).Value.ToString().Contains("^") Or grdReplace.Rows(i).Cells(1).Value.ToString().Contains("^")) Then
                    MsgBox("TEXT WITH ^ CHARACTER IS NOT ALLOWED", MsgBoxStyle.Information)
                    strStore = String.Empty
                    Exit Sub
                ElseIf (grdReplace.Rows(i).Cells(0).Value.ToString().Contains("|") Or grdReplace.Rows(i).Cells(1).Value.ToString().Contains("|")) Then
                    MsgBox("TEXT WITH | CHARACTER IS NOT ALLOWED", MsgBoxStyle.Information)
                    strStore = String.Empty
                    Exit Sub
                End If
                ' The separator goes only between pairs, so rows a→b and c→d give "a|b^c|d".
                If strStore <> String.Empty Then
                    strStore = strStore & "^"
                End If
                strStore = strStore & (grdReplace.Rows(i).Cells(0).Value + "|" + grdReplace.Rows(i).Cells(1).Value)
            End If
        Next
        txtReplaceText.Text = strStore
        Me.Visible = False
    End Sub
    Public Sub DisplayReplaceCondition()
        ' Clearing first keeps row index i the same as the segment index, which the row
        ' assignments below need.
        grdReplace.Rows.Clear()
        Dim strAryReplace() As String = Nothing
        Dim strReplace() As String = Nothing

        If strCol1Text <> String.Empty Then
            grdReplace.Columns(0).HeaderText = strCol1Text
        End If

        If strCol2Text <> String.Empty Then
            grdReplace.Columns(1).HeaderText = strCol2Text
        End If

        If txtReplaceText.Text <> String.Empty Then
            strAryReplace = txtReplaceText.Text.Split("^"c)
            For i As Integer = 0 To strAryReplace.Length - 1 Step 1
                ' A segment without "|" makes strReplace(1) throw, so that row keeps only its
                ' first value.
                Try
                    strReplace = strAryReplace(i).Split("|"c)
                    grdReplace.Rows.Add()
                    grdReplace.Rows(i).Cells(0).Value = strReplace(0)
                    grdReplace.Rows(i).Cells(1).Value = strReplace(1)
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
End Class
