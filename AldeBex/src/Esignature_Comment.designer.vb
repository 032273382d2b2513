<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Esignature_Comment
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Esignature_Comment))
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblFormName = New System.Windows.Forms.Label()
        Me.pnlEsignaturecmnt = New System.Windows.Forms.Panel()
        Me.txtRecordId = New System.Windows.Forms.TextBox()
        Me.chkEsignatureGrp = New System.Windows.Forms.CheckedListBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblESignatureAlert = New System.Windows.Forms.Label()
        Me.pnlEsignaturecmnt.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(6, 72)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1009, 1)
        Me.Label21.TabIndex = 94
        Me.Label21.Text = "Label21"
        '
        'lblFormName
        '
        Me.lblFormName.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormName.Location = New System.Drawing.Point(12, 9)
        Me.lblFormName.Name = "lblFormName"
        Me.lblFormName.Size = New System.Drawing.Size(387, 57)
        Me.lblFormName.TabIndex = 93
        Me.lblFormName.Text = "Tag Path*"
        Me.lblFormName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlEsignaturecmnt
        '
        Me.pnlEsignaturecmnt.Controls.Add(Me.lblESignatureAlert)
        Me.pnlEsignaturecmnt.Controls.Add(Me.txtRecordId)
        Me.pnlEsignaturecmnt.Controls.Add(Me.chkEsignatureGrp)
        Me.pnlEsignaturecmnt.Controls.Add(Me.txtComment)
        Me.pnlEsignaturecmnt.Controls.Add(Me.Label4)
        Me.pnlEsignaturecmnt.Controls.Add(Me.Label3)
        Me.pnlEsignaturecmnt.Location = New System.Drawing.Point(4, 79)
        Me.pnlEsignaturecmnt.Name = "pnlEsignaturecmnt"
        Me.pnlEsignaturecmnt.Size = New System.Drawing.Size(958, 281)
        Me.pnlEsignaturecmnt.TabIndex = 0
        '
        'txtRecordId
        '
        Me.txtRecordId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtRecordId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecordId.Location = New System.Drawing.Point(456, 119)
        Me.txtRecordId.Name = "txtRecordId"
        Me.txtRecordId.Size = New System.Drawing.Size(47, 22)
        Me.txtRecordId.TabIndex = 108
        Me.txtRecordId.Visible = False
        '
        'chkEsignatureGrp
        '
        Me.chkEsignatureGrp.FormattingEnabled = True
        Me.chkEsignatureGrp.Location = New System.Drawing.Point(133, 118)
        Me.chkEsignatureGrp.Name = "chkEsignatureGrp"
        Me.chkEsignatureGrp.Size = New System.Drawing.Size(277, 94)
        Me.chkEsignatureGrp.TabIndex = 104
        '
        'txtComment
        '
        Me.txtComment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtComment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComment.Location = New System.Drawing.Point(133, 3)
        Me.txtComment.MaxLength = 500000
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(777, 83)
        Me.txtComment.TabIndex = 103
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 16)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "Esignature Group"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(50, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 99
        Me.Label3.Text = "Comment*"
        '
        'lblESignatureAlert
        '
        Me.lblESignatureAlert.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblESignatureAlert.ForeColor = System.Drawing.Color.Red
        Me.lblESignatureAlert.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.lblESignatureAlert.Location = New System.Drawing.Point(5, 255)
        Me.lblESignatureAlert.Name = "lblESignatureAlert"
        Me.lblESignatureAlert.Size = New System.Drawing.Size(620, 16)
        Me.lblESignatureAlert.TabIndex = 109
        Me.lblESignatureAlert.Text = "E-SIGNATURE MODULE IS NOT ACTIVATED"
        Me.lblESignatureAlert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblESignatureAlert.Visible = False
        '
        'Esignature_Comment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(962, 372)
        Me.Controls.Add(Me.pnlEsignaturecmnt)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.lblFormName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Esignature_Comment"
        Me.Text = "ESIGNATURE COMMENT"
        Me.pnlEsignaturecmnt.ResumeLayout(False)
        Me.pnlEsignaturecmnt.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label21 As Label
    Friend WithEvents lblFormName As Label
    Friend WithEvents pnlEsignaturecmnt As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents txtComment As TextBox
    Friend WithEvents chkEsignatureGrp As CheckedListBox
    Friend WithEvents txtRecordId As TextBox
    Friend WithEvents lblESignatureAlert As Label
End Class
