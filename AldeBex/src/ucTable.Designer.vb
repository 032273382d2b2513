<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucTable
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTable))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRows = New System.Windows.Forms.NumericUpDown()
        Me.txtColumns = New System.Windows.Forms.NumericUpDown()
        Me.cmdTable = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.txtRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.cmdTable)
        Me.Panel1.Controls.Add(Me.txtColumns)
        Me.Panel1.Controls.Add(Me.txtRows)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(13, 13)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(310, 174)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 20)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Total Rows"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 66)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 20)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "Total Columns"
        '
        'txtRows
        '
        Me.txtRows.Location = New System.Drawing.Point(153, 18)
        Me.txtRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtRows.Name = "txtRows"
        Me.txtRows.Size = New System.Drawing.Size(120, 22)
        Me.txtRows.TabIndex = 54
        Me.txtRows.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtColumns
        '
        Me.txtColumns.Location = New System.Drawing.Point(153, 64)
        Me.txtColumns.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.txtColumns.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtColumns.Name = "txtColumns"
        Me.txtColumns.Size = New System.Drawing.Size(120, 22)
        Me.txtColumns.TabIndex = 55
        Me.txtColumns.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmdTable
        '
        Me.cmdTable.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdTable.FlatAppearance.BorderSize = 0
        Me.cmdTable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTable.Image = CType(resources.GetObject("cmdTable.Image"), System.Drawing.Image)
        Me.cmdTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTable.Location = New System.Drawing.Point(13, 116)
        Me.cmdTable.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdTable.Name = "cmdTable"
        Me.cmdTable.Size = New System.Drawing.Size(145, 38)
        Me.cmdTable.TabIndex = 212
        Me.cmdTable.Text = "Add Table"
        Me.cmdTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdTable.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Black
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(166, 116)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(121, 38)
        Me.cmdClose.TabIndex = 213
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'ucTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucTable"
        Me.Size = New System.Drawing.Size(335, 198)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtColumns As NumericUpDown
    Friend WithEvents txtRows As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdTable As Button
    Friend WithEvents cmdClose As Button
End Class
