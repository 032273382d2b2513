' Edits one stored setting made of a font string and two colour names, joined with "|".
' DisplayData must run first: it reads the value from the SQLite config database into the text box
' and the two colour combos, and keeps the table, column and filter. Save then either copies the
' joined value into a caller's text box or runs an UPDATE, and logs an audit entry for each part
' that differs from the loaded value. Timer1 fills both colour lists, and an owner-draw handler
' paints a swatch beside each name.
Imports AldeBex_Class

Public Class ucFonts
    Dim MyDataTable As DataTable
    Dim strUpdateColunmName As String
    Dim strUpdateTableName As String
    Dim strQuery As String
    Dim strCol() As String
    Dim strWhereClause As String
    Dim MyOld_DataTable As DataTable
    Public txtFontText As TextBox
    Private Sub PopulateFonts()

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turning the timer off first means the colour lists are filled on the first tick only,
        ' not on every interval.
        Timer1.Enabled = False
        modFunctions.DisplayPleaseWaitControl(modFunctions.frmWait, True)
        Call PopulateColor(cmbFontColors)
        Call PopulateColor(cmbBgColor)
        modFunctions.DisplayPleaseWaitControl(modFunctions.frmWait, False)
    End Sub

    Private objFontDialogResult As DialogResult
    Private objFontDialog As FontDialog
    Private Sub cmdFontDetails_Click(sender As Object, e As EventArgs) Handles cmdFontDetails.Click
        objFontDialog = New FontDialog
        Dim fontconverter As FontConverter = New FontConverter()
        If txtFonts.Text <> String.Empty Then
            ' ConvertFromString reads the same text that ConvertToString writes below, so a stored
            ' font opens already selected in the dialog.
            objFontDialog.Font = TryCast(fontconverter.ConvertFromString(txtFonts.Text), Font)
        End If

        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtFonts.Text = fontconverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub

    Private Sub cmbFontColors_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbFontColors.DrawItem, cmbBgColor.DrawItem
        ' An index of -1 means there is no item to paint, and Items(-1) would throw.
        If e.Index = -1 Then Exit Sub
        Dim myBrush As Brush
        ' Each item's text is used as a colour name, so the lists must hold colour names.
        myBrush = New SolidBrush(Color.FromName(sender.Items(e.Index)))
        ' Draws a 30-pixel outlined swatch, fills it one pixel inside the outline, then writes the
        ' name from x = 35, just to the right of it.
        e.Graphics.DrawRectangle(Pens.Black, e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
        e.Graphics.FillRectangle(myBrush, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
        e.Graphics.DrawString(sender.Items(e.Index), sender.Font, Brushes.Black, 35, e.Bounds.Top + 2)
        myBrush.Dispose()

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' When a target text box is set, Save only fills it with the chosen font and colours, as
        ' stored below, and hides the panel. Nothing is written to the database.
        If txtFontText IsNot Nothing Then
            txtFontText.Text = txtFonts.Text & "|" & cmbFontColors.Text & "|" & cmbBgColor.Text
            Me.Visible = False
            Exit Sub
        End If
        strCol = strUpdateColunmName.Split(",")
        strQuery = "UPDATE " & strUpdateTableName & " SET "
        ' Apostrophes are doubled so the joined value, for example "Arial, 9pt|Black|White", stays
        ' inside the SQL string literal.
        strQuery = strQuery & strUpdateColunmName & "='" & (txtFonts.Text & "|" & cmbFontColors.Text & "|" & cmbBgColor.Text).Replace("'", "''") & "'"
        If strWhereClause <> String.Empty Then
            strQuery = strQuery & " WHERE " & strWhereClause
        End If
        ' Audit entries are written only when the update call returns 1.
        If modSQLite.UpdateSQLLiteTabelQuery(strQuery, modDeclaration.strConfigDBName, True) = 1 Then
            ' The old parts come from the row DisplayData loaded, so that row must exist and hold
            ' at least three "|"-separated parts.
            strCol = MyOld_DataTable.Rows(0)(strUpdateColunmName).ToString.Split("|")
            If strCol(0) <> txtFonts.Text Then
                Call modProjectFuntion.UpdateUserAuditTrail(modDeclaration.intUserId, modDeclaration.strLoginName, modDeclaration.strUserName, lblTitle.Text & " : " & "Font", strCol(0), txtFonts.Text, "")
            End If
            If strCol(1) <> cmbFontColors.Text Then
                Call modProjectFuntion.UpdateUserAuditTrail(modDeclaration.intUserId, modDeclaration.strLoginName, modDeclaration.strUserName, lblTitle.Text & " : " & "Fore Color", strCol(1), cmbFontColors.Text, "")
            End If
            If strCol(2) <> cmbBgColor.SelectedItem Then
                Call modProjectFuntion.UpdateUserAuditTrail(modDeclaration.intUserId, modDeclaration.strLoginName, modDeclaration.strUserName, lblTitle.Text & " : " & "Bg. Color", strCol(2), cmbBgColor.SelectedItem, "")
            End If
            MsgBox("FONT DETAILS UPDATED SUCESSFULLY", MsgBoxStyle.Information)
        End If
    End Sub
    Public Sub DisplayData(strUpdateColName As String, strUpdateTblName As String, strWhere As String)
        strQuery = " SELECT " & strUpdateColName & " FROM " & strUpdateTblName
        If strWhere <> String.Empty Then
            strQuery = strQuery & " WHERE " & strWhere
        End If
        MyDataTable = modSQLite.GetSQLiteDataTable(strQuery, modDeclaration.strConfigDBName, True)
        ' Both fields point to the same table, which keeps the loaded row so Save can compare
        ' against it.
        MyOld_DataTable = MyDataTable
        ' The column, table and filter are kept even when no row is found, so Save can still build
        ' its UPDATE.
        strUpdateColunmName = strUpdateColName
        strUpdateTableName = strUpdateTblName
        strWhereClause = strWhere
        If MyDataTable Is Nothing Then
            Exit Sub
        End If
        If MyDataTable.Rows.Count = 0 Then
            Exit Sub
        End If
        strCol = MyDataTable.Rows(0)(strUpdateColName).ToString.Split("|")
        txtFonts.Text = strCol(0)
        ' FindStringExact returns -1 for a name that is not in the list, which leaves the combo
        ' with no selection.
        cmbFontColors.SelectedIndex = cmbFontColors.FindStringExact(strCol(1))
        cmbBgColor.SelectedIndex = cmbBgColor.FindStringExact(strCol(2))
        If MyDataTable IsNot Nothing Then MyDataTable.Dispose()
    End Sub
End Class
