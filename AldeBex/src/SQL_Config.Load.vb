' Builds the SQL configuration form at load time. It creates a toolbar and routes its add, save,
' delete, find and navigation buttons to this form's handlers. It also adds wait and where-clause
' controls, and in run-time tool mode hides the table panels and shortens the form. The port box
' accepts only digits, and Add resets fields for a new entry.
Imports System.Windows.Forms
Partial Public Class SQL_Config
    Inherits System.Windows.Forms.Form

    Private Sub SQL_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormSettings(Me)

        frmtoolBar = New ucToolBar()

        frmtoolBar.strAccess = strFormAccess

        Controls.Add(frmtoolBar)
        frmtoolBar.Location = New Point((Width - frmtoolBar.Width - 25), (Top + 3))
        ' Controls.Add puts the toolbar at the back of the z-order, so this keeps it visible over
        ' overlapping controls.
        frmtoolBar.BringToFront()
        lblFormName.Text = "SQL CONFIGURATION"
        frmWait = AddPleaseWaitControl(Me)
        ' handler for the ToolBar events
        AddHandler frmtoolBar.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler frmtoolBar.cmdSave.Click, AddressOf cmdSave_Click
        AddHandler frmtoolBar.cmdDelete.Click, AddressOf cmdDelete_Click
        AddHandler frmtoolBar.cmdFind.Click, AddressOf cmdFind_Click

        ' All four navigation buttons share one handler, which must tell them apart by sender.
        AddHandler frmtoolBar.cmdFirst.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdPrevious.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdNext.Click, AddressOf Navigation_Click
        AddHandler frmtoolBar.cmdLast.Click, AddressOf Navigation_Click
        '**************************************************************

        cmbAuthentication.SelectedIndex = 0
        PopulateTableType(cmbTableType)

        objWhereClause = AddWhereClauseControl(Me)
        If intApplicationType = enmApplicationType.Run_Time_Tool Then
            pnlTableType.Visible = False
            pnlDataTabel.Visible = False
            pnlTagTable.Visible = False
            pnlCustom.Visible = False

            Me.Height = 300
        End If
    End Sub

    Private Sub txtPort_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPort.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Backspace (8) always passes; otherwise only '0' to '9' (48 to 57) get through, so 'a'
        ' (97) is swallowed.
        If KeyAscii <> 8 Then
            If KeyAscii < 48 Or KeyAscii > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearControls(Me)
        ' Mode is set before SaveValidate so that call sees add mode.
        frmtoolBar.strMode = "A"
        frmtoolBar.SaveValidate()


        ' Defaults are applied after ClearControls so the clearing does not undo them.
        cmbPollSimilarDB.SelectedIndex = 1
        cmbLogInterval.SelectedIndex = 0
        lblSourceId.Text = String.Empty

        txtSQLAlias.Focus()
    End Sub
End Class
