''' <summary>
''' Edits a list of text pairs kept in the caller's txtReplaceText as "first|second" pairs joined by
''' "^". DisplayReplaceCondition splits that text into grid rows, and cmdSave joins the rows back
''' into it and hides the control. The caller must assign txtReplaceText, and optionally the header
''' texts, before either runs.
''' </summary>
Public Class ucFormula
    Public txtReplaceText As TextBox
    Public strCol1Text As String
    Public strCol2Text As String
    Private Sub ucFormula_Load(sender As Object, e As EventArgs) Handles Me.Load
        If txtReplaceText Is Nothing Then

        End If

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim strText As String = String.Empty
        For i As Integer = 0 To grdReplace.Rows.Count - 1
            ' A row with no value in its first cell, such as the grid's new-row line, ends the
            ' scan.
            If grdReplace.Rows(i).Cells(0).Value Is Nothing Then Exit For
            ' Any rejected row exits before txtReplaceText is written, so its old text stays.
            If grdReplace.Rows(i).Cells(0).Value = String.Empty Then
                MsgBox("PLEASE ENTER TEXT WHICH NEEDS TO BE REPLACED", MsgBoxStyle.Information)
                strText = String.Empty
                Exit Sub
            ElseIf grdReplace.Rows(i).Cells(0).Value <> String.Empty And grdReplace.Rows(i).Cells(1).Value <> String.Empty Then
                If grdReplace.Rows(i).Cells(0).Value.ToString.Contains("^") = True Or grdReplace.Rows(i).Cells(1).Value.ToString.Contains("^") = True Then
                    MsgBox("TEXT WITH ^ CHARACTER IS NOT ALLOWED", MsgBoxStyle.Information)
                    strText = String.Empty
                    Exit Sub
                ElseIf grdReplace.Rows(i).Cells(0).Value.ToString.Contains("|") = True Or grdReplace.Rows(i).Cells(1).Value.ToString.Contains("|") = True Then
                    MsgBox("TEXT WITH | CHARACTER IS NOT ALLOWED", MsgBoxStyle.Information)
                    strText = String.Empty
                    Exit Sub
                Else
                    ' "^" goes only between pairs, so rows ("a","b") and ("c","d") give "a|b^c|d".
                    If strText <> String.Empty Then strText &= "^"
                    strText &= (grdReplace.Rows(i).Cells(0).Value) + ("|") + grdReplace.Rows(i).Cells(1).Value
                End If
            End If
        Next

        txtReplaceText.Text = strText
        Me.Visible = False
    End Sub

    Public Sub DisplayReplaceCondition()
        ' Clearing first keeps row index i equal to piece index i below.
        grdReplace.Rows.Clear()
        Dim arrText() As String = Nothing
        Dim arrCellText() As String = Nothing

        If strCol1Text <> String.Empty Then grdReplace.Columns(0).HeaderText = strCol1Text
        If strCol2Text <> String.Empty Then grdReplace.Columns(1).HeaderText = strCol2Text

        If txtReplaceText.Text <> String.Empty Then
            arrText = txtReplaceText.Text.Split("^")
            For i As Integer = 0 To arrText.Length - 1
                Try
                    ' A piece without "|" fails on the second index, leaving its added row with
                    ' only the first cell filled.
                    arrCellText = arrText(i).Split("|")
                    grdReplace.Rows.Add()
                    grdReplace.Rows(i).Cells(0).Value = arrCellText(0)
                    grdReplace.Rows(i).Cells(1).Value = arrCellText(1)
                Catch ex As Exception

                End Try


            Next
        End If
    End Sub
End Class
