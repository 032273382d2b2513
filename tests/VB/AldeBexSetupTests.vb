Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms

''' <summary>
''' The setup screens of the menu, each opened from MDIParent1 after a login, as a user tries them.
''' </summary>
<Collection("AldeBex")>
Public Class AldeBexSetupTests

    ''' <summary>
    ''' Gives each test a fresh copy of the database and a new message-box answerer, logs in as
    ''' admin and opens the screen for the menu command. The second Pump lets the screen's load
    ''' timer finish before the test touches its controls, and the returned active MDI child is cast
    ''' by callers to the screen's own type.
    ''' </summary>
    Private Shared Function Open(ByVal strCommand As String) As Form
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Dim frmOpen As Form = AldeBexUi.OpenMenu(strCommand)
        AldeBexUi.Pump()
        Return frmOpen
    End Function

    ''' <summary>
    ''' The screen is saved three times: an ordinary save, a save that a database trigger aborts,
    ''' and a save after FilePath is set to NULL. The test then resizes a logo.
    ''' </summary>
    <Fact>
    Public Sub ApplicationSetup_SavesTheNamesAndWritesTheLogo()
        Dim frmSetup As AldeBex.Application_Setup = Open("Application_Setup")
        frmSetup.txtCompanyName.Text = "Acme Pharma"
        frmSetup.cmdUpdate.PerformClick()
        Assert.Equal("Acme Pharma", AldeBexUi.Query("Select CompanyName From ApplicationSetup").Rows(0)(0))
        ' The trigger aborts every update of ApplicationSetup, so this second save fails inside
        ' SQLite.
        AldeBexUi.Query("Create Trigger tgLocked Before Update On ApplicationSetup Begin Select Raise(Abort, 'locked'); End")
        frmSetup.cmdUpdate.PerformClick()
        Assert.Equal(1, AldeBexUi.Messages.Where(Function(m) m = "RECORD UPDATED SUCESSFULLY").Count)
        ' A setup row without a file path is saved as well.
        AldeBexUi.Query("Drop Trigger tgLocked; Update ApplicationSetup Set FilePath=NULL")
        frmSetup.cmdRefresh.PerformClick()
        AldeBexUi.Pump()
        frmSetup.txtFilePath.Text = ".\Reports"
        frmSetup.cmdUpdate.PerformClick()
        ' A second success message, two in all, shows that the save worked on the row whose path
        ' was NULL.
        Assert.Equal(2, AldeBexUi.Messages.Where(Function(m) m = "RECORD UPDATED SUCESSFULLY").Count)
        ' A GUID in the file name gives each run its own temporary source image, so runs never
        ' find each other's files.
        Dim strImage As String = Path.Combine(Path.GetTempPath(), "logo_" & Guid.NewGuid.ToString("N") & ".png")
        Using bmpLogo As New Drawing.Bitmap(400, 100)
            bmpLogo.Save(strImage, Drawing.Imaging.ImageFormat.Png)
        End Using
        frmSetup.ResizeImage(strImage, "logo.png", Application.StartupPath & "\Logo", "Logo_L.jpg", 100, 50, True, True)
        Using imgLogo As Drawing.Image = Drawing.Image.FromFile(Path.Combine(Application.StartupPath, "Logo", "Logo_L.jpg"))
            Assert.Equal(New Drawing.Size(100, 50), imgLogo.Size)
        End Using
    End Sub

    <Fact>
    Public Sub SmtpConfig_SavesAndSendsTheTestMailToTheServer()
        Dim lstSmtp As New TcpListener(IPAddress.Loopback, 0)
        lstSmtp.Start()
        Dim strReceived As String = String.Empty
        ' This thread is a minimal SMTP server. It greets with 220, answers DATA with 354,
        ' collects the message lines until a lone "." and then answers 250, ends on QUIT with 221,
        ' and answers every other command with 250.
        Dim thrSmtp As New Threading.Thread(Sub()
                                                Using objClient = lstSmtp.AcceptTcpClient(), objStream = objClient.GetStream(), objReader As New StreamReader(objStream), objWriter As New StreamWriter(objStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                    objWriter.WriteLine("220 sink")
                                                    Dim blnData As Boolean = False
                                                    Do
                                                        Dim strLine As String = objReader.ReadLine()
                                                        If strLine Is Nothing Then Exit Do
                                                        If blnData Then
                                                            If strLine = "." Then blnData = False : objWriter.WriteLine("250 queued") Else strReceived &= strLine & vbLf
                                                        ElseIf strLine.StartsWith("DATA") Then
                                                            blnData = True : objWriter.WriteLine("354 go")
                                                        ElseIf strLine.StartsWith("QUIT") Then
                                                            objWriter.WriteLine("221 bye") : Exit Do
                                                        Else
                                                            objWriter.WriteLine("250 ok")
                                                        End If
                                                    Loop
                                                End Using
                                            End Sub)
        ' As a background thread it cannot keep the test process alive if no client ever connects
        ' and AcceptTcpClient blocks.
        thrSmtp.IsBackground = True
        thrSmtp.Start()
        Dim frmSmtp As AldeBex.SMTP_Config = Open("SMTP_Config")
        frmSmtp.txtSMTPEmail.Text = "reports@plant.local"
        frmSmtp.txtSMTPAddress.Text = "127.0.0.1"
        frmSmtp.txtSMTPPort.Text = CType(lstSmtp.LocalEndpoint, IPEndPoint).Port.ToString
        ' No authentication and no SSL, because the server thread understands only plain SMTP
        ' commands.
        frmSmtp.optAuthenticationNo.Checked = True
        frmSmtp.optSSLNo.Checked = True
        frmSmtp.txtSMTPSignature.Text = "Reporting"
        frmSmtp.cmdUpdate.PerformClick()
        Assert.Equal("127.0.0.1", AldeBexUi.Query("Select SMTPAddress From SMTP_Config").Rows(0)(0))
        frmSmtp.txtEmailAddress.Text = "qa@plant.local"
        frmSmtp.cmdSendMail.PerformClick()
        ' Update has already added one message, so more than one means the send produced its
        ' result, with a 10-second limit in place of the default 60.
        AldeBexUi.WaitFor(Function() AldeBexUi.Messages.Count > 1, 10)
        ' Stopping the listener releases the port whether or not the thread ever accepted a
        ' connection.
        lstSmtp.Stop()
        Assert.Contains("EMAIL SENT SUCESSFULLY", AldeBexUi.Messages)
        ' The mail body is checked as it arrived at the server, not only by the message box the
        ' program shows.
        Assert.Contains("THIS IS A TEST MAIL FROM REPORTING APPLICATION", strReceived)
    End Sub

    <Fact>
    Public Sub ESignatureConfig_SavesTheLevelAndGroups()
        AldeBexUi.Prepare()
        ' The encrypted "Y" is written before Login and before the screen opens, so both read the
        ' setting as already enabled.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Update ApplicationSetup Set ESignature='" & ZalnoLix.clsCryptography.Encrypt("Y") & "'", "Config_DB.db", False)
        AldeBexUi.Login()
        Dim frmESign As AldeBex.ESignature_Config = AldeBexUi.OpenMenu("ESignature_Config")
        AldeBexUi.Pump()
        frmESign.cmbESignatureLevel.SelectedIndex = 1
        frmESign.txtEsignatureGroup1.Text = "QA"
        frmESign.txtEsignatureGroupLabel1.Text = "Approved by"
        frmESign.cmdUpdate.PerformClick()
        Dim dtSetup As DataTable = AldeBexUi.Query("Select ESignatureLevel,EsignatureGroup1 From ApplicationSetup")
        ' Appending "" turns the stored value into a string, whether SQLite returns it as a number
        ' or as text.
        Assert.Equal("1", dtSetup.Rows(0)(0) & "")
        Assert.Equal("QA", dtSetup.Rows(0)(1))
    End Sub

    <Fact>
    Public Sub ManageUser_SavedRightsDecideTheGroupsMenu()
        Dim frmRights As AldeBex.Manage_User = Open("Manage_User")
        ' Group 1 is the admin's own group, the one the shell test expects after login.
        frmRights.cmbUserGroup.SelectedValue = 1L
        Dim grdRow = frmRights.grdAccess.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("MenuName").Value & "" = "Shift Master")
        grdRow.Cells("MenuShowRight").Value = False
        frmRights.cmdUpdate.PerformClick()
        ' Builds the group's menu list from the program's own access query, so the test checks
        ' what the menu would be built from.
        Dim dtMenu As DataTable = AldeBexUi.Query(AldeBex.modFunctions.ProjectAccess_ListData(1))
        Assert.Equal("False", dtMenu.Select("MenuCommand='Shift_Master'")(0)("MenuShowRight"))
        ' Units, whose right was not touched, still shows, so the update changed only the edited
        ' row.
        Assert.Equal("True", dtMenu.Select("MenuCommand='Units'")(0)("MenuShowRight"))
    End Sub

    <Fact>
    Public Sub OPCConfig_ListsConnectsAndSavesAnHDAServer()
        TestHome.Prepare()
        ' The process-data file is written after the first TestHome.Prepare and before
        ' AldeBexUi.Prepare, which runs TestHome.Prepare again.
        File.WriteAllText(Path.Combine(Application.StartupPath, "ProcessData.csv"), "TIC101,2024-01-01 00:00:00,21.5" & vbLf)
        AldeBexUi.Prepare()
        ' Any OPC HDA rows already in the seeded copy are removed before login, so the new source
        ' is saved into a table with no earlier rows of that type.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Delete From Source_Config Where SourceType='OPC HDA'", "Config_DB.db", False)
        AldeBexUi.Login()
        Dim frmOPC As AldeBex.OPC_Config = AldeBexUi.OpenMenu("OPC_Config")
        AldeBexUi.ToolBar(frmOPC).cmdAdd.PerformClick()
        frmOPC.cmbSourceType.SelectedItem = "OPC HDA"
        frmOPC.cmdServer.PerformClick()
        Assert.True(frmOPC.cmbOPCServer.Items.Count > 0)
        frmOPC.cmbOPCServer.SelectedIndex = 0
        frmOPC.cmdConnectivity.PerformClick()
        AldeBexUi.Pump()
        Assert.Contains("OPC SERVER CONNECTED SUCCESSFULLY", AldeBexUi.Messages)
        frmOPC.txtOPCAlias.Text = "Historian"
        AldeBexUi.ToolBar(frmOPC).cmdSave.PerformClick()
        Assert.Equal("OPC HDA", AldeBexUi.Query("Select SourceType From Source_Config Where SourceAlias='Historian'").Rows(0)(0))
    End Sub
End Class
