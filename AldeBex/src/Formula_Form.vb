' Edits the list of conditional replacement rules for one report field. Each rule pairs a field, a
' condition and a tag value with new text, a font or a colour. The caller fills the public fields
' and the three public rule text boxes, and Load builds an empty three-column rule table. The
' first timer tick then loads the field list and splits the incoming |-joined strings into grid
' rows. Clicking a grid row parses its ^-delimited strings back into the editing controls and
' remembers the row, Add writes rebuilt strings into that row or a new one, and Save joins the
' grid back into the same text boxes before closing.
Imports System.Data.SQLite
Imports AldeBex_Class
Public Class Formula_Form

#Region "Variables"
    Dim strQuery As String
    ''' <summary>
    ''' myDataTable is the field list bound to cmbField, and cmdAddFormula also searches it to turn
    ''' the selected TagConfigId into a TagId.
    ''' </summary>
    Dim myDataTable, MyReportFormDataTable, MyTempDataTable, MyOld_DataTable As DataTable
    ''' <summary>
    ''' strControlName and lngControlId become the field entry for the control itself, lngReportId
    ''' filters the tag query, and a positive lngTagConfigId preselects that field.
    ''' </summary>
    Public strControlName As String
    Public lngControlTagId As Long
    Public lngReportId As Long
    Public lngTagConfigId As Long
    Public lngControlId As Long
    Public intConTrolType As Integer
    Public strTextValue As String
    Public strFontValue As String
    Public strColorValue As String
    Dim txtTextBox As TextBox
    Dim objDictionary As Dictionary(Of String, String)
    Dim row As DataRow
    Dim strReplaceTextCondition As String
    Dim strReplaceFontCondition As String
    Dim strReplaceColorCondition As String
    Dim intRowIndex As Integer
    Dim MyTagDataTable As DataTable
    Dim MyDataRow As DataRow
    Dim lngTagId As Long
    ''' <summary>
    ''' These three boxes are both input and output: the timer tick reads them to fill the grid and
    ''' cmdSave overwrites them. They must be assigned before the first tick, because the tick reads
    ''' their Text.
    ''' </summary>
    Public txtReplaceTextCondition As TextBox
    Public txtReplaceColorCondition As TextBox
    Public txtReplaceFontCondition As TextBox
    Dim strFormulaString As String
    Dim strFormulaArray() As String
    Dim intLengthCount As Integer
    ''' <summary>
    ''' Gets "Y" when the user confirms updating similar records on save, and is otherwise left
    ''' empty.
    ''' </summary>
    Public txtUpdateSimilarUnit As TextBox
    Dim objFontDialogResult As DialogResult
    Dim objFontDialog As FontDialog
    ''' <summary>
    ''' Backs grdReplaceCondition with one row per rule and three string columns for the text, font
    ''' and colour strings, in that order. cmdSave reads the columns by position 0, 1 and 2.
    ''' </summary>
    Dim MyFormulaDatTable As DataTable
#End Region
#Region "Project Operations"
    ''' <summary>
    ''' FontConverter turns the font into a string and back, so txtFonts holds a font as text.
    ''' Existing text preloads the dialog, and Cancel leaves the text unchanged.
    ''' </summary>
    Private Sub cmdFontDetails_Click(sender As Object, e As EventArgs) Handles cmdFontDetails.Click
        objFontDialog = New FontDialog()
        Dim converter As System.Drawing.FontConverter = New System.Drawing.FontConverter()
        If txtFonts.Text <> String.Empty Then objFontDialog.Font = TryCast(converter.ConvertFromString(txtFonts.Text), System.Drawing.Font)
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then txtFonts.Text = converter.ConvertToString(objFontDialog.Font)
    End Sub
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub cmdClearRecords_Click(sender As Object, e As EventArgs) Handles cmdClearRecords.Click
        ClearRecords()
    End Sub
    Private Sub cmdClearFonts_Click(sender As Object, e As EventArgs) Handles cmdClearFonts.Click
        txtFonts.Text = String.Empty
    End Sub
    ''' <summary>
    ''' A tag value picked from the list has the form "name~value", and the part after the first ~
    ''' reselects that tag in cmbTag.
    ''' </summary>
    Private Sub cmdPopulateTags_Click(sender As Object, e As EventArgs) Handles cmdPopulateTags.Click
        pnlTagDetails.Visible = True
        If txtTagValue.Text <> String.Empty Then
            If txtTagValue.Text.Contains("~") Then
                cmbTag.SelectedValue = txtTagValue.Text.Split("~"c)(1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the tag's display text and value joined by ~ and locks the box so the pair is not
    ''' hand-edited. ClearRecords unlocks it, and a grid row click unlocks it only when the loaded
    ''' value has no ~.
    ''' </summary>
    Private Sub cmbTagSelection_Click(sender As Object, e As EventArgs) Handles cmbTagSelection.Click
        txtTagValue.Text = cmbTag.Text + "~" & cmbTag.SelectedValue
        txtTagValue.ReadOnly = True
        pnlTagDetails.Visible = False
    End Sub
    Private Sub cmdTagPanelClose_Click(sender As Object, e As EventArgs) Handles cmdTagPanelClose.Click
        pnlTagDetails.Visible = False
    End Sub
    Private Sub cmdColorClear_Click(sender As Object, e As EventArgs) Handles cmdColorClear.Click
        cmbFontColors.SelectedIndex = -1
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Cleared on every save so a "Y" from an earlier save does not carry over.
        txtUpdateSimilarUnit.Text = String.Empty
        If chkUpdateSimilarUnit.Checked = True Then
            If MsgBox("ARE YOU SURE YOU WANT TO UPDATE ALL SIMILAR RECORDS ", vbYesNo) = MsgBoxResult.Yes Then
                txtUpdateSimilarUnit.Text = "Y"
            End If
        End If
        ' An empty grid leaves all three outputs empty, which means the field has no rules.
        If grdReplaceCondition.Rows.Count = 0 Then
            txtReplaceTextCondition.Text = String.Empty
            txtReplaceFontCondition.Text = String.Empty
            txtReplaceColorCondition.Text = String.Empty
            Me.Close()
        Else
            txtReplaceTextCondition.Text = String.Empty
            txtReplaceFontCondition.Text = String.Empty
            txtReplaceColorCondition.Text = String.Empty
            ' Rows are joined with | into one string per kind. A separator is added before every
            ' row after the first, so an empty cell keeps its own slot between bars.
            For intCount = 0 To grdReplaceCondition.Rows.Count - 1
                If intCount > 0 Then
                    txtReplaceTextCondition.Text &= "|"
                End If
                ' Cell 0 is the text rule, cell 1 the font rule and cell 2 the colour rule. Rows
                ' 'A', '' and 'C' give "A||C".
                txtReplaceTextCondition.Text &= (grdReplaceCondition.Rows(intCount).Cells(0).Value.ToString) & ""

                If intCount > 0 Then
                    txtReplaceFontCondition.Text &= "|"
                End If
                txtReplaceFontCondition.Text &= (grdReplaceCondition.Rows(intCount).Cells(1).Value.ToString)

                If intCount > 0 Then
                    txtReplaceColorCondition.Text &= "|"
                End If
                txtReplaceColorCondition.Text &= (grdReplaceCondition.Rows(intCount).Cells(2).Value.ToString)
            Next
            ' Unchecked so the next opening does not start with the similar-unit option still set.
            chkUpdateSimilarUnit.Checked = False
            Me.Close()
        End If
    End Sub
    Private Sub grdReplaceCondition_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdReplaceCondition.CellContentClick

    End Sub
    ''' <summary>
    ''' Validates the editor, builds up to three rule strings from it, and stores them in the grid
    ''' row named by txtRowIndex, or in a new row when that is empty.
    ''' </summary>
    Private Sub cmdAddFormula_Click(sender As Object, e As EventArgs) Handles cmdAddFormula.Click
        If cmbField.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT FIELD", MsgBoxStyle.Information)
            cmbField.Focus()
            Exit Sub
        End If

        If cmbCondition.SelectedIndex < 0 Then
            MsgBox("PLEASE SELECT CONDITION", MsgBoxStyle.Information)
            cmbCondition.Focus()
            Exit Sub
        End If
        ' A blank tag value is allowed, but only after the user confirms it.
        If txtTagValue.Text.Trim = String.Empty Then
            If MsgBox("ARE YOU SURE YOU WANT TO FORMULATE FOR BLANK VALUE", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                txtTagValue.Focus()
                Exit Sub
            End If
        End If
        ' At least one output is needed: new text, a font or a colour. Any combination of the
        ' three is accepted.
        If txtNewTagValue.Text.Trim = String.Empty And txtFonts.Text = String.Empty And cmbFontColors.SelectedIndex < 0 Then
            MsgBox("PLEASE ENTER FORMULA TEXT OR FONT OR COLOR", MsgBoxStyle.Information)
            txtNewTagValue.Focus()
        Else
            Try
                '----------------------FETCHING TAG ID-------------------------------
                Try
                    If Not MyDataRow Is Nothing Then MyDataRow = Nothing
                    ' Extra entries added in the timer tick carry TagConfigId 0 and TagId 0. When
                    ' nothing matches or the lookup throws, lngTagId keeps its value from the
                    ' previous Add, which is 0 on first use.
                    MyDataRow = myDataTable.Select("TagConfigId=" & cmbField.SelectedValue).FirstOrDefault()
                    If Not MyDataRow Is Nothing Then lngTagId = MyDataRow("TagId")
                Catch ex As Exception

                End Try
                strReplaceTextCondition = String.Empty
                If txtNewTagValue.Text.Trim <> String.Empty Then
                    ' Each rule string is ^-delimited, e.g. ^Category^.^5^ ^=^
                    ' ^ABC^,^Red^,^FieldValue^,^12^. Split on ^ after the outer ^ are trimmed, it
                    ' gives 13 parts: 0 field name, 2 field value, 4 condition, 6 tag value, 8 new
                    ' text, font or colour, 12 tag id. A ^ inside the tag value or the new value
                    ' changes that count.
                    strReplaceTextCondition = "^" & cmbField.Text & "^" & "." & "^" & cmbField.SelectedValue & "^" & " ^" & cmbCondition.Text & "^ ^" & Me.txtTagValue.Text & "^,^" & txtNewTagValue.Text.Trim & "^,^" & "FieldValue" & "^,^" & lngTagId & "^"
                    ' One audit entry is written for each kind of rule that is built. The text,
                    ' font and colour audits each use their own new value.
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Formula Field -> " + cmbField.Text.ToString & "", txtTagValue.Text, txtNewTagValue.Text.Trim + " Replace Text Condition", "")
                End If
                strReplaceFontCondition = String.Empty
                If txtFonts.Text.Trim <> String.Empty Then
                    strReplaceFontCondition = "^" & cmbField.Text & "^" & "." & "^" & cmbField.SelectedValue & "^" & " ^" & cmbCondition.Text & "^ ^" & Me.txtTagValue.Text & "^,^" & txtFonts.Text.Trim & "^,^" & "FieldValue" & "^,^" & lngTagId & "^"
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Formula Field -> " + cmbField.Text.ToString & "", txtNewTagValue.Text, txtFonts.Text.Trim + " Replace Font Condition", "")

                End If
                strReplaceColorCondition = String.Empty
                ' The colour rule uses the combo's text, the same name that the row click looks up
                ' with FindStringExact.
                If cmbFontColors.Text.Trim <> String.Empty Then
                    strReplaceColorCondition = "^" & cmbField.Text & "^" & "." & "^" & cmbField.SelectedValue & "^" & " ^" & cmbCondition.Text & "^ ^" & Me.txtTagValue.Text & "^,^" & cmbFontColors.Text & "^,^" & "FieldValue" & "^,^" & lngTagId & "^"
                    UpdateUserAuditTrail(intUserId, strLoginName, strUserName, "Formula Field -> " + cmbField.Text.ToString & "", txtNewTagValue.Text, cmbFontColors.Text.Trim + " Replace Color Condition", "")
                End If

                ' An empty index means a new rule, so a row is appended and its index is stored.
                ' With two existing rows the new row gets index 2, and the three lines below write
                ' into it. Otherwise they overwrite the row chosen in the grid.
                If txtRowIndex.Text = String.Empty Or Me.MyFormulaDatTable.Rows.Count = 0 Then
                    MyFormulaDatTable.Rows.Add()
                    txtRowIndex.Text = MyFormulaDatTable.Rows.Count - 1
                End If
                MyFormulaDatTable.Rows(txtRowIndex.Text)("ReplaceTextCondition") = strReplaceTextCondition
                MyFormulaDatTable.Rows(txtRowIndex.Text)("ReplaceFontCondition") = strReplaceFontCondition
                MyFormulaDatTable.Rows(txtRowIndex.Text)("ReplaceColorCondition") = strReplaceColorCondition
                ' Commits the edits so the table holds no pending row states when it is rebound.
                MyFormulaDatTable.AcceptChanges()
                grdReplaceCondition.DataSource = MyFormulaDatTable
                ' Resetting txtRowIndex here makes the next Add append a row unless a grid row is
                ' clicked first.
                ClearRecords()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Resets the editor to a new blank rule: clears the values and the row index and unlocks the
    ''' tag value box.
    ''' </summary>
    Private Sub ClearRecords()
        txtTagValue.Text = String.Empty
        txtNewTagValue.Text = String.Empty
        txtFonts.Text = String.Empty
        cmbFontColors.SelectedIndex = -1
        txtRowIndex.Text = String.Empty
        txtTagValue.ReadOnly = False
    End Sub
    ''' <summary>
    ''' On focus the box grows to five times its height, so 40 becomes 200. Its container grows to
    ''' fit and is brought to the front. LostFocus restores fixed sizes, so this growth assumes the
    ''' box starts at 40.
    ''' </summary>
    Private Sub txtNewText_GotFocus(ByVal sender As Object, e As EventArgs) Handles txtTagValue.GotFocus, txtNewTagValue.GotFocus
        txtTextBox = TryCast(sender, TextBox)
        txtTextBox.Height = (txtTextBox.Height * 4) + txtTextBox.Height
        If sender.Name = "txtTagValue" Then
            pnlCondition.Height = txtTextBox.Height + 10
            pnlCondition.BringToFront()
        ElseIf sender.Name = "txtNewTagValue" Then
            grpText.Height = txtTextBox.Height + 20
            grpText.BringToFront()
        End If
        txtTextBox.BringToFront()
    End Sub
    ''' <summary>
    ''' Sets the first condition and builds the empty rule table before binding. The grid then has
    ''' its three columns by the time their widths are set. All data loading is left to the first
    ''' timer tick, which runs after Load returns.
    ''' </summary>
    Private Sub Formula_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbCondition.SelectedIndex = 0
        MyFormulaDatTable = New DataTable
        MyFormulaDatTable.Columns.Add("ReplaceTextCondition", GetType(String))
        MyFormulaDatTable.Columns.Add("ReplaceFontCondition", GetType(String))
        MyFormulaDatTable.Columns.Add("ReplaceColorCondition", GetType(String))
        grdReplaceCondition.DataSource = MyFormulaDatTable
        Me.grdReplaceCondition.Columns(0).Width() = 275
        Me.grdReplaceCondition.Columns(1).Width() = 275
        Me.grdReplaceCondition.Columns(2).Width() = 275

        ' Centres the tag selection panel on the form; cmdPopulateTags shows it.
        pnlTagDetails.Top = (Me.Height / 2) - (pnlTagDetails.Height / 2)
        pnlTagDetails.Left = (Me.Width / 2) - (pnlTagDetails.Width / 2)
        Timer1.Enabled = True

    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled first so the loading runs only once.
        Timer1.Enabled = False

        ' Lists the distinct tags used by this report. Each name is shown with its source alias in
        ' brackets, for example "Temp (Line1 )".
        strQuery = "Select DISTINCT CT.TagConfigId,TagName || ' (' || SourceAlias || ' )' as TagName,TagId From Reports_Tables_Cells_Controls_Tags  CT  
        INNER JOIN Tag_Configuration TC ON CT.TagConfigId=TC.TagConfigId  INNER JOIN Source_Config SC ON TC.SourceId=SC.SourceId   Where ReportId= " & lngReportId

        myDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        ' When the query returns nothing, an empty table with the same three columns is built so
        ' the inserts below still work.
        If myDataTable Is Nothing Then
            myDataTable = New DataTable
            myDataTable.Columns.Add("TagConfigId", GetType(Int64))
            myDataTable.Columns.Add("TagName", GetType(String))
            myDataTable.Columns.Add("TagId", GetType(Int64))
        End If

        ' The control's own entry uses lngControlId as its TagConfigId and 0 as its TagId.
        row = myDataTable.NewRow()
        row(0) = lngControlId
        row(1) = strControlName.ToString
        row(2) = 0
        myDataTable.Rows.InsertAt(row, 0)
        ' Every column of ReportFormDataTable is offered as a field name, with both ids set to 0.
        CreateReportFormDataTable()
        For I As Integer = 0 To ReportFormDataTable.Columns.Count - 1
            row = myDataTable.NewRow()
            row(0) = 0
            row(1) = ReportFormDataTable.Columns.Item(I).ColumnName.ToString
            row(2) = 0
            myDataTable.Rows.InsertAt(row, myDataTable.Rows.Count)
        Next
        ' With electronic signatures turned on, the level 1 signature columns are always listed,
        ' and the level 2 and 3 columns only when ESignatureLevel exceeds 1 or 2. The query only
        ' serves to obtain column names.
        If clsCryptography.Decrypt(ApplicationSetup_DT.Rows(0)("ESignature")) = "Y" Then
            strQuery = "SELECT LogDateTime_L1,UserId_L1,UserName_L1,LoginName_L1"
            If ApplicationSetup_DT.Rows(0)("ESignatureLevel") > 1 Then strQuery &= ",LogDateTime_L2,UserId_L2,UserName_L2,LoginName_L2"
            If ApplicationSetup_DT.Rows(0)("ESignatureLevel") > 2 Then strQuery &= ",LogDateTime_L3,UserId_L3,UserName_L3,LoginName_L3"
            strQuery &= " FROM Reports_E_Signature_Log WHERE ESignatureLogId=0"

            MyTempDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
            If Not MyTempDataTable Is Nothing Then
                For I As Integer = 0 To MyTempDataTable.Columns.Count - 1
                    row = myDataTable.NewRow()
                    row(0) = 0
                    row(1) = MyTempDataTable.Columns(I).ColumnName.ToString
                    row(2) = 0
                    myDataTable.Rows.InsertAt(row, MyTempDataTable.Rows.Count)
                Next
            End If
        End If
        If Not myDataTable Is Nothing Then
            ' Sorting by name and copying with ToTable reorders the whole list, so the control's
            ' own entry is no longer necessarily first.
            myDataTable.DefaultView.Sort = "TagName ASC"
            myDataTable = myDataTable.DefaultView.ToTable()
        End If
        cmbField.DisplayMember = "TagName"
        cmbField.ValueMember = "TagConfigId"
        cmbField.DataSource = myDataTable
        ' Without a preselected id the first entry in sorted order is selected.
        If lngTagConfigId > 0 Then
            cmbField.SelectedValue = lngTagConfigId
        Else
            cmbField.SelectedIndex = 0
        End If
        ' Runs after DataSource is set, because SetDropDownWidth expects the items to be
        ' DataRowViews.
        SetDropDownWidth(cmbField)
        PopulateColor(cmbFontColors)
        PopulateTags(cmbTag, 0, String.Empty)
        ' The row count is the longest of the three splits, and a missing part becomes empty
        ' through the catch blocks. Text "a|b", font "" and colour "c" give rows (a, "", c) and
        ' (b, "", ""). The text split always counts, because an empty string splits into one part.
        If txtReplaceTextCondition.Text <> String.Empty Or txtReplaceFontCondition.Text <> String.Empty Or txtReplaceColorCondition.Text <> String.Empty Then
            strFormulaArray = txtReplaceTextCondition.Text.Split("|"c)
            intLengthCount = strFormulaArray.Length
            If txtReplaceFontCondition.Text <> String.Empty Then
                If txtReplaceFontCondition.Text.Split("|"c).Length > intLengthCount Then intLengthCount = txtReplaceFontCondition.Text.Split("|"c).Length
            End If
            If txtReplaceColorCondition.Text <> String.Empty Then
                If txtReplaceColorCondition.Text.Split("|"c).Length > intLengthCount Then intLengthCount = txtReplaceColorCondition.Text.Split("|"c).Length
            End If

            For intCount = 0 To intLengthCount - 1
                MyFormulaDatTable.Rows.Add()
                Try
                    MyFormulaDatTable.Rows(MyFormulaDatTable.Rows.Count - 1)("ReplaceTextCondition") = (txtReplaceTextCondition.Text.Split("|"c)(intCount))
                Catch ex As Exception
                    MyFormulaDatTable.Rows(MyFormulaDatTable.Rows.Count - 1)("ReplaceTextCondition") = String.Empty
                End Try
                Try
                    MyFormulaDatTable.Rows(MyFormulaDatTable.Rows.Count - 1)("ReplaceFontCondition") = (txtReplaceFontCondition.Text.Split("|"c)(intCount))
                Catch ex As Exception
                    MyFormulaDatTable.Rows(MyFormulaDatTable.Rows.Count - 1)("ReplaceFontCondition") = String.Empty
                End Try
                Try
                    MyFormulaDatTable.Rows(MyFormulaDatTable.Rows.Count - 1)("ReplaceColorCondition") = (txtReplaceColorCondition.Text.Split("|"c)(intCount))
                Catch ex As Exception
                    MyFormulaDatTable.Rows(MyFormulaDatTable.Rows.Count - 1)("ReplaceColorCondition") = String.Empty
                End Try
            Next
            MyFormulaDatTable.AcceptChanges()
            grdReplaceCondition.DataSource = MyFormulaDatTable
        End If
    End Sub
    ''' <summary>
    ''' Undoes the focus enlargement with fixed sizes: the box returns to 40, the condition panel to
    ''' 60 and the text group to 75, and each is sent back.
    ''' </summary>
    Private Sub txtTagValue_LostFocus(ByVal sender As Object, e As EventArgs) Handles txtTagValue.LostFocus, txtNewTagValue.LostFocus
        txtTextBox = TryCast(sender, TextBox)
        txtTextBox.Height = 40
        If sender.Name = "txtTagValue" Then
            pnlCondition.Height = 60
            pnlCondition.SendToBack()
        ElseIf sender.Name = "txtNewTagValue" Then
            grpText.Height = 75
            grpText.SendToBack()
        End If
        txtTextBox.SendToBack()
    End Sub
    ''' <summary>
    ''' Owner-draws each colour: a bordered swatch 30 pixels wide, filled with Color.FromName of the
    ''' item text, followed by the name at x 35. Index -1 means there is no item to draw.
    ''' </summary>
    Private Sub cmbFontColors_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFontColors.DrawItem
        If e.Index = -1 Then
            Return
        End If
        Using fillBrush As Brush = New SolidBrush(Color.FromName(CStr(cmbFontColors.Items.Item(e.Index)))), borderPen As New Pen(Brushes.Black)
            ' Draw the rectangle and fill it with the brush (with border & margin).
            e.Graphics.DrawRectangle(borderPen, e.Bounds.Left + 2, e.Bounds.Top + 2, 30, e.Bounds.Height - 5)
            e.Graphics.FillRectangle(fillBrush, e.Bounds.Left + 3, e.Bounds.Top + 3, 29, e.Bounds.Height - 6)
            ' Draw the string.
            e.Graphics.DrawString(CStr(cmbFontColors.Items.Item(e.Index)), cmbFontColors.Font, Brushes.Black, 35, e.Bounds.Top + 2)
        End Using
    End Sub
    ''' <summary>
    ''' Loads the clicked row into the editor. The editor is cleared first, so a header click leaves
    ''' it blank. Each non-empty cell is parsed and must split into exactly 13 parts. Later cells
    ''' overwrite the field, condition and tag value set by earlier ones.
    ''' </summary>
    Private Sub grdReplaceCondition_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grdReplaceCondition.CellMouseClick
        ClearRecords()
        If e.RowIndex < 0 Then Exit Sub
        If grdReplaceCondition.Rows(e.RowIndex).Cells(0).Value <> String.Empty Then
            strFormulaString = grdReplaceCondition.Rows(e.RowIndex).Cells(0).Value
            strFormulaArray = strFormulaString.Trim("^"c).Split("^"c)
            If strFormulaArray.Length <> 13 Then
                MsgBox("INVALID FORMULA FORMAT, PLEASE DELETE AND RECREATE FORMULA OR NEW VALUE OF TAG VALUE CONTAINS ^", MsgBoxStyle.Information)
                txtTagValue.Focus()
                ' Leaving here skips storing the row index, so a following Add appends a new row
                ' instead of editing this one.
                Exit Sub
            Else
                ' FindString matches by prefix and returns -1 when nothing matches, which clears
                ' the selection. Names sharing a prefix therefore select the first listed match.
                cmbField.SelectedIndex = cmbField.FindString(strFormulaArray(0))
                cmbCondition.SelectedIndex = cmbCondition.FindStringExact(strFormulaArray(4))
                txtTagValue.Text = strFormulaArray(6)
                txtNewTagValue.Text = strFormulaArray(8)

            End If

        End If
        If grdReplaceCondition.Rows(e.RowIndex).Cells(1).Value <> String.Empty Then
            strFormulaString = grdReplaceCondition.Rows(e.RowIndex).Cells(1).Value
            strFormulaArray = strFormulaString.Trim("^"c).Split("^"c)
            If strFormulaArray.Length <> 13 Then
                MsgBox("INVALID FORMULA FORMAT, PLEASE DELETE AND RECREATE FORMULA OR NEW VALUE OF TAG VALUE CONTAINS ^", MsgBoxStyle.Information)
                txtTagValue.Focus()
                Exit Sub
            End If
            If strFormulaString.Trim <> String.Empty Then
                strFormulaArray = strFormulaString.Trim("^"c).Split("^"c)
                ' Part 8 of a font rule is the converter string written by the font dialog.
                txtFonts.Text = strFormulaArray(8)
                cmbField.SelectedIndex = cmbField.FindString(strFormulaArray(0))
                cmbCondition.SelectedIndex = cmbCondition.FindStringExact(strFormulaArray(4))
                txtTagValue.Text = strFormulaArray(6)
            End If


        End If

        If grdReplaceCondition.Rows(e.RowIndex).Cells(2).Value <> String.Empty Then
            strFormulaString = grdReplaceCondition.Rows(e.RowIndex).Cells(2).Value
            strFormulaArray = strFormulaString.Trim("^"c).Split("^"c)
            If strFormulaArray.Length <> 13 Then
                MsgBox("INVALID FORMULA FORMAT, PLEASE DELETE AND RECREATE FORMULA OR NEW VALUE OF TAG VALUE CONTAINS ^", MsgBoxStyle.Information)
                txtTagValue.Focus()
                Exit Sub
            End If
            If strFormulaString.Trim <> String.Empty Then
                strFormulaArray = strFormulaString.Trim("^"c).Split("^"c)
                ' Part 8 of a colour rule is the colour name, matched exactly against the colour
                ' list.
                cmbFontColors.SelectedIndex = cmbFontColors.FindStringExact(strFormulaArray(8))
                cmbField.SelectedIndex = cmbField.FindString(strFormulaArray(0))
                cmbCondition.SelectedIndex = cmbCondition.FindStringExact(strFormulaArray(4))
                txtTagValue.Text = strFormulaArray(6)
            End If

        End If
        ' A ~ marks a value picked from the tag list, so it is locked as it is in
        ' cmbTagSelection_Click.
        If txtTagValue.Text.Contains("~") Then
            txtTagValue.ReadOnly = True
        Else
            txtTagValue.ReadOnly = False
        End If
        ' Stored last, so cmdAddFormula overwrites this row only when every cell parsed.
        txtRowIndex.Text = e.RowIndex
    End Sub
    ''' <summary>
    ''' Copies the items of another combo box into a two-column table and binds it to cmbTag.
    ''' DataSource is set to Nothing first to drop the previous binding.
    ''' </summary>
    Sub ProcessComboBoxes(ByVal senderBox As ComboBox)
        MyTagDataTable = New DataTable
        MyTagDataTable.Columns.Add("TagName", GetType(String))
        MyTagDataTable.Columns.Add("TagConfigId", GetType(Int64))
        For intCount As Integer = 0 To senderBox.Items.Count - 1
            MyTagDataTable.Rows.Add()
            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagConfigId") = (senderBox.GetItemText(intCount))
            MyTagDataTable.Rows(MyTagDataTable.Rows.Count - 1)("TagName") = (senderBox.GetItemText(senderBox.Items(intCount)))
        Next
        cmbTag.DataSource = Nothing
        cmbTag.DataSource = MyTagDataTable
        cmbTag.DisplayMember = "TagName"
        cmbTag.ValueMember = "TagConfigId"
    End Sub
    ''' <summary>
    ''' Widens the drop-down to the widest display text, plus the scroll bar width when there are
    ''' more items than MaxDropDownItems. It never narrows the drop-down.
    ''' </summary>
    Private Sub SetDropDownWidth(ByVal cmbDropDown As ComboBox)
        Dim maxWidth As Integer = 0, temp As Integer = 0
        Try
            maxWidth = cmbDropDown.DropDownWidth
            Using g As Graphics = cmbDropDown.CreateGraphics()
            Dim f As Font = cmbDropDown.Font
            Dim vertScrollBarWidth As Integer = If((cmbDropDown.Items.Count > cmbDropDown.MaxDropDownItems), SystemInformation.VerticalScrollBarWidth, 0)
            For intCount As Integer = 0 To cmbDropDown.Items.Count - 1
                ' ItemArray(1) is TagName, because the field table's columns are TagConfigId,
                ' TagName and TagId in that order. Items that are not DataRowViews throw, and the
                ' catch then leaves the width unchanged.
                temp = g.MeasureString(CStr(CType(cmbDropDown.Items(intCount), DataRowView).Row.ItemArray(1)), f).Width + vertScrollBarWidth
                If (maxWidth < temp) Then
                    maxWidth = temp
                End If
            Next
            End Using
            cmbDropDown.DropDownWidth = maxWidth
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
