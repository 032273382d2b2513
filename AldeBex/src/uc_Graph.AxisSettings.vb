' Handles the axis, legend and font settings of the graph configuration control. The limit-display
' and legend option pairs enable or lock their inputs and reset them to defaults when switched
' off. A unit change reloads the product list from the SQLite config database, filtered by unit
' and by the current report's product ids, and then refreshes the graph detail through
' GetControlGraphDetail. The font buttons pass font text through FontConverter and the class-level
' FontDialog. The multiple-axis buttons swap overlapping panels with their group box by z-order.
Imports System.ComponentModel
Imports AldeBex_Class

Partial Public Class uc_Graph
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One handler serves both the Yes and No radio buttons, so a switch raises it twice, once for
    ''' the button losing its check and once for the button gaining it. Both calls read only
    ''' Yes.Checked, so they reach the same state.
    ''' </summary>
    Private Sub optAxis_Y_P_Limit_Display_Yes_CheckedChanged(sender As Object,
                                                             e As EventArgs) Handles optAxis_Y_P_Limit_Display_No.CheckedChanged, optAxis_Y_P_Limit_Display_Yes.CheckedChanged
        ' Yes unlocks the primary Y limit box and the extra limit boxes numbered 2 to 5, so the
        ' user can type limits for each.
        If optAxis_Y_P_Limit_Display_Yes.Checked = True Then
            txtAxis_Y_P_Upper_Limt.ReadOnly = False
            txtAxis_Y_P_Lower_Limt.ReadOnly = False

            txtAxis_Y_P_2_Upper_Limt.ReadOnly = False
            txtAxis_Y_P_3_Upper_Limt.ReadOnly = False
            txtAxis_Y_P_4_Upper_Limt.ReadOnly = False
            txtAxis_Y_P_5_Upper_Limt.ReadOnly = False

            txtAxis_Y_P_2_Lower_Limt.ReadOnly = False
            txtAxis_Y_P_3_Lower_Limt.ReadOnly = False
            txtAxis_Y_P_4_Lower_Limt.ReadOnly = False
            txtAxis_Y_P_5_Lower_Limt.ReadOnly = False
        Else
            ' No writes "0" into every primary Y limit box and then locks them. A saved
            ' configuration therefore carries zero limits, not stale ones, when limit display is
            ' off.
            txtAxis_Y_P_Upper_Limt.Text = "0"
            txtAxis_Y_P_Lower_Limt.Text = "0"
            txtAxis_Y_P_Upper_Limt.ReadOnly = True
            txtAxis_Y_P_Lower_Limt.ReadOnly = True

            txtAxis_Y_P_2_Upper_Limt.Text = "0"
            txtAxis_Y_P_3_Upper_Limt.Text = "0"
            txtAxis_Y_P_4_Upper_Limt.Text = "0"
            txtAxis_Y_P_5_Upper_Limt.Text = "0"

            txtAxis_Y_P_2_Lower_Limt.Text = "0"
            txtAxis_Y_P_3_Lower_Limt.Text = "0"
            txtAxis_Y_P_4_Lower_Limt.Text = "0"
            txtAxis_Y_P_5_Lower_Limt.Text = "0"

            txtAxis_Y_P_2_Upper_Limt.ReadOnly = True
            txtAxis_Y_P_3_Upper_Limt.ReadOnly = True
            txtAxis_Y_P_4_Upper_Limt.ReadOnly = True
            txtAxis_Y_P_5_Upper_Limt.ReadOnly = True

            txtAxis_Y_P_2_Lower_Limt.ReadOnly = True
            txtAxis_Y_P_3_Lower_Limt.ReadOnly = True
            txtAxis_Y_P_4_Lower_Limt.ReadOnly = True
            txtAxis_Y_P_5_Lower_Limt.ReadOnly = True
        End If
    End Sub
    ''' <summary>
    ''' The product list is only acted on while the product panel is shown. Otherwise a product
    ''' change does not refresh the graph detail.
    ''' </summary>
    Private Sub cmbProduct_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProduct.SelectedIndexChanged
        If pnlProduct.Visible = True Then
            GetControlGraphDetail()
        End If
    End Sub
    Private Sub cmbUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUnit.SelectedIndexChanged
        ' A cleared unit selection, index -1, still refreshes the detail and then stops, because
        ' there is no unit id to filter products by.
        If cmbUnit.SelectedIndex < 0 Then
            GetControlGraphDetail()
            Exit Sub
        End If
        'Check Control Load
        If blnControlLoad = True Then
            ' While blnControlLoad is set, the handler returns before any refresh. This keeps the
            ' product reload and the detail refresh from running when the control fills its combo
            ' boxes.
            Exit Sub
        End If
        If pnlProduct.Visible = True Then
            ' The current report row, chosen by lngRecordId, may limit which products are offered.
            ' Its ProductId column is read as an id list for an IN clause.
            MyReportDataTable = GetSQLiteDataTable("SELECT * FROM Reports Where ReportId=" & lngRecordId, strConfigDBName, True, Nothing)
            ' Resetting strQuery lets the check below tell whether a report-restricted query was
            ' built on this call or whether the fallback is needed.
            strQuery = String.Empty

            If MyReportDataTable IsNot Nothing Then
                If MyReportDataTable.Rows.Count > 0 Then
                    ' Appending an empty string turns a null ProductId into an empty string, so a
                    ' report with no stored products falls through to the unit-only query.
                    If (MyReportDataTable.Rows(0)("ProductId") & "") <> String.Empty Then
                        ' Wrapping UnitIds in commas makes the LIKE match whole ids only. For unit
                        ' 5, the stored "3,5,12" becomes ",3,5,12," and matches '%,5,%'. The
                        ' stored "15" becomes ",15," and does not match.
                        strQuery = "Select * FROM Products Where ',' || UnitIds || ',' like '%," & cmbUnit.SelectedValue & ",%' AND ProductId IN (" & MyReportDataTable.Rows(0)("ProductId") & ")"
                    End If
                End If
            End If

            ' This fallback applies when the report is missing, has no rows or has no product ids.
            ' Every product linked to the selected unit is then offered.
            If strQuery = String.Empty Then
                strQuery = "Select * FROM Products Where ',' || UnitIds || ',' like '%," & cmbUnit.SelectedValue & ",%'"
            End If
            PopulateDropDown(strQuery, cmbProduct, strConfigDBName, lblProduct.Text)
            ' The null-conditional call handles a lookup that returned Nothing. The table is only
            ' needed to build the query.
            MyReportDataTable?.Dispose()
        End If
        ' This runs after the product list is repopulated, so the detail refresh sees the new
        ' product selection.
        GetControlGraphDetail()
    End Sub
    ''' <summary>
    ''' This mirrors the primary-axis handler for the secondary Y axis. Both radio buttons are
    ''' handled, and only Yes.Checked decides the state.
    ''' </summary>
    Private Sub optAxis_Y_S_Limit_Display_Yes_CheckedChanged(sender As Object, e As EventArgs) Handles optAxis_Y_S_Limit_Display_No.CheckedChanged, optAxis_Y_S_Limit_Display_Yes.CheckedChanged
        If optAxis_Y_S_Limit_Display_Yes.Checked = True Then
            txtAxis_Y_S_Upper_Limt.ReadOnly = False
            txtAxis_Y_S_Lower_Limt.ReadOnly = False

            txtAxis_Y_S_2_Upper_Limt.ReadOnly = False
            txtAxis_Y_S_3_Upper_Limt.ReadOnly = False
            txtAxis_Y_S_4_Upper_Limt.ReadOnly = False
            txtAxis_Y_S_5_Upper_Limt.ReadOnly = False

            txtAxis_Y_S_2_Lower_Limt.ReadOnly = False
            txtAxis_Y_S_3_Lower_Limt.ReadOnly = False
            txtAxis_Y_S_4_Lower_Limt.ReadOnly = False
            txtAxis_Y_S_5_Lower_Limt.ReadOnly = False
        Else
            ' Switching off secondary limit display zeroes the main and the numbered 2 to 5 limit
            ' boxes before locking them.
            txtAxis_Y_S_Upper_Limt.Text = "0"
            txtAxis_Y_S_Lower_Limt.Text = "0"
            txtAxis_Y_S_Upper_Limt.ReadOnly = True
            txtAxis_Y_S_Lower_Limt.ReadOnly = True

            txtAxis_Y_S_2_Upper_Limt.Text = "0"
            txtAxis_Y_S_3_Upper_Limt.Text = "0"
            txtAxis_Y_S_4_Upper_Limt.Text = "0"
            txtAxis_Y_S_5_Upper_Limt.Text = "0"

            txtAxis_Y_S_2_Lower_Limt.Text = "0"
            txtAxis_Y_S_3_Lower_Limt.Text = "0"
            txtAxis_Y_S_4_Lower_Limt.Text = "0"
            txtAxis_Y_S_5_Lower_Limt.Text = "0"

            txtAxis_Y_S_2_Upper_Limt.ReadOnly = True
            txtAxis_Y_S_3_Upper_Limt.ReadOnly = True
            txtAxis_Y_S_4_Upper_Limt.ReadOnly = True
            txtAxis_Y_S_5_Upper_Limt.ReadOnly = True

            txtAxis_Y_S_2_Lower_Limt.ReadOnly = True
            txtAxis_Y_S_3_Lower_Limt.ReadOnly = True
            txtAxis_Y_S_4_Lower_Limt.ReadOnly = True
            txtAxis_Y_S_5_Lower_Limt.ReadOnly = True
        End If
    End Sub
    Private Sub txtUpperSafety_Limit_TextChanged(sender As Object, e As EventArgs) Handles txtUpperSafety_Limit.TextChanged
    End Sub
    Private Sub cmbGraphType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGraphType.SelectedIndexChanged
        ' Index -1 occurs while the list is cleared or reloaded. Exiting leaves the X-axis tag
        ' panel as it was.
        If cmbGraphType.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Graph type 0 hides the X-axis tag selector and type 1 shows it. Any other index leaves
        ' its visibility unchanged.
        If cmbGraphType.SelectedIndex = 0 Then
            pnlXAxisTag.Visible = False
        ElseIf cmbGraphType.SelectedIndex = 1 Then
            pnlXAxisTag.Visible = True
        End If
    End Sub
    Private Sub cmbTagXAxis_Validated(sender As Object, e As EventArgs) Handles cmbTagXAxis.Validated
        ' Leaving the box with nothing selected falls back to the first item; an empty list (Mono
        ' validates every control of a closing form) is passed over.
        If cmbTagXAxis.SelectedIndex = -1 AndAlso cmbTagXAxis.Items.Count > 0 Then cmbTagXAxis.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Both legend radio buttons raise this handler, and only the Yes state is read.
    ''' </summary>
    Private Sub optDisplay_Legends_Yes_CheckedChanged(sender As Object, e As EventArgs) Handles optDisplay_Legends_No.CheckedChanged, optDisplay_Legends_Yes.CheckedChanged
        If optDisplay_Legends_Yes.Checked = True Then
            grpLedgend.Enabled = True
        Else
            ' Turning legends off disables the legend group and restores defaults: first position
            ' and alignment, black text and border, Arial 9.75pt, and zero border width. The text
            ' "Arial, 9.75pt" is in the FontConverter string form that the font button parses
            ' back.
            grpLedgend.Enabled = False
            cmbLegend_Display_Position.SelectedIndex = 0
            cmbLegend_Alignment.SelectedIndex = 0
            cmbLedgend_Text_Color.Text = "Black"
            cmbLedgend_Border_Color.Text = "Black"
            txtLegend_Font.Text = "Arial, 9.75pt"
            txtLegend_Border_Width.Text = "0"
        End If
    End Sub
    '*****************************************************************Legend Font******************************
    Private Sub cmdLegend_Font_Click(sender As Object, e As EventArgs) Handles cmdLegend_Font.Click
        Dim objFontConverter As FontConverter
        ' A new dialog is created on each click but stored in the shared objFontDialog field,
        ' which every font button reuses.
        objFontDialog = New FontDialog()
        'Convert String to Font
        objFontConverter = New FontConverter()

        If txtLegend_Font.Text <> String.Empty Then
            ' The dialog opens with the font already stored in the box. TryCast yields Nothing if
            ' the conversion gives something other than a Font.
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtLegend_Font.Text), Font)
        End If

        objFontDialogResult = objFontDialog.ShowDialog()

        ' Cancel leaves the text box unchanged. Only OK writes the chosen font back as a converter
        ' string, for example "Arial, 9.75pt".
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            'Converting Font To String
            txtLegend_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' This follows the same round trip as the legend font button: text to Font for the dialog's
    ''' starting value, then Font to text on OK. Here it applies to the X-axis title box.
    ''' </summary>
    Private Sub cmdAxis_X_Title_Font_Click(sender As Object, e As EventArgs) Handles cmdAxis_X_Title_Font.Click
        Dim objFontConverter As FontConverter
        objFontDialog = New FontDialog()
        objFontConverter = New FontConverter()
        If txtAxis_X_Title_Font.Text <> String.Empty Then
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtAxis_X_Title_Font.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtAxis_X_Title_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' X-axis label font: an empty box opens the dialog at its default font, and OK stores the
    ''' converter string.
    ''' </summary>
    Private Sub cmdAxis_X_Label_Font_Click(sender As Object, e As EventArgs) Handles cmdAxis_X_Label_Font.Click
        Dim objFontConverter As FontConverter
        objFontDialog = New FontDialog()
        objFontConverter = New FontConverter()
        If txtAxis_X_Label_Font.Text <> String.Empty Then
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtAxis_X_Label_Font.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtAxis_X_Label_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' Primary Y-axis title font, using the same parse, show and write-back sequence through the
    ''' shared dialog fields.
    ''' </summary>
    Private Sub cmdAxis_Y_P_Title_Font_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_P_Title_Font.Click
        Dim objFontConverter As FontConverter
        objFontDialog = New FontDialog()
        objFontConverter = New FontConverter()
        If txtAxis_Y_P_Title_Font.Text <> String.Empty Then
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtAxis_Y_P_Title_Font.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtAxis_Y_P_Title_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' Primary Y-axis label font, using the same text-to-Font-to-text round trip.
    ''' </summary>
    Private Sub cmdAxis_Y_P_Label_Font_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_P_Label_Font.Click
        Dim objFontConverter As FontConverter
        objFontDialog = New FontDialog()
        objFontConverter = New FontConverter()
        If txtAxis_Y_P_Label_Font.Text <> String.Empty Then
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtAxis_Y_P_Label_Font.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtAxis_Y_P_Label_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' Secondary Y-axis title font. Cancel keeps the previous text.
    ''' </summary>
    Private Sub cmdAxis_Y_S_Title_Font_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_S_Title_Font.Click
        Dim objFontConverter As FontConverter
        objFontDialog = New FontDialog()
        objFontConverter = New FontConverter()
        If txtAxis_Y_S_Title_Font.Text <> String.Empty Then
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtAxis_Y_S_Title_Font.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtAxis_Y_S_Title_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' Secondary Y-axis label font, using the same round trip through FontConverter.
    ''' </summary>
    Private Sub cmdAxis_Y_S_Label_Font_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_S_Label_Font.Click
        Dim objFontConverter As FontConverter
        objFontDialog = New FontDialog()
        objFontConverter = New FontConverter()
        If txtAxis_Y_S_Label_Font.Text <> String.Empty Then
            objFontDialog.Font = TryCast(objFontConverter.ConvertFromString(txtAxis_Y_S_Label_Font.Text), Font)
        End If
        objFontDialogResult = objFontDialog.ShowDialog()
        If objFontDialogResult = Windows.Forms.DialogResult.OK Then
            txtAxis_Y_S_Label_Font.Text = objFontConverter.ConvertToString(objFontDialog.Font)
        End If
    End Sub
    ''' <summary>
    ''' Builds the columns of a multiple-axis grid and binds it to a new empty table. Grid type "T"
    ''' gives an axis and title layout, and any other value gives axis, upper limit and lower limit
    ''' columns. The new table is bound only to the grid, because assigning to a ByVal parameter
    ''' does not change the caller's reference.
    ''' </summary>
    Private Sub Initialize_Multiple_Y_Axis_Grid(ByVal objgrd As DataGridView,
                                                ByVal objTable As DataTable,
                                                ByVal strGridType As String)
        Try
            ' With auto-generation off, binding creates no extra columns. Only the columns added
            ' here appear, and each fills from the table column named in its DataPropertyName.
            objgrd.AutoGenerateColumns = False
            objgrd.AllowUserToAddRows = False
            ' Clearing first lets a repeat call rebuild the layout instead of appending a second
            ' set of columns.
            objgrd.Columns.Clear()

            Dim objColumn As DataGridViewColumn = New DataGridViewColumn()
            objColumn = New DataGridViewTextBoxColumn()
            objColumn.HeaderText = "Axsis"
            objColumn.DataPropertyName = "Series_Axsis"
            objColumn.Name = "Series_Axsis"
            objColumn.Width = 150
            objColumn.ReadOnly = True
            objgrd.Columns.Add(objColumn)

            ' The column names here must match the table columns added below, or the bound cells
            ' stay empty.
            If strGridType = "T" Then
                objColumn = New DataGridViewTextBoxColumn()
                objColumn.HeaderText = "Title"
                objColumn.DataPropertyName = "Series_Title"
                objColumn.Name = "Series_Title"
                objColumn.Width = 200
                objColumn.ReadOnly = True
                objgrd.Columns.Add(objColumn)
            Else
                objColumn = New DataGridViewTextBoxColumn()
                objColumn.HeaderText = "Upper Limit"
                objColumn.DataPropertyName = "Upper_Limit"
                objColumn.Name = "Upper_Limit"
                objColumn.Width = 200
                objColumn.ReadOnly = True
                objgrd.Columns.Add(objColumn)

                objColumn = New DataGridViewTextBoxColumn()
                objColumn.HeaderText = "Lower Limit"
                objColumn.DataPropertyName = "Lower_Limit"
                objColumn.Name = "Lower_Limit"
                objColumn.Width = 200
                objColumn.ReadOnly = True
                objgrd.Columns.Add(objColumn)
            End If


            ' The table's columns mirror the DataPropertyName values above: Series_Axsis plus
            ' either Series_Title or Upper_Limit and Lower_Limit.
            objTable = New DataTable
            objTable.Columns.Add("Series_Axsis")

            If strGridType = "T" Then
                objTable.Columns.Add("Series_Title")
            Else
                objTable.Columns.Add("Upper_Limit")
                objTable.Columns.Add("Lower_Limit")
            End If


            ' Any exception ends setup silently. The grid keeps whatever columns were added before
            ' the failure.
            objgrd.DataSource = objTable

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdAxis_Y_P_Multiple_Title_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_P_Multiple_Title.Click
        ' The multiple-title panel overlaps the primary Y-axis group box. Raising the panel and
        ' sending GroupBox1 back makes the panel the visible layer.
        pnlAxis_Y_P_Multiple_Title.BringToFront()
        GroupBox1.SendToBack()
    End Sub
    Private Sub cmdClose_Y_P_Multiple_Title_Click(sender As Object, e As EventArgs) Handles cmdClose_Y_P_Multiple_Title.Click
        ' Closing reverses the z-order so GroupBox1 covers the panel again. No visibility flag
        ' changes.
        pnlAxis_Y_P_Multiple_Title.SendToBack()
        GroupBox1.BringToFront()
    End Sub
    Private Sub cmdAxis_Y_P_Multiple_Limit_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_P_Multiple_Limit.Click
        ' The primary-axis multiple-limit panel is shown over GroupBox1 the same way, by z-order.
        pnlAxis_Y_P_Multiple_Limit.BringToFront()
        GroupBox1.SendToBack()
    End Sub
    Private Sub cmdClose_Y_P_Multiple_Limit_Click(sender As Object, e As EventArgs) Handles cmdClose_Y_P_Multiple_Limit.Click
        ' This restores GroupBox1 above the limit panel.
        pnlAxis_Y_P_Multiple_Limit.SendToBack()
        GroupBox1.BringToFront()
    End Sub
    Private Sub cmdAxis_Y_S_Multiple_Title_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_S_Multiple_Title.Click
        ' The secondary-axis panels use GroupBox2 as the layer they cover and uncover.
        pnlAxis_Y_S_Multiple_Title.BringToFront()
        GroupBox2.SendToBack()
    End Sub
    Private Sub cmdClose_Y_S_Multiple_Title_Click(sender As Object, e As EventArgs) Handles cmdClose_Y_S_Multiple_Title.Click
        ' This returns the secondary title panel behind GroupBox2.
        pnlAxis_Y_S_Multiple_Title.SendToBack()
        GroupBox2.BringToFront()
    End Sub
    Private Sub cmdAxis_Y_S_Multiple_Limit_Click(sender As Object, e As EventArgs) Handles cmdAxis_Y_S_Multiple_Limit.Click
        ' This shows the secondary multiple-limit panel over GroupBox2.
        pnlAxis_Y_S_Multiple_Limit.BringToFront()
        GroupBox2.SendToBack()
    End Sub
    Private Sub cmdClose_Y_S_Multiple_Limit_Click(sender As Object, e As EventArgs) Handles cmdClose_Y_S_Multiple_Limit.Click
        ' This hides the secondary limit panel by raising GroupBox2 over it.
        pnlAxis_Y_S_Multiple_Limit.SendToBack()
        GroupBox2.BringToFront()
    End Sub
End Class
