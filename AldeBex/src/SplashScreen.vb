' Splash form that shows the version details and then connects to the database on a timer tick.
' Success runs the setup check, opens the login form and hides the splash. Failure offers a retry,
' which re-arms the timer, or quits the application.
Imports System.Data.SQLite
Imports AldeBex_Class
Imports AldeBex_Functions

Public NotInheritable Class SplashScreen
    Private Sub tmrDatabaseConnection_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDatabaseConnection.Tick
        ' The timer is stopped first so it cannot tick again while the connection attempt or the
        ' error dialog is still open.
        Me.tmrDatabaseConnection.Enabled = False

        Dim strConnectionError As String = String.Empty
        Dim tmpstr As String = "{12} * 0.00135951"
        tmpstr = tmpstr.Replace("{12}", "1000")
        Dim dt As New DataTable
        Dim result As Object = dt.Compute(tmpstr, "")


        strConnectionError = ConnectSQLiteDatbase()

        ' An empty string means the connection succeeded. On failure the error is shown and the
        ' user may retry (the timer is enabled again) or quit.
        If strConnectionError = String.Empty Then
            'Check applicaiton setup
            CheckApplicationSetup(True)

            LoginForm.Show()
            Me.Hide()
        ElseIf MessageBox.Show(strConnectionError, Me.Text, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = DialogResult.Retry Then
            Me.tmrDatabaseConnection.Enabled = True
        Else
            Application.Exit()
        End If
    End Sub

    Private Sub SplashScreen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ''Set up the dialog text at runtime according to the application's assembly information.  

        Version.Text = "APPLICAITON VERSION: -" + (My.Application.Info.Version.ToString)
        ' This is the file version stored in the executable's resources, which can differ from the
        ' assembly version shown above.
        File_Version.Text = "FILE VERSION: -" + Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion

        Dim StrArray(0) As String


        If IO.File.Exists(Application.StartupPath & "\Images\SplashScreen.jpg") = True Then
            ' Backslashes become the platform's separator. Image.FromFile keeps the file open for
            ' as long as the image is in use.
            pnlBg.BackgroundImage = Image.FromFile((Application.StartupPath & "\Images\SplashScreen.jpg").Replace("\", IO.Path.DirectorySeparatorChar))
        End If


    End Sub


    ''' <summary>
    ''' Column 0 is filled blue and every other column red, each fill covering the whole cell.
    ''' </summary>
    Private Sub tblVersion_CellPaint(sender As Object, e As TableLayoutCellPaintEventArgs) Handles tblVersion.CellPaint
        If e.Column = 0 Then
            Using b As New SolidBrush(Color.FromArgb(0, 96, 170))
                e.Graphics.FillRectangle(b, e.CellBounds)
            End Using
        Else
            Using b As New SolidBrush(Color.FromArgb(227, 30, 37))
                e.Graphics.FillRectangle(b, e.CellBounds)
            End Using
        End If
    End Sub

End Class
