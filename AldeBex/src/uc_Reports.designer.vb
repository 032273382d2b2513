<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_Reports
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.optUnitNo = New System.Windows.Forms.RadioButton()
        Me.optUnitYes = New System.Windows.Forms.RadioButton()
        Me.tbReport = New System.Windows.Forms.TabControl()
        Me.tpUnit = New System.Windows.Forms.TabPage()
        Me.chkUnit = New System.Windows.Forms.CheckedListBox()
        Me.tpProduct = New System.Windows.Forms.TabPage()
        Me.chkProducts = New System.Windows.Forms.CheckedListBox()
        Me.tpESignature = New System.Windows.Forms.TabPage()
        Me.grpLevel3 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroupLabel3 = New System.Windows.Forms.TextBox()
        Me.txtEsignatureGroup3 = New System.Windows.Forms.TextBox()
        Me.grpLevel2 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroupLabel2 = New System.Windows.Forms.TextBox()
        Me.txtEsignatureGroup2 = New System.Windows.Forms.TextBox()
        Me.grpLevel1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtEsignatureGroupLabel1 = New System.Windows.Forms.TextBox()
        Me.txtEsignatureGroup1 = New System.Windows.Forms.TextBox()
        Me.pnlLevel = New System.Windows.Forms.Panel()
        Me.cmbValidateESiganture = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.cmbESignatureLevel = New System.Windows.Forms.ComboBox()
        Me.pnlGraphFilter = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optGraphFilterOption_N = New System.Windows.Forms.RadioButton()
        Me.optGraphFilterOption_Y = New System.Windows.Forms.RadioButton()
        Me.txtReportId = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbPaperSize = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtPageMarginLeft = New System.Windows.Forms.TextBox()
        Me.txtPageMarginRight = New System.Windows.Forms.TextBox()
        Me.txtPageMarginTop = New System.Windows.Forms.TextBox()
        Me.txtPageMarginBottom = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtReportSrNo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.optNotactive = New System.Windows.Forms.RadioButton()
        Me.optActive = New System.Windows.Forms.RadioButton()
        Me.txtReportCode = New System.Windows.Forms.TextBox()
        Me.cmbPaperOrientation = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbReportType = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtReportName = New System.Windows.Forms.TextBox()
        Me.txtReportAlias = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tbReport.SuspendLayout()
        Me.tpUnit.SuspendLayout()
        Me.tpProduct.SuspendLayout()
        Me.tpESignature.SuspendLayout()
        Me.grpLevel3.SuspendLayout()
        Me.grpLevel2.SuspendLayout()
        Me.grpLevel1.SuspendLayout()
        Me.pnlLevel.SuspendLayout()
        Me.pnlGraphFilter.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.tbReport)
        Me.Panel1.Controls.Add(Me.pnlGraphFilter)
        Me.Panel1.Controls.Add(Me.txtReportId)
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbPaperSize)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtReportSrNo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.optNotactive)
        Me.Panel1.Controls.Add(Me.optActive)
        Me.Panel1.Controls.Add(Me.txtReportCode)
        Me.Panel1.Controls.Add(Me.cmbPaperOrientation)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cmbReportType)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txtReportName)
        Me.Panel1.Controls.Add(Me.txtReportAlias)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(950, 568)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblUnit)
        Me.Panel2.Controls.Add(Me.optUnitNo)
        Me.Panel2.Controls.Add(Me.optUnitYes)
        Me.Panel2.Location = New System.Drawing.Point(493, 46)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(432, 37)
        Me.Panel2.TabIndex = 274
        '
        'lblUnit
        '
        Me.lblUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnit.Location = New System.Drawing.Point(106, 11)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(114, 18)
        Me.lblUnit.TabIndex = 6
        Me.lblUnit.Text = "Applicable  Units"
        '
        'optUnitNo
        '
        Me.optUnitNo.AutoSize = True
        Me.optUnitNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optUnitNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUnitNo.Location = New System.Drawing.Point(62, 10)
        Me.optUnitNo.Name = "optUnitNo"
        Me.optUnitNo.Size = New System.Drawing.Size(44, 20)
        Me.optUnitNo.TabIndex = 1
        Me.optUnitNo.Text = "No"
        Me.optUnitNo.UseVisualStyleBackColor = True
        '
        'optUnitYes
        '
        Me.optUnitYes.AutoSize = True
        Me.optUnitYes.Checked = True
        Me.optUnitYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optUnitYes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUnitYes.Location = New System.Drawing.Point(13, 10)
        Me.optUnitYes.Name = "optUnitYes"
        Me.optUnitYes.Size = New System.Drawing.Size(50, 20)
        Me.optUnitYes.TabIndex = 0
        Me.optUnitYes.TabStop = True
        Me.optUnitYes.Text = "Yes"
        Me.optUnitYes.UseVisualStyleBackColor = True
        '
        'tbReport
        '
        Me.tbReport.Controls.Add(Me.tpUnit)
        Me.tbReport.Controls.Add(Me.tpProduct)
        Me.tbReport.Controls.Add(Me.tpESignature)
        Me.tbReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbReport.Location = New System.Drawing.Point(493, 93)
        Me.tbReport.Margin = New System.Windows.Forms.Padding(2)
        Me.tbReport.Name = "tbReport"
        Me.tbReport.SelectedIndex = 0
        Me.tbReport.Size = New System.Drawing.Size(446, 461)
        Me.tbReport.TabIndex = 3
        '
        'tpUnit
        '
        Me.tpUnit.AutoScroll = True
        Me.tpUnit.BackColor = System.Drawing.Color.Transparent
        Me.tpUnit.Controls.Add(Me.chkUnit)
        Me.tpUnit.Location = New System.Drawing.Point(4, 26)
        Me.tpUnit.Margin = New System.Windows.Forms.Padding(2)
        Me.tpUnit.Name = "tpUnit"
        Me.tpUnit.Padding = New System.Windows.Forms.Padding(2)
        Me.tpUnit.Size = New System.Drawing.Size(438, 431)
        Me.tpUnit.TabIndex = 0
        Me.tpUnit.Text = "System Mapping"
        '
        'chkUnit
        '
        Me.chkUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkUnit.FormattingEnabled = True
        Me.chkUnit.Location = New System.Drawing.Point(6, 6)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(424, 412)
        Me.chkUnit.TabIndex = 1
        '
        'tpProduct
        '
        Me.tpProduct.AutoScroll = True
        Me.tpProduct.BackColor = System.Drawing.Color.Transparent
        Me.tpProduct.Controls.Add(Me.chkProducts)
        Me.tpProduct.Location = New System.Drawing.Point(4, 26)
        Me.tpProduct.Margin = New System.Windows.Forms.Padding(2)
        Me.tpProduct.Name = "tpProduct"
        Me.tpProduct.Padding = New System.Windows.Forms.Padding(2)
        Me.tpProduct.Size = New System.Drawing.Size(438, 431)
        Me.tpProduct.TabIndex = 1
        Me.tpProduct.Text = "Product Settings"
        '
        'chkProducts
        '
        Me.chkProducts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.chkProducts.FormattingEnabled = True
        Me.chkProducts.Location = New System.Drawing.Point(8, 11)
        Me.chkProducts.Name = "chkProducts"
        Me.chkProducts.Size = New System.Drawing.Size(424, 412)
        Me.chkProducts.TabIndex = 2
        '
        'tpESignature
        '
        Me.tpESignature.Controls.Add(Me.grpLevel3)
        Me.tpESignature.Controls.Add(Me.grpLevel2)
        Me.tpESignature.Controls.Add(Me.grpLevel1)
        Me.tpESignature.Controls.Add(Me.pnlLevel)
        Me.tpESignature.Location = New System.Drawing.Point(4, 26)
        Me.tpESignature.Name = "tpESignature"
        Me.tpESignature.Padding = New System.Windows.Forms.Padding(3)
        Me.tpESignature.Size = New System.Drawing.Size(438, 431)
        Me.tpESignature.TabIndex = 2
        Me.tpESignature.Text = "E-Signature Settings"
        Me.tpESignature.UseVisualStyleBackColor = True
        '
        'grpLevel3
        '
        Me.grpLevel3.Controls.Add(Me.Label24)
        Me.grpLevel3.Controls.Add(Me.Label25)
        Me.grpLevel3.Controls.Add(Me.Label26)
        Me.grpLevel3.Controls.Add(Me.Label27)
        Me.grpLevel3.Controls.Add(Me.txtEsignatureGroupLabel3)
        Me.grpLevel3.Controls.Add(Me.txtEsignatureGroup3)
        Me.grpLevel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel3.Location = New System.Drawing.Point(2, 323)
        Me.grpLevel3.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel3.Name = "grpLevel3"
        Me.grpLevel3.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel3.Size = New System.Drawing.Size(431, 88)
        Me.grpLevel3.TabIndex = 4
        Me.grpLevel3.TabStop = False
        Me.grpLevel3.Text = "E-Signature Level III"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(430, 54)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(193, 13)
        Me.Label24.TabIndex = 55
        Me.Label24.Text = "Label will be displayed on reporting Tool"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(7, 52)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(134, 16)
        Me.Label25.TabIndex = 52
        Me.Label25.Text = "Group Display Name"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(430, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(240, 13)
        Me.Label26.TabIndex = 54
        Me.Label26.Text = "e.g. Manager Group, user of this group can e-sign"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(22, 27)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(117, 16)
        Me.Label27.TabIndex = 53
        Me.Label27.Text = "User Group Name"
        '
        'txtEsignatureGroupLabel3
        '
        Me.txtEsignatureGroupLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroupLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroupLabel3.Location = New System.Drawing.Point(144, 50)
        Me.txtEsignatureGroupLabel3.MaxLength = 100
        Me.txtEsignatureGroupLabel3.Name = "txtEsignatureGroupLabel3"
        Me.txtEsignatureGroupLabel3.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroupLabel3.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtEsignatureGroupLabel3, "Label will be displayed on reporting Tool")
        '
        'txtEsignatureGroup3
        '
        Me.txtEsignatureGroup3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroup3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroup3.Location = New System.Drawing.Point(144, 22)
        Me.txtEsignatureGroup3.MaxLength = 100
        Me.txtEsignatureGroup3.Name = "txtEsignatureGroup3"
        Me.txtEsignatureGroup3.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroup3.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEsignatureGroup3, "e.g. Manager Group, user of this group can e-sign")
        '
        'grpLevel2
        '
        Me.grpLevel2.Controls.Add(Me.Label13)
        Me.grpLevel2.Controls.Add(Me.Label20)
        Me.grpLevel2.Controls.Add(Me.Label21)
        Me.grpLevel2.Controls.Add(Me.Label22)
        Me.grpLevel2.Controls.Add(Me.txtEsignatureGroupLabel2)
        Me.grpLevel2.Controls.Add(Me.txtEsignatureGroup2)
        Me.grpLevel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel2.Location = New System.Drawing.Point(2, 200)
        Me.grpLevel2.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel2.Name = "grpLevel2"
        Me.grpLevel2.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel2.Size = New System.Drawing.Size(431, 88)
        Me.grpLevel2.TabIndex = 3
        Me.grpLevel2.TabStop = False
        Me.grpLevel2.Text = "E-Signature Level II"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(430, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(193, 13)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "Label will be displayed on reporting Tool"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(7, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(134, 16)
        Me.Label20.TabIndex = 52
        Me.Label20.Text = "Group Display Name"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(430, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(248, 13)
        Me.Label21.TabIndex = 54
        Me.Label21.Text = "e.g. Supervisor Group, user of this group can e-sign"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(22, 27)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(117, 16)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "User Group Name"
        '
        'txtEsignatureGroupLabel2
        '
        Me.txtEsignatureGroupLabel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroupLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroupLabel2.Location = New System.Drawing.Point(144, 50)
        Me.txtEsignatureGroupLabel2.MaxLength = 100
        Me.txtEsignatureGroupLabel2.Name = "txtEsignatureGroupLabel2"
        Me.txtEsignatureGroupLabel2.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroupLabel2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtEsignatureGroupLabel2, "Label will be displayed on reporting Tool")
        '
        'txtEsignatureGroup2
        '
        Me.txtEsignatureGroup2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroup2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroup2.Location = New System.Drawing.Point(144, 22)
        Me.txtEsignatureGroup2.MaxLength = 100
        Me.txtEsignatureGroup2.Name = "txtEsignatureGroup2"
        Me.txtEsignatureGroup2.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroup2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEsignatureGroup2, "e.g. Supervisor Group, user of this group can e-sign")
        '
        'grpLevel1
        '
        Me.grpLevel1.Controls.Add(Me.Label3)
        Me.grpLevel1.Controls.Add(Me.Label9)
        Me.grpLevel1.Controls.Add(Me.Label11)
        Me.grpLevel1.Controls.Add(Me.Label12)
        Me.grpLevel1.Controls.Add(Me.txtEsignatureGroupLabel1)
        Me.grpLevel1.Controls.Add(Me.txtEsignatureGroup1)
        Me.grpLevel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLevel1.Location = New System.Drawing.Point(2, 88)
        Me.grpLevel1.Margin = New System.Windows.Forms.Padding(2)
        Me.grpLevel1.Name = "grpLevel1"
        Me.grpLevel1.Padding = New System.Windows.Forms.Padding(2)
        Me.grpLevel1.Size = New System.Drawing.Size(431, 80)
        Me.grpLevel1.TabIndex = 2
        Me.grpLevel1.TabStop = False
        Me.grpLevel1.Text = "E-Signature Level I"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(430, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Label will be displayed on reporting Tool"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(7, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 16)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Group Display Name"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(430, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(239, 13)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "e.g. Operator Group, user of this group can e-sign"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(22, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(117, 16)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "User Group Name"
        '
        'txtEsignatureGroupLabel1
        '
        Me.txtEsignatureGroupLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroupLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroupLabel1.Location = New System.Drawing.Point(144, 50)
        Me.txtEsignatureGroupLabel1.MaxLength = 100
        Me.txtEsignatureGroupLabel1.Name = "txtEsignatureGroupLabel1"
        Me.txtEsignatureGroupLabel1.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroupLabel1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtEsignatureGroupLabel1, "Label will be displayed on reporting Tool")
        '
        'txtEsignatureGroup1
        '
        Me.txtEsignatureGroup1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtEsignatureGroup1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsignatureGroup1.Location = New System.Drawing.Point(144, 22)
        Me.txtEsignatureGroup1.MaxLength = 100
        Me.txtEsignatureGroup1.Name = "txtEsignatureGroup1"
        Me.txtEsignatureGroup1.Size = New System.Drawing.Size(270, 22)
        Me.txtEsignatureGroup1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtEsignatureGroup1, "e.g. Operator Group, user of this group can e-sign")
        '
        'pnlLevel
        '
        Me.pnlLevel.Controls.Add(Me.cmbValidateESiganture)
        Me.pnlLevel.Controls.Add(Me.Label7)
        Me.pnlLevel.Controls.Add(Me.lblGroup)
        Me.pnlLevel.Controls.Add(Me.cmbESignatureLevel)
        Me.pnlLevel.Location = New System.Drawing.Point(3, 17)
        Me.pnlLevel.Name = "pnlLevel"
        Me.pnlLevel.Size = New System.Drawing.Size(429, 37)
        Me.pnlLevel.TabIndex = 1
        '
        'cmbValidateESiganture
        '
        Me.cmbValidateESiganture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbValidateESiganture.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidateESiganture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbValidateESiganture.FormattingEnabled = True
        Me.cmbValidateESiganture.Items.AddRange(New Object() {"Yes", "No"})
        Me.cmbValidateESiganture.Location = New System.Drawing.Point(362, 7)
        Me.cmbValidateESiganture.Name = "cmbValidateESiganture"
        Me.cmbValidateESiganture.Size = New System.Drawing.Size(62, 24)
        Me.cmbValidateESiganture.TabIndex = 283
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(229, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(131, 16)
        Me.Label7.TabIndex = 284
        Me.Label7.Text = "Validate E-Signature"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroup.Location = New System.Drawing.Point(1, 9)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(114, 16)
        Me.lblGroup.TabIndex = 184
        Me.lblGroup.Text = "E-Signature Level"
        '
        'cmbESignatureLevel
        '
        Me.cmbESignatureLevel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbESignatureLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbESignatureLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbESignatureLevel.FormattingEnabled = True
        Me.cmbESignatureLevel.Items.AddRange(New Object() {"Select Level", "1", "2", "3"})
        Me.cmbESignatureLevel.Location = New System.Drawing.Point(118, 6)
        Me.cmbESignatureLevel.Name = "cmbESignatureLevel"
        Me.cmbESignatureLevel.Size = New System.Drawing.Size(105, 24)
        Me.cmbESignatureLevel.TabIndex = 0
        '
        'pnlGraphFilter
        '
        Me.pnlGraphFilter.Controls.Add(Me.Label2)
        Me.pnlGraphFilter.Controls.Add(Me.optGraphFilterOption_N)
        Me.pnlGraphFilter.Controls.Add(Me.optGraphFilterOption_Y)
        Me.pnlGraphFilter.Location = New System.Drawing.Point(268, 108)
        Me.pnlGraphFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlGraphFilter.Name = "pnlGraphFilter"
        Me.pnlGraphFilter.Size = New System.Drawing.Size(220, 37)
        Me.pnlGraphFilter.TabIndex = 271
        Me.pnlGraphFilter.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Graph Filter Option"
        '
        'optGraphFilterOption_N
        '
        Me.optGraphFilterOption_N.AutoSize = True
        Me.optGraphFilterOption_N.Checked = True
        Me.optGraphFilterOption_N.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optGraphFilterOption_N.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGraphFilterOption_N.Location = New System.Drawing.Point(175, 8)
        Me.optGraphFilterOption_N.Name = "optGraphFilterOption_N"
        Me.optGraphFilterOption_N.Size = New System.Drawing.Size(44, 20)
        Me.optGraphFilterOption_N.TabIndex = 1
        Me.optGraphFilterOption_N.TabStop = True
        Me.optGraphFilterOption_N.Text = "No"
        Me.optGraphFilterOption_N.UseVisualStyleBackColor = True
        '
        'optGraphFilterOption_Y
        '
        Me.optGraphFilterOption_Y.AutoSize = True
        Me.optGraphFilterOption_Y.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optGraphFilterOption_Y.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGraphFilterOption_Y.Location = New System.Drawing.Point(125, 8)
        Me.optGraphFilterOption_Y.Name = "optGraphFilterOption_Y"
        Me.optGraphFilterOption_Y.Size = New System.Drawing.Size(50, 20)
        Me.optGraphFilterOption_Y.TabIndex = 0
        Me.optGraphFilterOption_Y.Text = "Yes"
        Me.optGraphFilterOption_Y.UseVisualStyleBackColor = True
        '
        'txtReportId
        '
        Me.txtReportId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReportId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportId.Location = New System.Drawing.Point(754, 128)
        Me.txtReportId.MaxLength = 5
        Me.txtReportId.Name = "txtReportId"
        Me.txtReportId.Size = New System.Drawing.Size(88, 22)
        Me.txtReportId.TabIndex = 269
        Me.txtReportId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdClose.Location = New System.Drawing.Point(208, 292)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(85, 31)
        Me.cmdClose.TabIndex = 12
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSave.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSave.Location = New System.Drawing.Point(111, 292)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(87, 31)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.TabIndex = 265
        Me.Label1.Text = "Report Code*"
        '
        'cmbPaperSize
        '
        Me.cmbPaperSize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPaperSize.FormattingEnabled = True
        Me.cmbPaperSize.Location = New System.Drawing.Point(110, 150)
        Me.cmbPaperSize.Name = "cmbPaperSize"
        Me.cmbPaperSize.Size = New System.Drawing.Size(149, 24)
        Me.cmbPaperSize.TabIndex = 8
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(34, 189)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 16)
        Me.Label23.TabIndex = 263
        Me.Label23.Text = "Orientation*"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label17, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPageMarginLeft, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPageMarginRight, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPageMarginTop, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPageMarginBottom, 3, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(111, 222)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(239, 58)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(4, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 27)
        Me.Label15.TabIndex = 109
        Me.Label15.Text = "Left"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(63, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 27)
        Me.Label16.TabIndex = 111
        Me.Label16.Text = "Right"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(122, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 27)
        Me.Label17.TabIndex = 113
        Me.Label17.Text = "Top"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(181, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 27)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Bottom"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPageMarginLeft
        '
        Me.txtPageMarginLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPageMarginLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPageMarginLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPageMarginLeft.Location = New System.Drawing.Point(4, 32)
        Me.txtPageMarginLeft.MaxLength = 3
        Me.txtPageMarginLeft.Name = "txtPageMarginLeft"
        Me.txtPageMarginLeft.Size = New System.Drawing.Size(52, 22)
        Me.txtPageMarginLeft.TabIndex = 0
        Me.txtPageMarginLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPageMarginRight
        '
        Me.txtPageMarginRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPageMarginRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPageMarginRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPageMarginRight.Location = New System.Drawing.Point(63, 32)
        Me.txtPageMarginRight.MaxLength = 3
        Me.txtPageMarginRight.Name = "txtPageMarginRight"
        Me.txtPageMarginRight.Size = New System.Drawing.Size(52, 22)
        Me.txtPageMarginRight.TabIndex = 1
        Me.txtPageMarginRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPageMarginTop
        '
        Me.txtPageMarginTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPageMarginTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPageMarginTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPageMarginTop.Location = New System.Drawing.Point(122, 32)
        Me.txtPageMarginTop.MaxLength = 3
        Me.txtPageMarginTop.Name = "txtPageMarginTop"
        Me.txtPageMarginTop.Size = New System.Drawing.Size(52, 22)
        Me.txtPageMarginTop.TabIndex = 2
        Me.txtPageMarginTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPageMarginBottom
        '
        Me.txtPageMarginBottom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPageMarginBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPageMarginBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPageMarginBottom.Location = New System.Drawing.Point(181, 32)
        Me.txtPageMarginBottom.MaxLength = 3
        Me.txtPageMarginBottom.Name = "txtPageMarginBottom"
        Me.txtPageMarginBottom.Size = New System.Drawing.Size(54, 22)
        Me.txtPageMarginBottom.TabIndex = 3
        Me.txtPageMarginBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 222)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 16)
        Me.Label14.TabIndex = 261
        Me.Label14.Text = "Page Margin*"
        '
        'txtReportSrNo
        '
        Me.txtReportSrNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReportSrNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportSrNo.Location = New System.Drawing.Point(534, 12)
        Me.txtReportSrNo.MaxLength = 5
        Me.txtReportSrNo.Name = "txtReportSrNo"
        Me.txtReportSrNo.Size = New System.Drawing.Size(88, 22)
        Me.txtReportSrNo.TabIndex = 1
        Me.txtReportSrNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(440, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 16)
        Me.Label6.TabIndex = 260
        Me.Label6.Text = "Report Sr No.*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(630, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.TabIndex = 259
        Me.Label10.Text = "Status"
        '
        'optNotactive
        '
        Me.optNotactive.AutoSize = True
        Me.optNotactive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optNotactive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNotactive.Location = New System.Drawing.Point(737, 13)
        Me.optNotactive.Name = "optNotactive"
        Me.optNotactive.Size = New System.Drawing.Size(87, 20)
        Me.optNotactive.TabIndex = 3
        Me.optNotactive.Text = "Not Active"
        Me.optNotactive.UseVisualStyleBackColor = True
        '
        'optActive
        '
        Me.optActive.AutoSize = True
        Me.optActive.Checked = True
        Me.optActive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.optActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optActive.Location = New System.Drawing.Point(676, 13)
        Me.optActive.Name = "optActive"
        Me.optActive.Size = New System.Drawing.Size(63, 20)
        Me.optActive.TabIndex = 2
        Me.optActive.TabStop = True
        Me.optActive.Text = "Active"
        Me.optActive.UseVisualStyleBackColor = True
        '
        'txtReportCode
        '
        Me.txtReportCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReportCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportCode.Location = New System.Drawing.Point(111, 80)
        Me.txtReportCode.MaxLength = 25
        Me.txtReportCode.Name = "txtReportCode"
        Me.txtReportCode.Size = New System.Drawing.Size(200, 22)
        Me.txtReportCode.TabIndex = 5
        '
        'cmbPaperOrientation
        '
        Me.cmbPaperOrientation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbPaperOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperOrientation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPaperOrientation.FormattingEnabled = True
        Me.cmbPaperOrientation.Location = New System.Drawing.Point(111, 186)
        Me.cmbPaperOrientation.Name = "cmbPaperOrientation"
        Me.cmbPaperOrientation.Size = New System.Drawing.Size(149, 24)
        Me.cmbPaperOrientation.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(33, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 16)
        Me.Label8.TabIndex = 258
        Me.Label8.Text = "Paper Size*"
        '
        'cmbReportType
        '
        Me.cmbReportType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReportType.FormattingEnabled = True
        Me.cmbReportType.Location = New System.Drawing.Point(111, 115)
        Me.cmbReportType.Name = "cmbReportType"
        Me.cmbReportType.Size = New System.Drawing.Size(149, 24)
        Me.cmbReportType.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(17, 118)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(89, 16)
        Me.Label19.TabIndex = 257
        Me.Label19.Text = "Report Type*"
        '
        'txtReportName
        '
        Me.txtReportName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReportName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportName.Location = New System.Drawing.Point(111, 12)
        Me.txtReportName.MaxLength = 50
        Me.txtReportName.Name = "txtReportName"
        Me.txtReportName.Size = New System.Drawing.Size(314, 22)
        Me.txtReportName.TabIndex = 0
        '
        'txtReportAlias
        '
        Me.txtReportAlias.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtReportAlias.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportAlias.Location = New System.Drawing.Point(111, 46)
        Me.txtReportAlias.MaxLength = 50
        Me.txtReportAlias.Name = "txtReportAlias"
        Me.txtReportAlias.Size = New System.Drawing.Size(314, 22)
        Me.txtReportAlias.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 16)
        Me.Label4.TabIndex = 255
        Me.Label4.Text = "Report Name*"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 16)
        Me.Label5.TabIndex = 256
        Me.Label5.Text = "Report Alias*"
        '
        'Timer1
        '
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'uc_Reports1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Name = "uc_Reports1"
        Me.Size = New System.Drawing.Size(964, 583)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tbReport.ResumeLayout(False)
        Me.tpUnit.ResumeLayout(False)
        Me.tpProduct.ResumeLayout(False)
        Me.tpESignature.ResumeLayout(False)
        Me.grpLevel3.ResumeLayout(False)
        Me.grpLevel3.PerformLayout()
        Me.grpLevel2.ResumeLayout(False)
        Me.grpLevel2.PerformLayout()
        Me.grpLevel1.ResumeLayout(False)
        Me.grpLevel1.PerformLayout()
        Me.pnlLevel.ResumeLayout(False)
        Me.pnlLevel.PerformLayout()
        Me.pnlGraphFilter.ResumeLayout(False)
        Me.pnlGraphFilter.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmbPaperSize As ComboBox
    Friend WithEvents Label23 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtPageMarginLeft As TextBox
    Friend WithEvents txtPageMarginRight As TextBox
    Friend WithEvents txtPageMarginTop As TextBox
    Friend WithEvents txtPageMarginBottom As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtReportSrNo As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents optNotactive As RadioButton
    Friend WithEvents optActive As RadioButton
    Friend WithEvents txtReportCode As TextBox
    Friend WithEvents cmbPaperOrientation As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbReportType As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents txtReportName As TextBox
    Friend WithEvents txtReportAlias As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdClose As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents txtReportId As TextBox
    Friend WithEvents pnlGraphFilter As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents optGraphFilterOption_N As RadioButton
    Friend WithEvents optGraphFilterOption_Y As RadioButton
    Friend WithEvents tbReport As TabControl
    Friend WithEvents tpUnit As TabPage
    Friend WithEvents chkUnit As CheckedListBox
    Friend WithEvents tpProduct As TabPage
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblUnit As Label
    Friend WithEvents optUnitNo As RadioButton
    Friend WithEvents optUnitYes As RadioButton
    Friend WithEvents chkProducts As CheckedListBox
    Friend WithEvents tpESignature As TabPage
    Friend WithEvents pnlLevel As Panel
    Friend WithEvents cmbValidateESiganture As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents lblGroup As Label
    Friend WithEvents cmbESignatureLevel As ComboBox
    Friend WithEvents grpLevel1 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtEsignatureGroupLabel1 As TextBox
    Friend WithEvents txtEsignatureGroup1 As TextBox
    Friend WithEvents grpLevel2 As GroupBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtEsignatureGroupLabel2 As TextBox
    Friend WithEvents txtEsignatureGroup2 As TextBox
    Friend WithEvents grpLevel3 As GroupBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents txtEsignatureGroupLabel3 As TextBox
    Friend WithEvents txtEsignatureGroup3 As TextBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
