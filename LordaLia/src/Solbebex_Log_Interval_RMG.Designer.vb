<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Solbebex_Log_Interval_RMG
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Solbebex_Log_Interval_RMG))
        Me.grdCustomParameter = New System.Windows.Forms.DataGridView()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnGetProcess = New System.Windows.Forms.Button()
        Me.pnlWait = New System.Windows.Forms.Panel()
        Me.Marque = New System.Windows.Forms.ProgressBar()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.tmrLoad = New System.Windows.Forms.Timer(Me.components)
        CType(Me.grdCustomParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWait.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdCustomParameter
        '
        Me.grdCustomParameter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCustomParameter.Location = New System.Drawing.Point(10, 81)
        Me.grdCustomParameter.Margin = New System.Windows.Forms.Padding(2)
        Me.grdCustomParameter.Name = "grdCustomParameter"
        Me.grdCustomParameter.RowTemplate.Height = 24
        Me.grdCustomParameter.Size = New System.Drawing.Size(542, 267)
        Me.grdCustomParameter.TabIndex = 0
        '
        'btnUpdate
        '
        Me.btnUpdate.BackColor = System.Drawing.Color.Transparent
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.Color.Black
        Me.btnUpdate.Image = CType(resources.GetObject("btnUpdate.Image"), System.Drawing.Image)
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUpdate.Location = New System.Drawing.Point(375, 27)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(74, 49)
        Me.btnUpdate.TabIndex = 4
        Me.btnUpdate.Text = "&Update"
        Me.btnUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnUpdate.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(478, 27)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 49)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnGetProcess
        '
        Me.btnGetProcess.AutoSize = True
        Me.btnGetProcess.BackColor = System.Drawing.Color.Transparent
        Me.btnGetProcess.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetProcess.FlatAppearance.BorderSize = 0
        Me.btnGetProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetProcess.ForeColor = System.Drawing.Color.Black
        Me.btnGetProcess.Image = CType(resources.GetObject("btnGetProcess.Image"), System.Drawing.Image)
        Me.btnGetProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGetProcess.Location = New System.Drawing.Point(32, 27)
        Me.btnGetProcess.Name = "btnGetProcess"
        Me.btnGetProcess.Size = New System.Drawing.Size(143, 49)
        Me.btnGetProcess.TabIndex = 6
        Me.btnGetProcess.Text = " Get Process "
        Me.btnGetProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGetProcess.UseVisualStyleBackColor = False
        Me.btnGetProcess.Visible = False
        '
        'pnlWait
        '
        Me.pnlWait.BackColor = System.Drawing.Color.Transparent
        Me.pnlWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlWait.Controls.Add(Me.Marque)
        Me.pnlWait.Controls.Add(Me.MessageLabel)
        Me.pnlWait.Location = New System.Drawing.Point(42, 187)
        Me.pnlWait.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(488, 69)
        Me.pnlWait.TabIndex = 7
        Me.pnlWait.Visible = False
        '
        'Marque
        '
        Me.Marque.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Marque.Location = New System.Drawing.Point(8, 50)
        Me.Marque.MarqueeAnimationSpeed = 1
        Me.Marque.Name = "Marque"
        Me.Marque.Size = New System.Drawing.Size(425, 12)
        Me.Marque.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.Marque.TabIndex = 5
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.Location = New System.Drawing.Point(8, 15)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(425, 23)
        Me.MessageLabel.TabIndex = 4
        Me.MessageLabel.Text = "Please wait ..."
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tmrLoad
        '
        '
        'Solbebex_Log_Interval_RMG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.btnGetProcess)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.grdCustomParameter)
        Me.Controls.Add(Me.pnlWait)
        Me.Name = "Solbebex_Log_Interval_RMG"
        Me.Size = New System.Drawing.Size(840, 490)
        CType(Me.grdCustomParameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWait.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdCustomParameter As System.Windows.Forms.DataGridView
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnGetProcess As System.Windows.Forms.Button
    Friend WithEvents pnlWait As System.Windows.Forms.Panel
    Private WithEvents Marque As System.Windows.Forms.ProgressBar
    Public WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
End Class
