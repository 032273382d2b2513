Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Drives AldeBex's own forms in the test host. Prepare copies bin/Data etc. beside the test host, points
''' both modDeclaration copies at a fresh copy of this worktree's bin/Data/Config_DB.db (the test host's
''' folder may be shared with other checkouts) and starts a timer on the test's thread
''' that answers each message box the code shows (Yes / OK, recording its text in Messages) and hands
''' an open Search_Form to OnSearch.
''' </summary>
Public Module AldeBexUi
    Public Messages As New List(Of String)
    Public OnSearch As Action(Of AldeBex.Search_Form)
    ''' <summary>Run once on the first visible open form of type OnFormType (a dialog the code shows).</summary>
    Public OnForm As Action(Of Form)
    Public OnFormType As Type
    Private WithEvents tmrAnswer As Timer

    Public Sub Prepare()
        TestHome.Prepare()
        ' Each test starts as the program does: no main window (closed as Log Out closes it) and no login.
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If TypeOf frmOpen Is AldeBex.MDIParent1 Then CType(frmOpen, AldeBex.MDIParent1).intLogOut = 1
            If TypeOf frmOpen Is AldeBex.MDIParent1 Or TypeOf frmOpen Is AldeBex.LoginForm Then frmOpen.Dispose()
        Next
        ' A quit message that an earlier test's Application.Exit posted (the LordaLia tools end so) would end
        ' the next dialog unanswered.
        Application.DoEvents()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "AldeBexTests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        File.Copy(Path.Combine(TestHome.RepoBin, "Data", "Config_DB.db"), Path.Combine(strDir, "Config_DB.db"))
        ZalnoLix.modDeclaration.strDBPath = strDir & Path.DirectorySeparatorChar
        AldeBex.modDeclaration.strDBPath = ZalnoLix.modDeclaration.strDBPath
        Messages.Clear()
        OnSearch = Nothing
        OnForm = Nothing
        DesignerUi.quAnswers.Clear()
        If tmrAnswer IsNot Nothing Then tmrAnswer.Dispose()
        tmrAnswer = New Timer With {.Interval = 50, .Enabled = True}
    End Sub

    ''' <summary>Logs in through LoginForm, which opens MDIParent1.</summary>
    Public Function Login(Optional ByVal strLogin As String = "admin", Optional ByVal strPassword As String = "admin") As AldeBex.MDIParent1
        Dim frmLogin As New AldeBex.LoginForm
        frmLogin.Show()
        frmLogin.txtLoginName.Text = strLogin
        frmLogin.txtPassword.Text = strPassword
        frmLogin.cmdLogin.PerformClick()
        Pump()
        Return AldeBex.My.MyProject.Forms.MDIParent1
    End Function

    ''' <summary>Opens a menu entry of MDIParent1 by its command with all rights, as a click on it does.</summary>
    Public Function OpenMenu(ByVal strCommand As String) As Form
        Dim frmMain As AldeBex.MDIParent1 = AldeBex.My.MyProject.Forms.MDIParent1
        frmMain.SelectedChildMenu_OnClick(New ToolStripMenuItem(strCommand) With {.Tag = strCommand & "@1111"}, EventArgs.Empty)
        Pump()
        Return frmMain.ActiveMdiChild
    End Function

    ''' <summary>The Settings entry of MDIParent1's menu (Change Password, About Us, Log Out, Exit).</summary>
    Public Function SettingsItem(ByVal strText As String) As ToolStripItem
        Dim frmMain As AldeBex.MDIParent1 = AldeBex.My.MyProject.Forms.MDIParent1
        Return frmMain.MenuStrip1.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripItem)).First(Function(i) i.Text = strText)
    End Function

    Public Function ToolBar(ByVal frmForm As Form) As AldeBex.ucToolBar
        Return frmForm.Controls.OfType(Of AldeBex.ucToolBar).First
    End Function

    ''' <summary>Double-clicks the Search_Form row whose cells hold strText, as the user picks a record.</summary>
    Public Sub PickRow(ByVal frmSearch As AldeBex.Search_Form, ByVal strText As String)
        Dim intRow As Integer = frmSearch.grdSearch.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Value & "" = strText)).Index
        frmSearch.GetType.GetMethod("grdSearch_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmSearch, {frmSearch.grdSearch, New DataGridViewCellEventArgs(1, intRow)})
        ' Called from a timer rather than a mouse message, Close leaves the dialog open under Mono.
        If frmSearch.Visible Then frmSearch.DialogResult = DialogResult.Cancel
    End Sub

    Public Function Query(ByVal strQuery As String) As DataTable
        Return ZalnoLix.modSQLite.GetSQLiteDataTable(strQuery, "Config_DB.db", False)
    End Function

    ''' <summary>
    ''' Runs the messages posted so far, then waits while a screen of the program has a timer still to
    ''' tick: the screens load and save on a timer's first tick, which stops it (the periodic ones left out).
    ''' </summary>
    Public Sub Pump()
        WaitFor(Function() Not Application.OpenForms.Cast(Of Form).ToList.Any(AddressOf Pending))
    End Sub

    Public Function WaitFor(ByVal blnDone As Func(Of Boolean), Optional ByVal intSeconds As Integer = 60) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(intSeconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop Until blnDone() OrElse Now > dtEnd
        Return blnDone()
    End Function

    Private ReadOnly strPeriodic() As String = {"_tmrActivationCount", "_tmrCheckSentizationStatus", "System_Diagnosis._Timer1"}

    Private Function Pending(ByVal objControl As Control) As Boolean
        If objControl.GetType.Namespace = "AldeBex" OrElse objControl.GetType.Namespace = "LordaLia" Then
            For Each objField In objControl.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If objField.FieldType IsNot GetType(Timer) OrElse strPeriodic.Contains(objField.Name) OrElse strPeriodic.Contains(objControl.GetType.Name & "." & objField.Name) Then Continue For
                Dim tmrField As Timer = objField.GetValue(objControl)
                If tmrField IsNot Nothing AndAlso tmrField.Enabled Then Return True
            Next
        End If
        Return objControl.Controls.Cast(Of Control).Any(AddressOf Pending)
    End Function

    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If TypeOf frmOpen Is AldeBex.Search_Form AndAlso OnSearch IsNot Nothing AndAlso frmOpen.Visible Then
                Dim frmSearch As AldeBex.Search_Form = frmOpen
                If frmSearch.grdSearch.Rows.Count = 0 Then Continue For
                Dim objAction = OnSearch
                OnSearch = Nothing
                objAction(frmSearch)
            ElseIf OnForm IsNot Nothing AndAlso frmOpen.GetType Is OnFormType AndAlso frmOpen.Visible Then
                Dim objAction = OnForm
                Dim frmDialog As Form = frmOpen
                OnForm = Nothing
                ' Posted, so that the message boxes it raises are answered by the next ticks.
                frmDialog.BeginInvoke(Sub()
                                          objAction(frmDialog)
                                          If frmDialog.Visible Then frmDialog.DialogResult = DialogResult.Cancel
                                      End Sub)
            ElseIf frmOpen.GetType.Name.Contains("MessageBox") Then
                Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Messages.Add(frmOpen.GetType.GetField("msgbox_text", objFlags).GetValue(frmOpen) & "")
                Dim cmdButtons() As Button = frmOpen.GetType.GetField("buttons", objFlags).GetValue(frmOpen)
                Dim cmdAnswer As Button = cmdButtons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso (b.DialogResult = DialogResult.Yes Or b.DialogResult = DialogResult.OK))
                If cmdAnswer IsNot Nothing Then cmdAnswer.PerformClick() Else frmOpen.Close()
            End If
        Next
    End Sub
End Module
