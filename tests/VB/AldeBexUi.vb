Imports System.Windows.Forms

''' <summary>
''' Drives 007's own forms in the test host: Prepare copies bin/Data etc. beside the test host and
''' resets the session; Answer starts a timer on the test's thread that answers each message box the
''' code shows (Yes / OK) and records its text in Messages.
''' </summary>
Public Module AldeBexUi
    Public Messages As New List(Of String)
    Private WithEvents tmrAnswer As Timer

    Public Sub Prepare()
        TestHome.Prepare()
        Messages.Clear()
        tmrAnswer = New Timer With {.Interval = 50, .Enabled = True}
    End Sub

    ''' <summary>Logs in through LoginForm as the seeded user, which opens MDIParent1.</summary>
    Public Function Login(Optional ByVal strLogin As String = "admin", Optional ByVal strPassword As String = "admin") As LoginFormResult
        Prepare()
        Dim frmLogin As New AldeBex.LoginForm
        frmLogin.Show()
        frmLogin.txtLoginName.Text = strLogin
        frmLogin.txtPassword.Text = strPassword
        frmLogin.cmdLogin.PerformClick()
        Application.DoEvents()
        Return New LoginFormResult With {.frmLogin = frmLogin}
    End Function

    Public Class LoginFormResult
        Public frmLogin As AldeBex.LoginForm
    End Class

    ''' <summary>Opens a menu entry of MDIParent1 by its command, as a click on it does.</summary>
    Public Function OpenMenu(ByVal strCommand As String) As Form
        Dim frmMain As AldeBex.MDIParent1 = AldeBex.My.MyProject.Forms.MDIParent1
        Dim objItem As New ToolStripMenuItem(strCommand) With {.Tag = strCommand & "@1111"}
        frmMain.SelectedChildMenu_OnClick(objItem, EventArgs.Empty)
        Application.DoEvents()
        Return frmMain.ActiveMdiChild
    End Function

    Public Sub Pump(Optional ByVal intMilliseconds As Integer = 300)
        Dim dtEnd As Date = Now.AddMilliseconds(intMilliseconds)
        Do While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Sub tmrAnswer_Tick(sender As Object, e As EventArgs) Handles tmrAnswer.Tick
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not frmOpen.GetType.Name.Contains("MessageBox") Then Continue For
            Dim objFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Messages.Add(frmOpen.GetType.GetField("msgbox_text", objFlags).GetValue(frmOpen) & "")
            Dim cmdButtons() As Button = frmOpen.GetType.GetField("buttons", objFlags).GetValue(frmOpen)
            Dim cmdAnswer As Button = cmdButtons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso (b.DialogResult = DialogResult.Yes Or b.DialogResult = DialogResult.OK))
            If cmdAnswer IsNot Nothing Then cmdAnswer.PerformClick() Else frmOpen.Close()
        Next
    End Sub
End Module
