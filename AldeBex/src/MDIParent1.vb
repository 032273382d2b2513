' Builds and runs the main MDI window after login: on load it reads the user group's menu rights
' from the SQLite config database and turns them into a two-level menu, then adds a fixed Settings
' drop-down with password, about, log-out and exit entries. Each generated child item carries its
' command name and access flags in its Tag, and one shared click handler splits that Tag, stores
' the flags in strFormAccess and opens the matching child form. A one-shot timer checks the
' license once and, if the window is unlicensed, starts a per-minute countdown that ends the
' process. intLogOut decides whether closing the window ends the application or goes back to
' login.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SQLite
Imports AldeBex_Class
Imports AldeBex_Functions
Imports AldeBex.modDeclaration

Public Class MDIParent1
    Dim strQuery As String
    Private m_ChildFormNumber As Integer
    Dim MyDataSet As DataSet
    Dim MyDataTable As DataTable
    Public intLogOut As Integer
    Dim blnLoginFocus As Boolean
    Dim SQLiteConn As SQLiteConnection
    Dim myCommand As SQLiteCommand
    Dim myReader As SQLiteDataReader
    Dim LastSystemDateTime As Date
    Public aTimer As System.Timers.Timer
    ''' <summary>
    ''' Holds the most recent clicked Tag split on "@": index 0 is the command name and index 1 is
    ''' the four-digit rights string.
    ''' </summary>
    Dim strMenuClick() As String
    ''' <summary>
    ''' Scratch fields reused by every AddMenu call; each call overwrites them, so they never hold
    ''' anything between calls.
    ''' </summary>
    Dim Menuitem As ToolStripMenuItem
    Dim strMenuFileName As String
    ''' <summary>
    ''' The Settings top-level item; AddMenu attaches every level-1 entry to it, so it must be
    ''' assigned before any level-1 AddMenu call.
    ''' </summary>
    Dim mnuModule As System.Windows.Forms.ToolStripMenuItem

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, so closing this window ends the application; Log Out
    ''' (intLogOut = 1) closes it only, and the login shows again.
    ''' </summary>
    Private Sub MDIParent1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If intLogOut = 1 Then Exit Sub
        End
    End Sub
    ''' <summary>
    ''' The order matters: strStartupPath must be set before SetMouldeAccess, which builds icon
    ''' paths from it, and the wait control must exist before the activation timer shows it.
    ''' </summary>
    Private Sub MDIParent1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = strApplicationName
        blnLoginFocus = True
        lblStatusUserName.Text = "User Name : " & strUserName
        ' The trailing separator lets SetMouldeAccess append ImagePath values straight onto this
        ' path.
        strStartupPath = Application.StartupPath & "\MenuIcons\"
        LastSystemDateTime = TranslateDateTime(Date.Now)
        SetMouldeAccess(Me.MenuStrip1)
        apiRemoveMenu(apiGetSystemMenu(Me.Handle.ToInt32(), 0), 61536, 0)
        AddPleaseWaitControl(Me)
        GetApplicationSetup()
        CheckTempLicense()
        Try
            ' The image is scaled to the form's size at load time only; if the file is missing or
            ' unreadable, the empty Catch leaves the window without a background.
            Me.BackgroundImage = New Bitmap(Image.FromFile((Application.StartupPath & "\Images\main-bg.jpg").Replace("\", IO.Path.DirectorySeparatorChar)), New System.Drawing.Size(Me.Width, Me.Height))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Turns the ordered access rows into menus, relying on each child row coming after its parent
    ''' row. A level-0 row only starts a pending item, and that item is added to the strip when the
    ''' next level-0 row arrives or the loop ends, but only if at least one child was attached. For
    ''' example, with Config, Units, Products, Reports, Admin, Manage_User, Config is added when
    ''' Reports arrives, Reports is dropped when Admin arrives because it has no children, and Admin
    ''' is added after the loop.
    ''' </summary>
    Public Sub SetMouldeAccess(ByVal mnuModuleStrip As System.Windows.Forms.MenuStrip)
        ' Any error jumps to the label at the end and the method returns silently, keeping
        ' whatever menus were already added.
        On Error GoTo SetMouldeAccess_Error
        Dim strIcon As String
        Dim incount As Integer
        Dim intSingleMenu As Integer
        Dim mnuModuleRight As System.Windows.Forms.ToolStripMenuItem
        Dim mnuModuleChildRight As New System.Windows.Forms.ToolStripMenuItem
        strQuery = ProjectAccess_ListData(strUserGroupID)
        MyDataTable = GetSQLiteDataTable(strQuery, strConfigDBName, True)
        intSingleMenu = 0
        mnuModuleStrip.Cursor = Cursors.Hand
        For incount = 0 To MyDataTable.Rows.Count - 1
            ' Values are compared to 0 and "True" through late-bound conversion, so the columns
            ' must hold values convertible to those types.
            If MyDataTable.Rows(incount).Item("MenuLevel") = 0 Then
                'top level menu items without any child
                If MyDataTable.Rows(incount).Item("MenuShowRight") = "True" Then
                    ' Falls back to default.png when the row's icon file is missing;
                    ' Image.FromFile below still throws if that default is also missing, which
                    ' ends the method through the error label.
                    If System.IO.File.Exists(strStartupPath & MyDataTable.Rows(incount).Item("ImagePath")) Then
                        strIcon = strStartupPath & MyDataTable.Rows(incount).Item("ImagePath")
                    Else
                        strIcon = strStartupPath & "default.png"
                    End If
                    ' intSingleMenu is nonzero only when the pending top-level item has received a
                    ' child, so a parent without visible children is replaced here without being
                    ' added.
                    If intSingleMenu <> 0 Then
                        'add single level menu
                        mnuModuleStrip.Items.Add(mnuModuleRight)
                        intSingleMenu = 0
                    End If
                    mnuModuleRight = New ToolStripMenuItem(MyDataTable.Rows(incount).Item("MenuName").ToString())

                    mnuModuleRight.ForeColor = Color.FromArgb(45, 37, 88)

                    mnuModuleRight.Image = Image.FromFile(strIcon.Replace("\", IO.Path.DirectorySeparatorChar))
                End If
            Else
                'sub menu for level menu items
                If MyDataTable.Rows(incount).Item("MenuShowRight") = "True" Then
                    mnuModuleChildRight = New System.Windows.Forms.ToolStripMenuItem
                    'child menu from toplevel menu
                    mnuModuleChildRight.Name = MyDataTable.Rows(incount).Item("MenuName").ToString().Trim
                    mnuModuleChildRight.Font = New Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    mnuModuleChildRight.ForeColor = Color.FromArgb(45, 37, 88)
                    mnuModuleChildRight.Text = MyDataTable.Rows(incount).Item("MenuName").ToString().Trim
                    mnuModuleChildRight.ImageAlign = ContentAlignment.MiddleLeft
                    mnuModuleChildRight.TextAlign = ContentAlignment.MiddleCenter

                    If System.IO.File.Exists(strStartupPath & MyDataTable.Rows(incount).Item("ImagePath")) Then
                        strIcon = strStartupPath & MyDataTable.Rows(incount).Item("ImagePath")
                    Else
                        strIcon = strStartupPath & "default.png"
                    End If
                    mnuModuleChildRight.Image = Image.FromFile(strIcon.Replace("\", IO.Path.DirectorySeparatorChar))
                    ' Packs the command and four rights flags (add, edit, delete, print) into the
                    ' Tag, for example "Units@1101" for a form with add, edit and print but no
                    ' delete; SelectedChildMenu_OnClick splits this on "@".
                    mnuModuleChildRight.Tag = MyDataTable.Rows(incount).Item("MenuCommand") & "@" &
                        IIf(MyDataTable.Rows(incount).Item("MenuAddRight") = "True", 1, 0) & IIf(MyDataTable.Rows(incount).Item("MenuEditRight") = "True", 1, 0) &
                        IIf(MyDataTable.Rows(incount).Item("MenuDeleteRight") = "True", 1, 0) & IIf(MyDataTable.Rows(incount).Item("MenuShowPrint") = "True", 1, 0)
                    AddHandler mnuModuleChildRight.Click, AddressOf SelectedChildMenu_OnClick
                    mnuModuleRight.DropDownItems.Add(mnuModuleChildRight)
                    intSingleMenu = 1
                End If
            End If
        Next
        ' Flushes the last pending top-level item, which no later level-0 row will trigger.
        If intSingleMenu <> 0 Then
            mnuModuleStrip.Items.Add(mnuModuleRight)
            intSingleMenu = 0
        End If

        ' The Settings item has no text and only an icon; its level-0 call returns the item so the
        ' four entries below attach to it.
        mnuModule = AddMenu(String.Empty, "Settings.png", 0, String.Empty)


        AddMenu("Change Password", "Password.png", 1, String.Empty)
        AddMenu("About Us", "About_Us.png", 1, String.Empty)
        AddMenu("Log Out", "logout.png", 1, String.Empty)
        AddMenu("Exit", "Exit.png", 1, String.Empty)

        ' Runs only on success, since the error path skips it.
        If Not MyDataTable Is Nothing Then MyDataTable.Dispose()

        Exit Sub

SetMouldeAccess_Error:
    End Sub

    ''' <summary>
    ''' A level-0 call adds the item to MenuStrip1 and returns it; a level-1 call adds it under
    ''' mnuModule, wires handlers and returns Nothing. The icon falls back to default.png, or to no
    ''' image when that file is also absent.
    ''' </summary>
    Private Function AddMenu(ByVal strMenuName As String, ByVal strImageName As String, ByVal intLevel As Integer, ByVal strMenuTag As String) As ToolStripMenuItem
        Menuitem = New ToolStripMenuItem(strMenuName)
        strMenuFileName = Application.StartupPath & "\MenuIcons\" & strImageName

        If Not File.Exists(strMenuFileName) Then
            'if default file exists replace it
            If File.Exists(Application.StartupPath & "\MenuIcons\default.png") Then
                strMenuFileName = Application.StartupPath & "\MenuIcons\default.png"
            Else
                strMenuFileName = String.Empty
            End If
        End If

        If strMenuFileName <> String.Empty Then
            Menuitem.Image = Image.FromFile(strMenuFileName.Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        If intLevel = 0 Then
            MenuStrip1.Items.Add(Menuitem)
            Return Menuitem
        End If
        ' Settings entries are given an empty Tag, so the shared handler exits at once and only
        ' the name-specific handler added below does real work.
        Menuitem.Tag = strMenuTag
        AddHandler Menuitem.Click, AddressOf SelectedChildMenu_OnClick
        mnuModule.DropDownItems.Add(Menuitem)
        If strMenuName = "Change Password" Then
            AddHandler Menuitem.Click, AddressOf mnuPassword_Click
        ElseIf strMenuName = ("Log Out") Then
            AddHandler Menuitem.Click, AddressOf mnuLogOut_Click
        ElseIf strMenuName = "Exit" Then
            AddHandler Menuitem.Click, AddressOf mnuExit_Click
        ElseIf strMenuName = "Help" Then
        ElseIf strMenuName = "About Us" Then
            AddHandler Menuitem.Click, AddressOf mnuAboutUs_Click
        End If
        Return Nothing
    End Function

    Private Sub mnuPassword_Click(sender As Object, e As EventArgs)
        PasswordChange.MdiParent = Me
        PasswordChange.Show()
    End Sub
    ''' <summary>
    ''' intLogOut is set before Close so that FormClosing returns instead of ending the process,
    ''' which leaves the new LoginForm free to run.
    ''' </summary>
    Private Sub mnuLogOut_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO LOG OUT APPLICATION?", MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub
        intLogOut = 1
        Me.Close()
        Dim FRM = New LoginForm
        FRM.Show()
    End Sub
    ''' <summary>
    ''' End stops the process at once, with no closing events on the open forms.
    ''' </summary>
    Private Sub mnuExit_Click(sender As Object, e As EventArgs)
        If MsgBox("ARE YOU SURE YOU WANT TO EXIT APPLICATION", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        End
    End Sub

    Private Sub mnuAboutUs_Click(sender As Object, e As EventArgs)
        AboutUs.MdiParent = Me
        AboutUs.Show()
    End Sub
    ''' <summary>
    ''' Shared handler for all generated child items and the Settings entries. Each branch parents
    ''' the named form to this window, titles it with the clicked item's text and shows it; an
    ''' unmatched command does nothing apart from showing the dashboard.
    ''' </summary>
    Public Sub SelectedChildMenu_OnClick(sender As Object, e As EventArgs)
        Try
            ' Settings entries carry an empty Tag and are handled by their own click handlers.
            If sender.Tag.ToString() = String.Empty Then Exit Sub
            ' The dashboard is shown before every match; only the ReportConfig and Tag_Config
            ' branches hide it again.
            tblDashBoard.Visible = True
            strMenuClick = sender.Tag.ToString().Split("@")
            ' The opened form reads its add, edit, delete and print rights from this shared
            ' string, so it must be set before Show. A Tag without "@" throws here, and the Catch
            ' reports that in a message box.
            strFormAccess = strMenuClick(1)

            If strMenuClick(0) = "OPC_Config" Then
                OPC_Config.MdiParent = Me
                OPC_Config.Text = sender.text
                OPC_Config.Show()
            ElseIf strMenuClick(0) = "ReportConfig" Then
                tblDashBoard.Visible = False
                Report_Config.MdiParent = Me
                Report_Config.Text = sender.text
                Report_Config.Show()
            ElseIf strMenuClick(0) = "UserConfig" Then
                UserConfig.MdiParent = Me
                UserConfig.Text = sender.text
                UserConfig.Show()
            ElseIf strMenuClick(0) = "Report_Plugins" Then
                ReportPlugins.MdiParent = Me
                ReportPlugins.Text = sender.text
                ReportPlugins.Show()
            ElseIf strMenuClick(0) = "Application_Setup" Then
                Application_Setup.MdiParent = Me
                Application_Setup.Text = sender.text
                Application_Setup.Show()
            ElseIf strMenuClick(0) = "Report_Module_Setup" Then
                Report_Module_Setup.MdiParent = Me
                Report_Module_Setup.Text = sender.text
                Report_Module_Setup.Show()
            ElseIf strMenuClick(0) = "Report_Screen_Setup" Then
                Report_Screen_Setup.MdiParent = Me
                Report_Screen_Setup.Text = sender.text
                Report_Screen_Setup.Show()
            ElseIf strMenuClick(0) = "ESignature_Config" Then
                ESignature_Config.MdiParent = Me
                ESignature_Config.Text = sender.text
                ESignature_Config.Show()
            ElseIf strMenuClick(0) = "Esignature_Comment" Then
                Esignature_Comment.MdiParent = Me
                Esignature_Comment.Text = sender.text
                Esignature_Comment.Show()
            ElseIf strMenuClick(0) = "SQL_Config" Then
                SQL_Config.MdiParent = Me
                SQL_Config.Text = sender.text
                SQL_Config.Show()
            ElseIf strMenuClick(0) = "CSV_Config" Then
                CSV_Config.MdiParent = Me
                CSV_Config.Text = sender.text
                CSV_Config.Show()
            ElseIf strMenuClick(0) = "Tag_Config" Then
                tblDashBoard.Visible = False
                Tag_Config.MdiParent = Me
                Tag_Config.Text = sender.text
                Tag_Config.Show()
            ElseIf strMenuClick(0) = "Tag_Import" Then
                Tag_Import.MdiParent = Me
                Tag_Import.Text = sender.text
                Tag_Import.Show()
            ElseIf strMenuClick(0) = "Tag_Config_Manage" Then
                Tag_Config_Manage.MdiParent = Me
                Tag_Config_Manage.Text = sender.text
                Tag_Config_Manage.Show()
            ElseIf strMenuClick(0) = "Units" Then
                Units.MdiParent = Me
                Units.Text = sender.text
                Units.Show()
            ElseIf strMenuClick(0) = "Units_Sub" Then
                Units_Sub.MdiParent = Me
                Units_Sub.Text = sender.text
                Units_Sub.Show()
            ElseIf strMenuClick(0) = "Products" Then
                Products.MdiParent = Me
                Products.Text = sender.text
                Products.Show()
            ElseIf strMenuClick(0) = "SMTP_Config" Then
                SMTP_Config.MdiParent = Me
                SMTP_Config.Text = sender.text
                SMTP_Config.Show()
            ElseIf strMenuClick(0) = "Schedule_Config" Then
                Schedule_Config.MdiParent = Me
                Schedule_Config.Text = sender.text
                Schedule_Config.Show()
            ElseIf strMenuClick(0) = "Shift_Master" Then
                Shift_Master.MdiParent = Me
                Shift_Master.Text = sender.text
                Shift_Master.Show()
            ElseIf strMenuClick(0) = "Manage_User" Then
                Manage_User.MdiParent = Me
                Manage_User.Text = sender.text
                Manage_User.Show()
            ElseIf strMenuClick(0) = "System_Diagnosis" Then
                System_Diagnosis.MdiParent = Me
                System_Diagnosis.Text = sender.text
                System_Diagnosis.Show()
            ElseIf strMenuClick(0) = "SQL_Monitoring" Then
                SQL_Monitoring.MdiParent = Me
                SQL_Monitoring.Text = sender.text
                SQL_Monitoring.Show()
            ElseIf strMenuClick(0) = "Other_Config" Then
                Other_Config.MdiParent = Me
                Other_Config.Text = sender.text
                Other_Config.Show()
            ElseIf strMenuClick(0) = "Tag_Grouping" Then
                Tag_Grouping.MdiParent = Me
                Tag_Grouping.Text = sender.text
                Tag_Grouping.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Disables itself first, so the license check runs only once per window.
    ''' </summary>
    Private Sub tmrCheckActivation_Tick(sender As Object, e As EventArgs) Handles tmrCheckActivation.Tick
        tmrCheckActivation.Enabled = False
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)

        CheckApplicationSetup(True)

        ' Shows configured versus licensed tag counts, for example "120 / 100", which triggers the
        ' branch below.
        lblTagCount.Text = intConfiguredTagCount.ToString() & " / " & intLicenseTagCount.ToString()
        ' More configured tags than licensed tags forces the unlicensed state, whatever
        ' CheckApplicationSetup set before.
        If intConfiguredTagCount > intLicenseTagCount Then
            'unlicensed
            strApplicationLicense = "NL"
            If ApplicationSetup_DT IsNot Nothing Then
                If ApplicationSetup_DT.Rows.Count > 0 Then
                    ' The upgrade message appears only when an activation key is already stored;
                    ' with an empty key the state changes without a prompt.
                    If ApplicationSetup_DT.Rows(0).Item("ActivationKey").ToString() = String.Empty Then
                        'no need to upgrade license
                    Else
                        MsgBox(strLicenseUpgradeMsg)
                    End If
                End If
            End If
        End If
        ' This is true both when set just above and when it already held "NL" from the setup
        ' check.
        If strApplicationLicense = "NL" Then
            intApplicationTimeLeft = 90
            tmrActivationCount.Enabled = True
            ' One tick per minute, so intApplicationTimeLeft counts minutes.
            tmrActivationCount.Interval = 60000
            Text = strApplicationName & "  (UNREGISTERED VERSION TIME LEFT: " & intApplicationTimeLeft & "  MINS)"
            lblLicensed.Text = "UNLICENSED"
            lblLicensed.BackColor = Color.FromArgb(227, 30, 37)
            lblLicensed.ForeColor = Color.White
        Else
            lblLicensed.Text = "LICENSED"
            lblLicensed.BackColor = Color.White
            lblLicensed.ForeColor = Color.FromArgb(46, 38, 87)
        End If

        lblProductCode.Text = strProductCode
        DisplayPleaseWaitControl(frmWait, False)
    End Sub

    Private Sub tblDashBoard_Paint(sender As Object, e As PaintEventArgs) Handles tblDashBoard.Paint

    End Sub

    ''' <summary>
    ''' Counts down one minute per tick and ends the process once the count reaches 1; from 90, tick
    ''' 89 leaves 1 and calls End, so the session lasts about 89 minutes.
    ''' </summary>
    Private Sub tmrActivationCount_Tick(sender As Object, e As EventArgs) Handles tmrActivationCount.Tick
        intApplicationTimeLeft = intApplicationTimeLeft - 1
        If intApplicationTimeLeft <= 1 Then
            End
        Else
            Text = strApplicationName & "  (UNREGISTERED VERSION TIME LEFT: " & intApplicationTimeLeft & "  MINS)"
        End If
    End Sub

    ''' <summary>
    ''' ItemClicked fires only for items placed directly on the strip, so these texts match only
    ''' top-level entries built from the access table, not the Settings drop-down entries.
    ''' </summary>
    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked
        If e.ClickedItem.Text = "Exit" Then
            If MsgBox("ARE YOU SURE YOU WANT TO EXIT APPLICATION", MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub
            ' Application.Exit raises FormClosing, which then ends the process through End unless
            ' intLogOut is 1.
            Application.Exit()
        End If

        If e.ClickedItem.Text = "Password" Then
            PasswordChange.MdiParent = Me
            PasswordChange.Show()
        End If

        If e.ClickedItem.Text = "Log Out" Then
            If MsgBox("ARE YOU SURE YOU WANT TO EXIT APPLICATION", MsgBoxStyle.YesNo, strApplicationName) = MsgBoxResult.No Then Exit Sub
            ' Same ordering as mnuLogOut_Click: the flag must be set before Close so that closing
            ' this window does not end the application.
            intLogOut = 1
            Me.Close()
            Dim FRM = New LoginForm
            FRM.Show()
        End If
    End Sub

    ''' <summary>
    ''' Fills column 0 of the bottom bar red and every other column blue.
    ''' </summary>
    Private Sub tblBottom_CellPaint(sender As Object, e As TableLayoutCellPaintEventArgs) Handles tblBottom.CellPaint
        If e.Column = 0 Then
            e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(227, 30, 30)), e.CellBounds)
        Else
            e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(0, 96, 170)), e.CellBounds)
        End If

    End Sub

    Private Sub tblDashBoard_CellPaint(sender As Object, e As TableLayoutCellPaintEventArgs) Handles tblDashBoard.CellPaint
        ' Row 0 is already covered by Mod 2 = 0: even rows are painted blue and odd rows white.
        If e.Row = 0 Or e.Row Mod 2 = 0 Then
            e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(0, 96, 170)), e.CellBounds)
        Else
            e.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255)), e.CellBounds)
        End If
    End Sub
End Class
