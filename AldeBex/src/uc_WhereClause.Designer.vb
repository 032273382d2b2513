<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_WhereClause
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uc_WhereClause))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbFieldType1 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketO1 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketC5 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketC4 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketC3 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketC2 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketC1 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketO5 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketO4 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketO3 = New System.Windows.Forms.ComboBox()
        Me.cmbBarcketO2 = New System.Windows.Forms.ComboBox()
        Me.cmdWhereCondition5 = New System.Windows.Forms.Button()
        Me.cmdWhereCondition4 = New System.Windows.Forms.Button()
        Me.cmdWhereCondition3 = New System.Windows.Forms.Button()
        Me.cmdWhereCondition2 = New System.Windows.Forms.Button()
        Me.cmdWhereCondition1 = New System.Windows.Forms.Button()
        Me.cmbCondition5 = New System.Windows.Forms.ComboBox()
        Me.cmbCondition4 = New System.Windows.Forms.ComboBox()
        Me.cmbCondition3 = New System.Windows.Forms.ComboBox()
        Me.cmbCondition2 = New System.Windows.Forms.ComboBox()
        Me.cmbCondition1 = New System.Windows.Forms.ComboBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.txtWhereFieldValue1 = New System.Windows.Forms.TextBox()
        Me.cmbField1 = New System.Windows.Forms.ComboBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.cmbFieldType5 = New System.Windows.Forms.ComboBox()
        Me.cmbFieldType4 = New System.Windows.Forms.ComboBox()
        Me.cmbFieldType3 = New System.Windows.Forms.ComboBox()
        Me.txtWhereFieldValue5 = New System.Windows.Forms.TextBox()
        Me.cmbField5 = New System.Windows.Forms.ComboBox()
        Me.txtWhereFieldValue4 = New System.Windows.Forms.TextBox()
        Me.cmbField4 = New System.Windows.Forms.ComboBox()
        Me.txtWhereFieldValue3 = New System.Windows.Forms.TextBox()
        Me.cmbField3 = New System.Windows.Forms.ComboBox()
        Me.txtWhereFieldValue2 = New System.Windows.Forms.TextBox()
        Me.cmbField2 = New System.Windows.Forms.ComboBox()
        Me.cmbFieldType2 = New System.Windows.Forms.ComboBox()
        Me.txtTableId = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmbFieldType1)
        Me.Panel1.Controls.Add(Me.cmbBarcketO1)
        Me.Panel1.Controls.Add(Me.cmbBarcketC5)
        Me.Panel1.Controls.Add(Me.cmbBarcketC4)
        Me.Panel1.Controls.Add(Me.cmbBarcketC3)
        Me.Panel1.Controls.Add(Me.cmbBarcketC2)
        Me.Panel1.Controls.Add(Me.cmbBarcketC1)
        Me.Panel1.Controls.Add(Me.cmbBarcketO5)
        Me.Panel1.Controls.Add(Me.cmbBarcketO4)
        Me.Panel1.Controls.Add(Me.cmbBarcketO3)
        Me.Panel1.Controls.Add(Me.cmbBarcketO2)
        Me.Panel1.Controls.Add(Me.cmdWhereCondition5)
        Me.Panel1.Controls.Add(Me.cmdWhereCondition4)
        Me.Panel1.Controls.Add(Me.cmdWhereCondition3)
        Me.Panel1.Controls.Add(Me.cmdWhereCondition2)
        Me.Panel1.Controls.Add(Me.cmdWhereCondition1)
        Me.Panel1.Controls.Add(Me.cmbCondition5)
        Me.Panel1.Controls.Add(Me.cmbCondition4)
        Me.Panel1.Controls.Add(Me.cmbCondition3)
        Me.Panel1.Controls.Add(Me.cmbCondition2)
        Me.Panel1.Controls.Add(Me.cmbCondition1)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.txtWhereFieldValue1)
        Me.Panel1.Controls.Add(Me.cmbField1)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.cmbFieldType5)
        Me.Panel1.Controls.Add(Me.cmbFieldType4)
        Me.Panel1.Controls.Add(Me.cmbFieldType3)
        Me.Panel1.Controls.Add(Me.txtWhereFieldValue5)
        Me.Panel1.Controls.Add(Me.cmbField5)
        Me.Panel1.Controls.Add(Me.txtWhereFieldValue4)
        Me.Panel1.Controls.Add(Me.cmbField4)
        Me.Panel1.Controls.Add(Me.txtWhereFieldValue3)
        Me.Panel1.Controls.Add(Me.cmbField3)
        Me.Panel1.Controls.Add(Me.txtWhereFieldValue2)
        Me.Panel1.Controls.Add(Me.cmbField2)
        Me.Panel1.Controls.Add(Me.cmbFieldType2)
        Me.Panel1.Controls.Add(Me.txtTableId)
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Location = New System.Drawing.Point(3, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1257, 460)
        Me.Panel1.TabIndex = 0
        '
        'cmbFieldType1
        '
        Me.cmbFieldType1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldType1.FormattingEnabled = True
        Me.cmbFieldType1.Items.AddRange(New Object() {"", "Where", "And", "Or"})
        Me.cmbFieldType1.Location = New System.Drawing.Point(13, 89)
        Me.cmbFieldType1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFieldType1.Name = "cmbFieldType1"
        Me.cmbFieldType1.Size = New System.Drawing.Size(76, 28)
        Me.cmbFieldType1.TabIndex = 0
        '
        'cmbBarcketO1
        '
        Me.cmbBarcketO1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketO1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketO1.FormattingEnabled = True
        Me.cmbBarcketO1.Items.AddRange(New Object() {"", "("})
        Me.cmbBarcketO1.Location = New System.Drawing.Point(94, 89)
        Me.cmbBarcketO1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketO1.Name = "cmbBarcketO1"
        Me.cmbBarcketO1.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketO1.TabIndex = 1
        '
        'cmbBarcketC5
        '
        Me.cmbBarcketC5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketC5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketC5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketC5.FormattingEnabled = True
        Me.cmbBarcketC5.Items.AddRange(New Object() {"", ")"})
        Me.cmbBarcketC5.Location = New System.Drawing.Point(1120, 300)
        Me.cmbBarcketC5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketC5.Name = "cmbBarcketC5"
        Me.cmbBarcketC5.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketC5.TabIndex = 30
        '
        'cmbBarcketC4
        '
        Me.cmbBarcketC4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketC4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketC4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketC4.FormattingEnabled = True
        Me.cmbBarcketC4.Items.AddRange(New Object() {"", ")"})
        Me.cmbBarcketC4.Location = New System.Drawing.Point(1120, 247)
        Me.cmbBarcketC4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketC4.Name = "cmbBarcketC4"
        Me.cmbBarcketC4.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketC4.TabIndex = 24
        '
        'cmbBarcketC3
        '
        Me.cmbBarcketC3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketC3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketC3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketC3.FormattingEnabled = True
        Me.cmbBarcketC3.Items.AddRange(New Object() {"", ")"})
        Me.cmbBarcketC3.Location = New System.Drawing.Point(1120, 192)
        Me.cmbBarcketC3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketC3.Name = "cmbBarcketC3"
        Me.cmbBarcketC3.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketC3.TabIndex = 18
        '
        'cmbBarcketC2
        '
        Me.cmbBarcketC2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketC2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketC2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketC2.FormattingEnabled = True
        Me.cmbBarcketC2.Items.AddRange(New Object() {"", ")"})
        Me.cmbBarcketC2.Location = New System.Drawing.Point(1120, 139)
        Me.cmbBarcketC2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketC2.Name = "cmbBarcketC2"
        Me.cmbBarcketC2.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketC2.TabIndex = 12
        '
        'cmbBarcketC1
        '
        Me.cmbBarcketC1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketC1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketC1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketC1.FormattingEnabled = True
        Me.cmbBarcketC1.Items.AddRange(New Object() {"", ")"})
        Me.cmbBarcketC1.Location = New System.Drawing.Point(1120, 89)
        Me.cmbBarcketC1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketC1.Name = "cmbBarcketC1"
        Me.cmbBarcketC1.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketC1.TabIndex = 6
        '
        'cmbBarcketO5
        '
        Me.cmbBarcketO5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketO5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketO5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketO5.FormattingEnabled = True
        Me.cmbBarcketO5.Items.AddRange(New Object() {"", "("})
        Me.cmbBarcketO5.Location = New System.Drawing.Point(97, 299)
        Me.cmbBarcketO5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketO5.Name = "cmbBarcketO5"
        Me.cmbBarcketO5.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketO5.TabIndex = 26
        '
        'cmbBarcketO4
        '
        Me.cmbBarcketO4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketO4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketO4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketO4.FormattingEnabled = True
        Me.cmbBarcketO4.Items.AddRange(New Object() {"", "("})
        Me.cmbBarcketO4.Location = New System.Drawing.Point(97, 245)
        Me.cmbBarcketO4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketO4.Name = "cmbBarcketO4"
        Me.cmbBarcketO4.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketO4.TabIndex = 20
        '
        'cmbBarcketO3
        '
        Me.cmbBarcketO3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketO3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketO3.FormattingEnabled = True
        Me.cmbBarcketO3.Items.AddRange(New Object() {"", "("})
        Me.cmbBarcketO3.Location = New System.Drawing.Point(94, 194)
        Me.cmbBarcketO3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketO3.Name = "cmbBarcketO3"
        Me.cmbBarcketO3.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketO3.TabIndex = 14
        '
        'cmbBarcketO2
        '
        Me.cmbBarcketO2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbBarcketO2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBarcketO2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBarcketO2.FormattingEnabled = True
        Me.cmbBarcketO2.Items.AddRange(New Object() {"", "("})
        Me.cmbBarcketO2.Location = New System.Drawing.Point(94, 141)
        Me.cmbBarcketO2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBarcketO2.Name = "cmbBarcketO2"
        Me.cmbBarcketO2.Size = New System.Drawing.Size(43, 28)
        Me.cmbBarcketO2.TabIndex = 8
        '
        'cmdWhereCondition5
        '
        Me.cmdWhereCondition5.BackColor = System.Drawing.Color.Transparent
        Me.cmdWhereCondition5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdWhereCondition5.FlatAppearance.BorderSize = 0
        Me.cmdWhereCondition5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhereCondition5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhereCondition5.ForeColor = System.Drawing.Color.Black
        Me.cmdWhereCondition5.Image = CType(resources.GetObject("cmdWhereCondition5.Image"), System.Drawing.Image)
        Me.cmdWhereCondition5.Location = New System.Drawing.Point(1201, 289)
        Me.cmdWhereCondition5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWhereCondition5.Name = "cmdWhereCondition5"
        Me.cmdWhereCondition5.Size = New System.Drawing.Size(39, 48)
        Me.cmdWhereCondition5.TabIndex = 309
        Me.cmdWhereCondition5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhereCondition5.UseVisualStyleBackColor = False
        '
        'cmdWhereCondition4
        '
        Me.cmdWhereCondition4.BackColor = System.Drawing.Color.Transparent
        Me.cmdWhereCondition4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdWhereCondition4.FlatAppearance.BorderSize = 0
        Me.cmdWhereCondition4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhereCondition4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhereCondition4.ForeColor = System.Drawing.Color.Black
        Me.cmdWhereCondition4.Image = CType(resources.GetObject("cmdWhereCondition4.Image"), System.Drawing.Image)
        Me.cmdWhereCondition4.Location = New System.Drawing.Point(1201, 236)
        Me.cmdWhereCondition4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWhereCondition4.Name = "cmdWhereCondition4"
        Me.cmdWhereCondition4.Size = New System.Drawing.Size(39, 48)
        Me.cmdWhereCondition4.TabIndex = 301
        Me.cmdWhereCondition4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhereCondition4.UseVisualStyleBackColor = False
        '
        'cmdWhereCondition3
        '
        Me.cmdWhereCondition3.BackColor = System.Drawing.Color.Transparent
        Me.cmdWhereCondition3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdWhereCondition3.FlatAppearance.BorderSize = 0
        Me.cmdWhereCondition3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhereCondition3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhereCondition3.ForeColor = System.Drawing.Color.Black
        Me.cmdWhereCondition3.Image = CType(resources.GetObject("cmdWhereCondition3.Image"), System.Drawing.Image)
        Me.cmdWhereCondition3.Location = New System.Drawing.Point(1201, 183)
        Me.cmdWhereCondition3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWhereCondition3.Name = "cmdWhereCondition3"
        Me.cmdWhereCondition3.Size = New System.Drawing.Size(39, 48)
        Me.cmdWhereCondition3.TabIndex = 293
        Me.cmdWhereCondition3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhereCondition3.UseVisualStyleBackColor = False
        '
        'cmdWhereCondition2
        '
        Me.cmdWhereCondition2.BackColor = System.Drawing.Color.Transparent
        Me.cmdWhereCondition2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdWhereCondition2.FlatAppearance.BorderSize = 0
        Me.cmdWhereCondition2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhereCondition2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhereCondition2.ForeColor = System.Drawing.Color.Black
        Me.cmdWhereCondition2.Image = CType(resources.GetObject("cmdWhereCondition2.Image"), System.Drawing.Image)
        Me.cmdWhereCondition2.Location = New System.Drawing.Point(1201, 130)
        Me.cmdWhereCondition2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWhereCondition2.Name = "cmdWhereCondition2"
        Me.cmdWhereCondition2.Size = New System.Drawing.Size(39, 48)
        Me.cmdWhereCondition2.TabIndex = 285
        Me.cmdWhereCondition2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhereCondition2.UseVisualStyleBackColor = False
        '
        'cmdWhereCondition1
        '
        Me.cmdWhereCondition1.BackColor = System.Drawing.Color.Transparent
        Me.cmdWhereCondition1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdWhereCondition1.FlatAppearance.BorderSize = 0
        Me.cmdWhereCondition1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWhereCondition1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWhereCondition1.ForeColor = System.Drawing.Color.Black
        Me.cmdWhereCondition1.Image = CType(resources.GetObject("cmdWhereCondition1.Image"), System.Drawing.Image)
        Me.cmdWhereCondition1.Location = New System.Drawing.Point(1201, 79)
        Me.cmdWhereCondition1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdWhereCondition1.Name = "cmdWhereCondition1"
        Me.cmdWhereCondition1.Size = New System.Drawing.Size(39, 48)
        Me.cmdWhereCondition1.TabIndex = 277
        Me.cmdWhereCondition1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdWhereCondition1.UseVisualStyleBackColor = False
        '
        'cmbCondition5
        '
        Me.cmbCondition5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition5.FormattingEnabled = True
        Me.cmbCondition5.Items.AddRange(New Object() {"", "=", "<>", ">", "<", "in", "not in", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition5.Location = New System.Drawing.Point(430, 299)
        Me.cmbCondition5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCondition5.Name = "cmbCondition5"
        Me.cmbCondition5.Size = New System.Drawing.Size(105, 28)
        Me.cmbCondition5.TabIndex = 28
        '
        'cmbCondition4
        '
        Me.cmbCondition4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition4.FormattingEnabled = True
        Me.cmbCondition4.Items.AddRange(New Object() {"", "=", "<>", ">", "<", "in", "not in", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition4.Location = New System.Drawing.Point(429, 246)
        Me.cmbCondition4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCondition4.Name = "cmbCondition4"
        Me.cmbCondition4.Size = New System.Drawing.Size(105, 28)
        Me.cmbCondition4.TabIndex = 22
        '
        'cmbCondition3
        '
        Me.cmbCondition3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition3.FormattingEnabled = True
        Me.cmbCondition3.Items.AddRange(New Object() {"", "=", "<>", ">", "<", "in", "not in", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition3.Location = New System.Drawing.Point(428, 193)
        Me.cmbCondition3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCondition3.Name = "cmbCondition3"
        Me.cmbCondition3.Size = New System.Drawing.Size(105, 28)
        Me.cmbCondition3.TabIndex = 16
        '
        'cmbCondition2
        '
        Me.cmbCondition2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition2.FormattingEnabled = True
        Me.cmbCondition2.Items.AddRange(New Object() {"", "=", "<>", ">", "<", "in", "not in", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition2.Location = New System.Drawing.Point(428, 140)
        Me.cmbCondition2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCondition2.Name = "cmbCondition2"
        Me.cmbCondition2.Size = New System.Drawing.Size(105, 28)
        Me.cmbCondition2.TabIndex = 10
        '
        'cmbCondition1
        '
        Me.cmbCondition1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCondition1.FormattingEnabled = True
        Me.cmbCondition1.Items.AddRange(New Object() {"", "=", "<>", ">", "<", "in", "not in", "%like", "like%", "%like%", "%not like", "not like%", "%not like%"})
        Me.cmbCondition1.Location = New System.Drawing.Point(429, 89)
        Me.cmbCondition1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCondition1.Name = "cmbCondition1"
        Me.cmbCondition1.Size = New System.Drawing.Size(105, 28)
        Me.cmbCondition1.TabIndex = 4
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Transparent
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Black
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(1172, 90)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(32, 26)
        Me.Button7.TabIndex = 276
        Me.Button7.UseVisualStyleBackColor = False
        '
        'txtWhereFieldValue1
        '
        Me.txtWhereFieldValue1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtWhereFieldValue1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWhereFieldValue1.Location = New System.Drawing.Point(542, 79)
        Me.txtWhereFieldValue1.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWhereFieldValue1.Multiline = True
        Me.txtWhereFieldValue1.Name = "txtWhereFieldValue1"
        Me.txtWhereFieldValue1.Size = New System.Drawing.Size(571, 48)
        Me.txtWhereFieldValue1.TabIndex = 5
        '
        'cmbField1
        '
        Me.cmbField1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField1.FormattingEnabled = True
        Me.cmbField1.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField1.Location = New System.Drawing.Point(148, 89)
        Me.cmbField1.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField1.Name = "cmbField1"
        Me.cmbField1.Size = New System.Drawing.Size(273, 28)
        Me.cmbField1.TabIndex = 2
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(1172, 300)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(32, 26)
        Me.Button5.TabIndex = 308
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Black
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(1172, 247)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(32, 26)
        Me.Button4.TabIndex = 300
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(1172, 194)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(32, 26)
        Me.Button3.TabIndex = 292
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.FlatAppearance.BorderSize = 0
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(1172, 141)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(32, 26)
        Me.Button6.TabIndex = 284
        Me.Button6.UseVisualStyleBackColor = False
        '
        'cmbFieldType5
        '
        Me.cmbFieldType5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldType5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldType5.FormattingEnabled = True
        Me.cmbFieldType5.Items.AddRange(New Object() {"", "And", "Or"})
        Me.cmbFieldType5.Location = New System.Drawing.Point(13, 299)
        Me.cmbFieldType5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFieldType5.Name = "cmbFieldType5"
        Me.cmbFieldType5.Size = New System.Drawing.Size(76, 28)
        Me.cmbFieldType5.TabIndex = 25
        '
        'cmbFieldType4
        '
        Me.cmbFieldType4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldType4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldType4.FormattingEnabled = True
        Me.cmbFieldType4.Items.AddRange(New Object() {"", "And", "Or"})
        Me.cmbFieldType4.Location = New System.Drawing.Point(13, 246)
        Me.cmbFieldType4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFieldType4.Name = "cmbFieldType4"
        Me.cmbFieldType4.Size = New System.Drawing.Size(76, 28)
        Me.cmbFieldType4.TabIndex = 19
        '
        'cmbFieldType3
        '
        Me.cmbFieldType3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldType3.FormattingEnabled = True
        Me.cmbFieldType3.Items.AddRange(New Object() {"", "And", "Or"})
        Me.cmbFieldType3.Location = New System.Drawing.Point(13, 193)
        Me.cmbFieldType3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFieldType3.Name = "cmbFieldType3"
        Me.cmbFieldType3.Size = New System.Drawing.Size(76, 28)
        Me.cmbFieldType3.TabIndex = 13
        '
        'txtWhereFieldValue5
        '
        Me.txtWhereFieldValue5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtWhereFieldValue5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWhereFieldValue5.Location = New System.Drawing.Point(542, 288)
        Me.txtWhereFieldValue5.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWhereFieldValue5.Multiline = True
        Me.txtWhereFieldValue5.Name = "txtWhereFieldValue5"
        Me.txtWhereFieldValue5.Size = New System.Drawing.Size(571, 51)
        Me.txtWhereFieldValue5.TabIndex = 29
        '
        'cmbField5
        '
        Me.cmbField5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField5.FormattingEnabled = True
        Me.cmbField5.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField5.Location = New System.Drawing.Point(148, 299)
        Me.cmbField5.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField5.Name = "cmbField5"
        Me.cmbField5.Size = New System.Drawing.Size(273, 28)
        Me.cmbField5.TabIndex = 27
        '
        'txtWhereFieldValue4
        '
        Me.txtWhereFieldValue4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtWhereFieldValue4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWhereFieldValue4.Location = New System.Drawing.Point(542, 235)
        Me.txtWhereFieldValue4.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWhereFieldValue4.Multiline = True
        Me.txtWhereFieldValue4.Name = "txtWhereFieldValue4"
        Me.txtWhereFieldValue4.Size = New System.Drawing.Size(571, 51)
        Me.txtWhereFieldValue4.TabIndex = 23
        '
        'cmbField4
        '
        Me.cmbField4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField4.FormattingEnabled = True
        Me.cmbField4.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField4.Location = New System.Drawing.Point(148, 246)
        Me.cmbField4.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField4.Name = "cmbField4"
        Me.cmbField4.Size = New System.Drawing.Size(273, 28)
        Me.cmbField4.TabIndex = 21
        '
        'txtWhereFieldValue3
        '
        Me.txtWhereFieldValue3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtWhereFieldValue3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWhereFieldValue3.Location = New System.Drawing.Point(542, 182)
        Me.txtWhereFieldValue3.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWhereFieldValue3.Multiline = True
        Me.txtWhereFieldValue3.Name = "txtWhereFieldValue3"
        Me.txtWhereFieldValue3.Size = New System.Drawing.Size(571, 51)
        Me.txtWhereFieldValue3.TabIndex = 17
        '
        'cmbField3
        '
        Me.cmbField3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField3.FormattingEnabled = True
        Me.cmbField3.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField3.Location = New System.Drawing.Point(148, 193)
        Me.cmbField3.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField3.Name = "cmbField3"
        Me.cmbField3.Size = New System.Drawing.Size(273, 28)
        Me.cmbField3.TabIndex = 15
        '
        'txtWhereFieldValue2
        '
        Me.txtWhereFieldValue2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtWhereFieldValue2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWhereFieldValue2.Location = New System.Drawing.Point(542, 129)
        Me.txtWhereFieldValue2.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWhereFieldValue2.Multiline = True
        Me.txtWhereFieldValue2.Name = "txtWhereFieldValue2"
        Me.txtWhereFieldValue2.Size = New System.Drawing.Size(571, 51)
        Me.txtWhereFieldValue2.TabIndex = 11
        '
        'cmbField2
        '
        Me.cmbField2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbField2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbField2.FormattingEnabled = True
        Me.cmbField2.Items.AddRange(New Object() {"Select Field", "Category", "Id"})
        Me.cmbField2.Location = New System.Drawing.Point(148, 140)
        Me.cmbField2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbField2.Name = "cmbField2"
        Me.cmbField2.Size = New System.Drawing.Size(273, 28)
        Me.cmbField2.TabIndex = 9
        '
        'cmbFieldType2
        '
        Me.cmbFieldType2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldType2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFieldType2.FormattingEnabled = True
        Me.cmbFieldType2.Items.AddRange(New Object() {"", "And", "Or"})
        Me.cmbFieldType2.Location = New System.Drawing.Point(13, 140)
        Me.cmbFieldType2.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbFieldType2.Name = "cmbFieldType2"
        Me.cmbFieldType2.Size = New System.Drawing.Size(76, 28)
        Me.cmbFieldType2.TabIndex = 7
        '
        'txtTableId
        '
        Me.txtTableId.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtTableId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTableId.Location = New System.Drawing.Point(1116, 421)
        Me.txtTableId.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTableId.MaxLength = 5
        Me.txtTableId.Name = "txtTableId"
        Me.txtTableId.Size = New System.Drawing.Size(116, 26)
        Me.txtTableId.TabIndex = 269
        Me.txtTableId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTableId.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmdClose.Location = New System.Drawing.Point(566, 357)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(113, 38)
        Me.cmdClose.TabIndex = 32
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
        Me.btnSave.Location = New System.Drawing.Point(442, 356)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(116, 38)
        Me.btnSave.TabIndex = 31
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        '
        'uc_WhereClause
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "uc_WhereClause"
        Me.Size = New System.Drawing.Size(1273, 527)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtTableId As System.Windows.Forms.TextBox
    Friend WithEvents cmbBarcketO1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketC5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketC4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketC3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketC2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketC1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketO5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketO4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketO3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBarcketO2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdWhereCondition5 As System.Windows.Forms.Button
    Friend WithEvents cmdWhereCondition4 As System.Windows.Forms.Button
    Friend WithEvents cmdWhereCondition3 As System.Windows.Forms.Button
    Friend WithEvents cmdWhereCondition2 As System.Windows.Forms.Button
    Friend WithEvents cmdWhereCondition1 As System.Windows.Forms.Button
    Friend WithEvents cmbCondition5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtWhereFieldValue1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbField1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents cmbFieldType5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFieldType4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFieldType3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhereFieldValue5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbField5 As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhereFieldValue4 As System.Windows.Forms.TextBox
    Friend WithEvents cmbField4 As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhereFieldValue3 As System.Windows.Forms.TextBox
    Friend WithEvents cmbField3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtWhereFieldValue2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbField2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFieldType2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFieldType1 As System.Windows.Forms.ComboBox

End Class
