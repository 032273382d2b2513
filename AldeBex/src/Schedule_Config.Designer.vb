<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Schedule_Config
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Schedule_Config))
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.pnlSQL = New System.Windows.Forms.Panel()
        Me.cmdSetting = New System.Windows.Forms.Button()
        Me.lblNextSchedule = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.optNotactive = New System.Windows.Forms.RadioButton()
        Me.optActive = New System.Windows.Forms.RadioButton()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.txtEmailContent = New System.Windows.Forms.TextBox()
        Me.txtEmailSubject = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEmailAddress = New System.Windows.Forms.TextBox()
        Me.chkCheckAll = New System.Windows.Forms.CheckBox()
        Me.pnlDaily = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbDataDays = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optEmailOptionNo = New System.Windows.Forms.RadioButton()
        Me.optEmailOptionYes = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFolderPath = New System.Windows.Forms.TextBox()
        Me.cmdFilePath = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkScheduleDates = New System.Windows.Forms.CheckedListBox()
        Me.chkScheduleDays = New System.Windows.Forms.CheckedListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpScheduleTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.chkReports = New System.Windows.Forms.CheckedListBox()
        Me.cmbReportType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbScheduleType = New System.Windows.Forms.ComboBox()
        Me.lblLastModification = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtScheduleName = New System.Windows.Forms.TextBox()
        Me.chkScheduleMonths = New System.Windows.Forms.CheckedListBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlSQL.SuspendLayout()
        Me.pnlEmail.SuspendLayout()
        Me.pnlDaily.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(3, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1009, 1)
        Me.Label21.TabIndex = 98
        Me.Label21.Text = "Label21"
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(12, 9)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(313, 57)
        Me.lblFormName.TabIndex = 97
        Me.lblFormName.Text = "Report Schedule*"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSQL
        '
        Me.pnlSQL.Controls.Add(Me.cmdSetting)
        Me.pnlSQL.Controls.Add(Me.lblNextSchedule)
        Me.pnlSQL.Controls.Add(Me.Label13)
        Me.pnlSQL.Controls.Add(Me.optNotactive)
        Me.pnlSQL.Controls.Add(Me.optActive)
        Me.pnlSQL.Controls.Add(Me.txtRecordId)
        Me.pnlSQL.Controls.Add(Me.pnlEmail)
        Me.pnlSQL.Controls.Add(Me.chkCheckAll)
        Me.pnlSQL.Controls.Add(Me.pnlDaily)
        Me.pnlSQL.Controls.Add(Me.Panel2)
        Me.pnlSQL.Controls.Add(Me.Label9)
        Me.pnlSQL.Controls.Add(Me.txtFolderPath)
        Me.pnlSQL.Controls.Add(Me.cmdFilePath)
        Me.pnlSQL.Controls.Add(Me.Label5)
        Me.pnlSQL.Controls.Add(Me.chkScheduleDates)
        Me.pnlSQL.Controls.Add(Me.chkScheduleDays)
        Me.pnlSQL.Controls.Add(Me.Label7)
        Me.pnlSQL.Controls.Add(Me.Label4)
        Me.pnlSQL.Controls.Add(Me.dtpScheduleTime)
        Me.pnlSQL.Controls.Add(Me.dtpStartDate)
        Me.pnlSQL.Controls.Add(Me.chkReports)
        Me.pnlSQL.Controls.Add(Me.cmbReportType)
        Me.pnlSQL.Controls.Add(Me.Label3)
        Me.pnlSQL.Controls.Add(Me.Label2)
        Me.pnlSQL.Controls.Add(Me.cmbScheduleType)
        Me.pnlSQL.Controls.Add(Me.lblLastModification)
        Me.pnlSQL.Controls.Add(Me.Label1)
        Me.pnlSQL.Controls.Add(Me.txtScheduleName)
        Me.pnlSQL.Controls.Add(Me.chkScheduleMonths)
        Me.pnlSQL.Location = New System.Drawing.Point(-4, 77)
        Me.pnlSQL.Name = "pnlSQL"
        Me.pnlSQL.Size = New System.Drawing.Size(969, 618)
        Me.pnlSQL.TabIndex = 99
        '
        'cmdSetting
        '
        Me.cmdSetting.BackColor = System.Drawing.Color.Transparent
        Me.cmdSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSetting.FlatAppearance.BorderSize = 0
        Me.cmdSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetting.ForeColor = System.Drawing.Color.Black
        Me.cmdSetting.Image = CType(resources.GetObject("cmdSetting.Image"), System.Drawing.Image)
        Me.cmdSetting.Location = New System.Drawing.Point(490, 67)
        Me.cmdSetting.Name = "cmdSetting"
        Me.cmdSetting.Size = New System.Drawing.Size(40, 25)
        Me.cmdSetting.TabIndex = 212
        Me.ToolTip1.SetToolTip(Me.cmdSetting, "ADDTIONAL SETTING")
        Me.cmdSetting.UseVisualStyleBackColor = False
        Me.cmdSetting.Visible = False
        '
        'lblNextSchedule
        '
        Me.lblNextSchedule.AutoSize = True
        Me.lblNextSchedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNextSchedule.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblNextSchedule.Location = New System.Drawing.Point(230, 290)
        Me.lblNextSchedule.Name = "lblNextSchedule"
        Me.lblNextSchedule.Size = New System.Drawing.Size(115, 17)
        Me.lblNextSchedule.TabIndex = 211
        Me.lblNextSchedule.Text = "Schedule Time"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(402, 41)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 16)
        Me.Label13.TabIndex = 210
        Me.Label13.Text = "Status"
        '
        'optNotactive
        '
        Me.optNotactive.AutoSize = True
        Me.optNotactive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optNotactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNotactive.Location = New System.Drawing.Point(508, 39)
        Me.optNotactive.Name = "optNotactive"
        Me.optNotactive.Size = New System.Drawing.Size(87, 20)
        Me.optNotactive.TabIndex = 5
        Me.optNotactive.Text = "Not Active"
        Me.optNotactive.UseVisualStyleBackColor = True
        '
        'optActive
        '
        Me.optActive.AutoSize = True
        Me.optActive.Checked = True
        Me.optActive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optActive.Location = New System.Drawing.Point(448, 39)
        Me.optActive.Name = "optActive"
        Me.optActive.Size = New System.Drawing.Size(63, 20)
        Me.optActive.TabIndex = 4
        Me.optActive.TabStop = True
        Me.optActive.Text = "Active"
        Me.optActive.UseVisualStyleBackColor = True
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(844, 262)
        Me.txtRecordId.MaxLength = 5
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(115, 22)
        Me.txtRecordId.TabIndex = 5
        Me.txtRecordId.Visible = False
        '
        'pnlEmail
        '
        Me.pnlEmail.Controls.Add(Me.txtEmailContent)
        Me.pnlEmail.Controls.Add(Me.txtEmailSubject)
        Me.pnlEmail.Controls.Add(Me.Label6)
        Me.pnlEmail.Controls.Add(Me.Label8)
        Me.pnlEmail.Controls.Add(Me.Label11)
        Me.pnlEmail.Controls.Add(Me.txtEmailAddress)
        Me.pnlEmail.Location = New System.Drawing.Point(46, 319)
        Me.pnlEmail.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(585, 286)
        Me.pnlEmail.TabIndex = 207
        '
        'txtEmailContent
        '
        Me.txtEmailContent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEmailContent.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailContent.Location = New System.Drawing.Point(68, 64)
        Me.txtEmailContent.MaxLength = 500
        Me.txtEmailContent.Multiline = True
        Me.txtEmailContent.Name = "txtEmailContent"
        Me.txtEmailContent.Size = New System.Drawing.Size(504, 218)
        Me.txtEmailContent.TabIndex = 2
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEmailSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailSubject.Location = New System.Drawing.Point(68, 6)
        Me.txtEmailSubject.MaxLength = 100
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.Size = New System.Drawing.Size(502, 23)
        Me.txtEmailSubject.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 16)
        Me.Label6.TabIndex = 199
        Me.Label6.Text = "Subject"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 16)
        Me.Label8.TabIndex = 200
        Me.Label8.Text = "Content"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(0, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 16)
        Me.Label11.TabIndex = 204
        Me.Label11.Text = "To Email"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEmailAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAddress.Location = New System.Drawing.Point(68, 35)
        Me.txtEmailAddress.MaxLength = 100
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.Size = New System.Drawing.Size(502, 23)
        Me.txtEmailAddress.TabIndex = 1
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoSize = True
        Me.chkCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCheckAll.Location = New System.Drawing.Point(590, 288)
        Me.chkCheckAll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Size = New System.Drawing.Size(85, 21)
        Me.chkCheckAll.TabIndex = 206
        Me.chkCheckAll.Text = "Check All"
        Me.chkCheckAll.UseVisualStyleBackColor = True
        '
        'pnlDaily
        '
        Me.pnlDaily.Controls.Add(Me.Label12)
        Me.pnlDaily.Controls.Add(Me.Label10)
        Me.pnlDaily.Controls.Add(Me.cmbDataDays)
        Me.pnlDaily.Location = New System.Drawing.Point(783, 31)
        Me.pnlDaily.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlDaily.Name = "pnlDaily"
        Me.pnlDaily.Size = New System.Drawing.Size(150, 31)
        Me.pnlDaily.TabIndex = 205
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(111, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 16)
        Me.Label12.TabIndex = 203
        Me.Label12.Text = "Days"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 16)
        Me.Label10.TabIndex = 202
        Me.Label10.Text = "Last"
        '
        'cmbDataDays
        '
        Me.cmbDataDays.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbDataDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.cmbDataDays.FormattingEnabled = True
        Me.cmbDataDays.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmbDataDays.Location = New System.Drawing.Point(47, 5)
        Me.cmbDataDays.Name = "cmbDataDays"
        Me.cmbDataDays.Size = New System.Drawing.Size(59, 24)
        Me.cmbDataDays.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.optEmailOptionNo)
        Me.Panel2.Controls.Add(Me.optEmailOptionYes)
        Me.Panel2.Location = New System.Drawing.Point(116, 283)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(106, 32)
        Me.Panel2.TabIndex = 195
        '
        'optEmailOptionNo
        '
        Me.optEmailOptionNo.AutoSize = True
        Me.optEmailOptionNo.Checked = True
        Me.optEmailOptionNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optEmailOptionNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmailOptionNo.Location = New System.Drawing.Point(56, 5)
        Me.optEmailOptionNo.Name = "optEmailOptionNo"
        Me.optEmailOptionNo.Size = New System.Drawing.Size(44, 20)
        Me.optEmailOptionNo.TabIndex = 1
        Me.optEmailOptionNo.TabStop = True
        Me.optEmailOptionNo.Text = "No"
        Me.optEmailOptionNo.UseVisualStyleBackColor = True
        '
        'optEmailOptionYes
        '
        Me.optEmailOptionYes.AutoSize = True
        Me.optEmailOptionYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optEmailOptionYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmailOptionYes.Location = New System.Drawing.Point(6, 5)
        Me.optEmailOptionYes.Name = "optEmailOptionYes"
        Me.optEmailOptionYes.Size = New System.Drawing.Size(50, 20)
        Me.optEmailOptionYes.TabIndex = 0
        Me.optEmailOptionYes.Text = "Yes"
        Me.optEmailOptionYes.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(27, 290)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 16)
        Me.Label9.TabIndex = 198
        Me.Label9.Text = "Email Option"
        '
        'txtFolderPath
        '
        Me.txtFolderPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtFolderPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFolderPath.Location = New System.Drawing.Point(116, 231)
        Me.txtFolderPath.MaxLength = 2500
        Me.txtFolderPath.Multiline = True
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.Size = New System.Drawing.Size(368, 45)
        Me.txtFolderPath.TabIndex = 187
        '
        'cmdFilePath
        '
        Me.cmdFilePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.cmdFilePath.ForeColor = System.Drawing.Color.Navy
        Me.cmdFilePath.Location = New System.Drawing.Point(488, 239)
        Me.cmdFilePath.Name = "cmdFilePath"
        Me.cmdFilePath.Size = New System.Drawing.Size(89, 28)
        Me.cmdFilePath.TabIndex = 11
        Me.cmdFilePath.Text = "Browse"
        Me.cmdFilePath.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(51, 231)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.TabIndex = 186
        Me.Label5.Text = "File Path"
        '
        'chkScheduleDates
        '
        Me.chkScheduleDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScheduleDates.FormattingEnabled = True
        Me.chkScheduleDates.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "Last Day"})
        Me.chkScheduleDates.Location = New System.Drawing.Point(718, 65)
        Me.chkScheduleDates.Name = "chkScheduleDates"
        Me.chkScheduleDates.Size = New System.Drawing.Size(120, 202)
        Me.chkScheduleDates.TabIndex = 10
        Me.chkScheduleDates.Visible = False
        '
        'chkScheduleDays
        '
        Me.chkScheduleDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScheduleDays.FormattingEnabled = True
        Me.chkScheduleDays.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.chkScheduleDays.Location = New System.Drawing.Point(592, 65)
        Me.chkScheduleDays.Name = "chkScheduleDays"
        Me.chkScheduleDays.Size = New System.Drawing.Size(104, 130)
        Me.chkScheduleDays.TabIndex = 8
        Me.chkScheduleDays.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(593, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 16)
        Me.Label7.TabIndex = 131
        Me.Label7.Text = "Schedule Time"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(738, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "Start Date"
        '
        'dtpScheduleTime
        '
        Me.dtpScheduleTime.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpScheduleTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpScheduleTime.CustomFormat = "HH:mm"
        Me.dtpScheduleTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpScheduleTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpScheduleTime.Location = New System.Drawing.Point(696, 38)
        Me.dtpScheduleTime.Name = "dtpScheduleTime"
        Me.dtpScheduleTime.ShowUpDown = True
        Me.dtpScheduleTime.Size = New System.Drawing.Size(74, 23)
        Me.dtpScheduleTime.TabIndex = 6
        '
        'dtpStartDate
        '
        Me.dtpStartDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 25.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStartDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtpStartDate.CustomFormat = "dd/MM/yyyy"
        Me.dtpStartDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartDate.Location = New System.Drawing.Point(812, 7)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(124, 23)
        Me.dtpStartDate.TabIndex = 2
        '
        'chkReports
        '
        Me.chkReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkReports.FormattingEnabled = True
        Me.chkReports.Location = New System.Drawing.Point(116, 67)
        Me.chkReports.Name = "chkReports"
        Me.chkReports.Size = New System.Drawing.Size(368, 157)
        Me.chkReports.TabIndex = 7
        '
        'cmbReportType
        '
        Me.cmbReportType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReportType.FormattingEnabled = True
        Me.cmbReportType.Location = New System.Drawing.Point(116, 37)
        Me.cmbReportType.Name = "cmbReportType"
        Me.cmbReportType.Size = New System.Drawing.Size(281, 24)
        Me.cmbReportType.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 125
        Me.Label3.Text = "Report Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(491, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "Schedule Type"
        '
        'cmbScheduleType
        '
        Me.cmbScheduleType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbScheduleType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScheduleType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.cmbScheduleType.FormattingEnabled = True
        Me.cmbScheduleType.Items.AddRange(New Object() {"Daily", "Weekly", "Monthly", "Yearly"})
        Me.cmbScheduleType.Location = New System.Drawing.Point(590, 6)
        Me.cmbScheduleType.Name = "cmbScheduleType"
        Me.cmbScheduleType.Size = New System.Drawing.Size(139, 24)
        Me.cmbScheduleType.TabIndex = 1
        '
        'lblLastModification
        '
        Me.lblLastModification.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastModification.Location = New System.Drawing.Point(644, 585)
        Me.lblLastModification.Name = "lblLastModification"
        Me.lblLastModification.Size = New System.Drawing.Size(321, 16)
        Me.lblLastModification.TabIndex = 121
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 16)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Schedule Name"
        '
        'txtScheduleName
        '
        Me.txtScheduleName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtScheduleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.txtScheduleName.Location = New System.Drawing.Point(116, 8)
        Me.txtScheduleName.MaxLength = 30
        Me.txtScheduleName.Name = "txtScheduleName"
        Me.txtScheduleName.Size = New System.Drawing.Size(368, 22)
        Me.txtScheduleName.TabIndex = 0
        '
        'chkScheduleMonths
        '
        Me.chkScheduleMonths.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScheduleMonths.FormattingEnabled = True
        Me.chkScheduleMonths.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.chkScheduleMonths.Location = New System.Drawing.Point(592, 65)
        Me.chkScheduleMonths.Name = "chkScheduleMonths"
        Me.chkScheduleMonths.Size = New System.Drawing.Size(120, 202)
        Me.chkScheduleMonths.TabIndex = 9
        Me.chkScheduleMonths.Visible = False
        '
        'Schedule_Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 609)
        Me.Controls.Add(Me.pnlSQL)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Schedule_Config"
        Me.Text = "REPORT SCHEDULE"
        Me.pnlSQL.ResumeLayout(False)
        Me.pnlSQL.PerformLayout()
        Me.pnlEmail.ResumeLayout(False)
        Me.pnlEmail.PerformLayout()
        Me.pnlDaily.ResumeLayout(False)
        Me.pnlDaily.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label21 As Label
    Friend WithEvents lblFormName As Label
    Friend WithEvents pnlSQL As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtScheduleName As TextBox
    Friend WithEvents txtRecordId As TextBox
    Friend WithEvents lblLastModification As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbScheduleType As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbReportType As ComboBox
    Friend WithEvents chkReports As CheckedListBox
    Friend WithEvents dtpStartDate As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents dtpScheduleTime As DateTimePicker
    Friend WithEvents Label7 As Label
    Private WithEvents chkScheduleDates As CheckedListBox
    Private WithEvents chkScheduleMonths As CheckedListBox
    Private WithEvents chkScheduleDays As CheckedListBox
    Friend WithEvents txtFolderPath As TextBox
    Friend WithEvents cmdFilePath As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents optEmailOptionNo As RadioButton
    Friend WithEvents optEmailOptionYes As RadioButton
    Friend WithEvents Label8 As Label
    Friend WithEvents txtEmailContent As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtEmailSubject As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbDataDays As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txtEmailAddress As TextBox
    Friend WithEvents pnlDaily As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents chkCheckAll As CheckBox
    Friend WithEvents pnlEmail As Panel
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents Label13 As Label
    Friend WithEvents optNotactive As RadioButton
    Friend WithEvents optActive As RadioButton
    Friend WithEvents lblNextSchedule As Label
    Friend WithEvents cmdSetting As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
