Imports System.Windows.Forms

''' <summary>
''' The record screens: a record added and saved with the toolbar, found and shown again through
''' Search_Form, and deleted (or its delete refused where the screen checks the reports using it).
''' </summary>
<Collection("AldeBex")>
Public Class AldeBexMasterTests

    ''' <summary>
    ''' Runs Prepare and Login on every call before opening the menu form. The Form it returns is
    ''' narrowed by the caller's typed Dim, which throws InvalidCastException if a different form
    ''' opens.
    ''' </summary>
    Private Shared Function Open(ByVal strCommand As String) As Form
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        Return AldeBexUi.OpenMenu(strCommand)
    End Function

    Private Shared Sub FindAndShow(ByVal frmForm As Form, ByVal strText As String)
        ' The handler is set before the Find click because the click is what brings up the search
        ' form it acts on. Pump follows, so the caller's asserts run after that.
        AldeBexUi.OnSearch = Sub(frmSearch) AldeBexUi.PickRow(frmSearch, strText)
        AldeBexUi.ToolBar(frmForm).cmdFind.PerformClick()
        AldeBexUi.Pump()
    End Sub

    <Fact>
    Public Sub Units_DeleteIsRefusedWhileAReportUsesTheUnit()
        Dim frmUnits As AldeBex.Units = Open("Units")
        AldeBexUi.ToolBar(frmUnits).cmdAdd.PerformClick()
        frmUnits.txtSrNo.Text = "1" : frmUnits.txtName.Text = "Reactor 1" : frmUnits.txtCode.Text = "R1"
        AldeBexUi.ToolBar(frmUnits).cmdSave.PerformClick()
        ' Rows(0) throws IndexOutOfRangeException if the save wrote no row, so a failed save shows
        ' up here rather than later.
        Dim lngUnitId As Long = AldeBexUi.Query("Select UnitId From Units Where UnitName='Reactor 1'").Rows(0)(0)
        ' The bare file name resolves under strDBPath. With blnMsgBoxAlert False a failure is
        ' logged rather than shown, and the returned 0 is ignored, so a failed insert shows only
        ' as a delete that is not refused.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Reports (ReportName,UnitId) Values ('Batch','" & lngUnitId & "')", "Config_DB.db", False)
        FindAndShow(frmUnits, "Reactor 1")
        Assert.Equal(lngUnitId.ToString, frmUnits.txtRecordId.Text)
        frmUnits.txtSrNo.Text = "1A" ' pasted: only typed keys are filtered
        AldeBexUi.ToolBar(frmUnits).cmdSave.PerformClick()
        ' Checks only that some message quotes the pasted value, not which message it is or its
        ' wording.
        Assert.Contains(AldeBexUi.Messages, Function(m) m.Contains("1A"))
        AldeBexUi.ToolBar(frmUnits).cmdDelete.PerformClick()
        Assert.Contains("RECORD CANNOT BE DELETED AS REFERENCE IN REPORT CONFIGURATION ALREADY EXIST.", AldeBexUi.Messages)
        ' The row count proves the refusal left the unit in place, beyond what the message says.
        Assert.Equal(1, AldeBexUi.Query("Select UnitId From Units Where UnitId=" & lngUnitId).Rows.Count)
    End Sub

    <Fact>
    Public Sub UnitsSub_SavedUnderItsUnitFoundWithItSavedAgainAndDeleted()
        Dim frmSub As AldeBex.Units_Sub = Open("Units_Sub")
        ' The group unit is inserted after the form opened, so the form is closed and reopened to
        ' let its load see Line A.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Units (UnitSrno,UnitName,UnitCode,GroupLevel) Values (1,'Line A','LA',0)", "Config_DB.db", False)
        frmSub.Close()
        frmSub = AldeBexUi.OpenMenu("Units_Sub")
        AldeBexUi.ToolBar(frmSub).cmdAdd.PerformClick()
        frmSub.cmbUnitGroup.SelectedIndex = frmSub.cmbUnitGroup.FindStringExact("Line A")
        frmSub.txtSrNo.Text = "1" : frmSub.txtName.Text = "Dryer 1" : frmSub.txtCode.Text = "D1"
        AldeBexUi.ToolBar(frmSub).cmdSave.PerformClick()
        ' Uses 1L, not 1, because SQLite integers come back as Int64 and Assert.Equal compares the
        ' boxed values, so an Integer 1 would not match.
        Assert.Equal(1L, AldeBexUi.Query("Select GroupLevel From Units Where UnitName='Dryer 1'").Rows(0)(0))
        FindAndShow(frmSub, "Dryer 1")
        Assert.Equal("Line A", frmSub.cmbUnitGroup.Text)
        frmSub.txtCode.Text = "D2"
        AldeBexUi.ToolBar(frmSub).cmdSave.PerformClick()
        ' The self-join checks that the edited row still points at Line A through UnitGroupId
        ' after its code changed to D2.
        Assert.Equal(1, AldeBexUi.Query("Select S.UnitId From Units S Inner Join Units U On U.UnitId=S.UnitGroupId Where S.UnitCode='D2' And U.UnitName='Line A'").Rows.Count)
        AldeBexUi.ToolBar(frmSub).cmdDelete.PerformClick()
        Assert.Equal(0, AldeBexUi.Query("Select UnitId From Units Where UnitName='Dryer 1'").Rows.Count)
    End Sub

    <Fact>
    Public Sub Products_SavedWithItsUnitsFoundAndDeleted()
        Dim frmProducts As AldeBex.Products = Open("Products")
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Insert Into Units (UnitSrno,UnitName,UnitCode,GroupLevel) Values (1,'Line A','LA',0)", "Config_DB.db", False)
        frmProducts.Close()
        frmProducts = AldeBexUi.OpenMenu("Products")
        AldeBexUi.ToolBar(frmProducts).cmdAdd.PerformClick()
        frmProducts.txtName.Text = "Aspirin" : frmProducts.txtCode.Text = "ASP"
        ' Index 0 assumes Line A is the first entry of the list.
        frmProducts.chkUnit.SetItemChecked(0, True)
        AldeBexUi.ToolBar(frmProducts).cmdSave.PerformClick()
        Assert.Equal(1, AldeBexUi.Query("Select ProductId From Products Where ProductName='Aspirin' And UnitIds<>''").Rows.Count)
        FindAndShow(frmProducts, "Aspirin")
        Assert.Equal("ASP", frmProducts.txtCode.Text)
        ' A save while the database is out of reach ends in a message after the database error.
        Dim strDBPath As String = ZalnoLix.modDeclaration.strDBPath
        ' If strDBPath ends in, say, Data\, the config database is looked for in Data\Missing\.
        ' FailIfMissing=True makes the open throw instead of creating the file, and the path is
        ' put back before asserting.
        ZalnoLix.modDeclaration.strDBPath = strDBPath & "Missing" & IO.Path.DirectorySeparatorChar
        AldeBexUi.Messages.Clear()
        AldeBexUi.ToolBar(frmProducts).cmdSave.PerformClick()
        ZalnoLix.modDeclaration.strDBPath = strDBPath
        Assert.Equal(2, AldeBexUi.Messages.Count)
        AldeBexUi.ToolBar(frmProducts).cmdDelete.PerformClick()
        Assert.Equal(0, AldeBexUi.Query("Select ProductId From Products Where ProductName='Aspirin'").Rows.Count)
    End Sub

    <Fact>
    Public Sub EsignatureComment_SavedForItsGroupsFoundAndDeleted()
        AldeBexUi.Prepare()
        ' The encrypted setting is written after Prepare and before Login, which the Open helper
        ' cannot do because it runs both back to back.
        ZalnoLix.modSQLite.UpdateSQLLiteTabelQuery("Update ApplicationSetup Set ESignature='" & ZalnoLix.clsCryptography.Encrypt("Y") & "'", "Config_DB.db", False)
        AldeBexUi.Login()
        Dim frmComment As AldeBex.Esignature_Comment = AldeBexUi.OpenMenu("Esignature_Comment")
        AldeBexUi.ToolBar(frmComment).cmdAdd.PerformClick()
        frmComment.txtComment.Text = "Checked and released"
        frmComment.chkEsignatureGrp.SetItemChecked(0, True)
        AldeBexUi.ToolBar(frmComment).cmdSave.PerformClick()
        ' The & "" turns the cell into a String, so it compares with "1" whatever type the column
        ' returns.
        Assert.Equal("1", AldeBexUi.Query("Select Esignature_Group From Esignature_Comment Where Comment='Checked and released'").Rows(0)(0) & "")
        FindAndShow(frmComment, "Checked and released")
        AldeBexUi.ToolBar(frmComment).cmdDelete.PerformClick()
        Assert.Equal(0, AldeBexUi.Query("Select CommentId From Esignature_Comment").Rows.Count)
    End Sub

    <Fact>
    Public Sub UserConfig_NewUserLogsInAndIsFoundAndDeleted()
        Dim frmUsers As AldeBex.UserConfig = Open("UserConfig")
        AldeBexUi.ToolBar(frmUsers).cmdAdd.PerformClick()
        frmUsers.txtUserName.Text = "Operator One" : frmUsers.txtLoginName.Text = "op1" : frmUsers.txtPassword.Text = "pw1"
        frmUsers.cmbUserGroupId.SelectedValue = 1L
        frmUsers.txtPwdFrequency.Text = "3"
        AldeBexUi.ToolBar(frmUsers).cmdSave.PerformClick()
        ' Checks the saved password through the login check itself rather than by reading the
        ' Users row.
        Assert.True(AldeBex.mobProjectRelatedFunction.CheckLoginPassword("op1", "pw1"))
        FindAndShow(frmUsers, "Operator One")
        Assert.Equal("op1", frmUsers.txtLoginName.Text)
        AldeBexUi.ToolBar(frmUsers).cmdDelete.PerformClick()
        Assert.Equal(0, AldeBexUi.Query("Select UserId From Users Where LoginName='op1'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ShiftMaster_ShiftSavedAsTheTimesReportsReadFoundAndDeleted()
        Dim frmShifts As AldeBex.Shift_Master = Open("Shift_Master")
        AldeBexUi.ToolBar(frmShifts).cmdAdd.PerformClick()
        frmShifts.txtShiftName.Text = "Night"
        ' The shift runs from 22:00 to 06:00 and crosses midnight; the test expects the save to
        ' accept a ToTime earlier than FromTime and to store both as HH:mm text.
        frmShifts.dtpFromTime.Value = Today.AddHours(22)
        frmShifts.dtpToTime.Value = Today.AddHours(6)
        AldeBexUi.ToolBar(frmShifts).cmdSave.PerformClick()
        Dim dtShift As DataTable = AldeBexUi.Query("Select FromTime,ToTime From Shifts Where ShiftName='Night'")
        Assert.Equal("22:00", dtShift.Rows(0)("FromTime"))
        Assert.Equal("06:00", dtShift.Rows(0)("ToTime"))
        FindAndShow(frmShifts, "Night")
        AldeBexUi.ToolBar(frmShifts).cmdDelete.PerformClick()
        Assert.Equal(0, AldeBexUi.Query("Select ShiftId From Shifts").Rows.Count)
    End Sub
    <Fact>
    Public Sub RecordScreens_AClickOnTheFormItselfRunsNoToolbarAction()
        AldeBexUi.Prepare()
        AldeBexUi.Login()
        For Each strCommand As String In {"Units", "Units_Sub", "Products", "Esignature_Comment", "OPC_Config", "CSV_Config", "Other_Config", "SQL_Config", "Tag_Config_Manage", "Tag_Grouping"}
            Dim frmForm As Form = AldeBexUi.OpenMenu(strCommand)
            AldeBexUi.Messages.Clear()
            ' Any Search_Form that opens is recorded as a message, so one assert catches both
            ' message boxes and a search form.
            AldeBexUi.OnFormType = GetType(AldeBex.Search_Form)
            AldeBexUi.OnForm = Sub(frmSearch) AldeBexUi.Messages.Add("Search_Form")
            ' Control.OnClick is Protected, so reflection calls it on the form to raise Click as
            ' if the form's own surface were clicked, rather than a toolbar button.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frmForm, {EventArgs.Empty})
            AldeBexUi.Pump()
            ' The failure text names the screen and what appeared, since the loop covers ten
            ' screens in one test.
            Assert.True(AldeBexUi.Messages.Count = 0, strCommand & ": " & String.Join(" / ", AldeBexUi.Messages))
            frmForm.Close()
        Next
    End Sub
End Class
