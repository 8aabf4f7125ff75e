<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeneratePayment
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents gtAmount As AxSftMaskLib70.AxSftMask
	Public WithEvents gtnEndDate As AxSftMaskLib70.AxSftMask
	Public WithEvents gtnStartDate As AxSftMaskLib70.AxSftMask
	Public WithEvents _Command4_3 As System.Windows.Forms.Button
	Public WithEvents _Command4_2 As System.Windows.Forms.Button
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents _Command4_1 As System.Windows.Forms.Button
	Public WithEvents _Command4_0 As System.Windows.Forms.Button
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Command4 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeneratePayment))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.gtAmount = New AxSftMaskLib70.AxSftMask()
		Me.gtnEndDate = New AxSftMaskLib70.AxSftMask()
		Me.gtnStartDate = New AxSftMaskLib70.AxSftMask()
		Me._Command4_3 = New System.Windows.Forms.Button()
		Me._Command4_2 = New System.Windows.Forms.Button()
		Me.Combo1 = New System.Windows.Forms.ComboBox()
		Me._Command4_1 = New System.Windows.Forms.Button()
		Me._Command4_0 = New System.Windows.Forms.Button()
		Me._Label1_3 = New System.Windows.Forms.Label()
		Me._Label1_2 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me.Command4 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.FlexPayment = New System.Windows.Forms.DataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		CType(Me.gtAmount, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.gtnEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.gtnStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Command4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FlexPayment, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'gtAmount
		'
		Me.gtAmount.DataSource = Nothing
		Me.gtAmount.Location = New System.Drawing.Point(216, 64)
		Me.gtAmount.Name = "gtAmount"
		Me.gtAmount.OcxState = CType(resources.GetObject("gtAmount.OcxState"), System.Windows.Forms.AxHost.State)
		Me.gtAmount.Size = New System.Drawing.Size(105, 20)
		Me.gtAmount.TabIndex = 3
		'
		'gtnEndDate
		'
		Me.gtnEndDate.DataSource = Nothing
		Me.gtnEndDate.Location = New System.Drawing.Point(144, 16)
		Me.gtnEndDate.Name = "gtnEndDate"
		Me.gtnEndDate.OcxState = CType(resources.GetObject("gtnEndDate.OcxState"), System.Windows.Forms.AxHost.State)
		Me.gtnEndDate.Size = New System.Drawing.Size(89, 20)
		Me.gtnEndDate.TabIndex = 1
		'
		'gtnStartDate
		'
		Me.gtnStartDate.DataSource = Nothing
		Me.gtnStartDate.Location = New System.Drawing.Point(32, 16)
		Me.gtnStartDate.Name = "gtnStartDate"
		Me.gtnStartDate.OcxState = CType(resources.GetObject("gtnStartDate.OcxState"), System.Windows.Forms.AxHost.State)
		Me.gtnStartDate.Size = New System.Drawing.Size(89, 20)
		Me.gtnStartDate.TabIndex = 0
		'
		'_Command4_3
		'
		Me._Command4_3.BackColor = System.Drawing.SystemColors.Control
		Me._Command4_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command4_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Command4_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.SetIndex(Me._Command4_3, CType(3, Short))
		Me._Command4_3.Location = New System.Drawing.Point(224, 208)
		Me._Command4_3.Name = "_Command4_3"
		Me._Command4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_3.Size = New System.Drawing.Size(97, 25)
		Me._Command4_3.TabIndex = 12
		Me._Command4_3.TabStop = False
		Me._Command4_3.Text = "Clear List"
		Me._Command4_3.UseVisualStyleBackColor = False
		'
		'_Command4_2
		'
		Me._Command4_2.BackColor = System.Drawing.SystemColors.Control
		Me._Command4_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command4_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Command4_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.SetIndex(Me._Command4_2, CType(2, Short))
		Me._Command4_2.Location = New System.Drawing.Point(224, 128)
		Me._Command4_2.Name = "_Command4_2"
		Me._Command4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_2.Size = New System.Drawing.Size(97, 25)
		Me._Command4_2.TabIndex = 4
		Me._Command4_2.TabStop = False
		Me._Command4_2.Text = "Create List"
		Me._Command4_2.UseVisualStyleBackColor = False
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Items.AddRange(New Object() {"Weekly", "Bi-weekly", "Monthly", "Semi-monthly", "Single", "End-Date", " "})
		Me.Combo1.Location = New System.Drawing.Point(32, 64)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(161, 22)
		Me.Combo1.TabIndex = 2
		'
		'_Command4_1
		'
		Me._Command4_1.BackColor = System.Drawing.SystemColors.Control
		Me._Command4_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command4_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Command4_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.SetIndex(Me._Command4_1, CType(1, Short))
		Me._Command4_1.Location = New System.Drawing.Point(240, 368)
		Me._Command4_1.Name = "_Command4_1"
		Me._Command4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_1.Size = New System.Drawing.Size(81, 25)
		Me._Command4_1.TabIndex = 6
		Me._Command4_1.TabStop = False
		Me._Command4_1.Text = "Close"
		Me._Command4_1.UseVisualStyleBackColor = False
		'
		'_Command4_0
		'
		Me._Command4_0.BackColor = System.Drawing.SystemColors.Control
		Me._Command4_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Command4_0.Enabled = False
		Me._Command4_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Command4_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.SetIndex(Me._Command4_0, CType(0, Short))
		Me._Command4_0.Location = New System.Drawing.Point(224, 168)
		Me._Command4_0.Name = "_Command4_0"
		Me._Command4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command4_0.Size = New System.Drawing.Size(97, 25)
		Me._Command4_0.TabIndex = 5
		Me._Command4_0.TabStop = False
		Me._Command4_0.Text = "Apply List"
		Me._Command4_0.UseVisualStyleBackColor = False
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
		Me._Label1_3.Location = New System.Drawing.Point(216, 48)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(81, 17)
		Me._Label1_3.TabIndex = 10
		Me._Label1_3.Text = "Amount"
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
		Me._Label1_2.Location = New System.Drawing.Point(32, 48)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(81, 17)
		Me._Label1_2.TabIndex = 9
		Me._Label1_2.Text = "Frequency"
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
		Me._Label1_1.Location = New System.Drawing.Point(144, 0)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(81, 17)
		Me._Label1_1.TabIndex = 8
		Me._Label1_1.Text = "End Date"
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
		Me._Label1_0.Location = New System.Drawing.Point(32, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(81, 17)
		Me._Label1_0.TabIndex = 7
		Me._Label1_0.Text = "Start Date"
		'
		'FlexPayment
		'
		Me.FlexPayment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.FlexPayment.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
		Me.FlexPayment.Location = New System.Drawing.Point(4, 128)
		Me.FlexPayment.Name = "FlexPayment"
		Me.FlexPayment.RowHeadersVisible = False
		Me.FlexPayment.Size = New System.Drawing.Size(214, 257)
		Me.FlexPayment.TabIndex = 13
		'
		'Column1
		'
		Me.Column1.HeaderText = "Date"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		'
		'Column2
		'
		Me.Column2.HeaderText = "Amount"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		'
		'frmGeneratePayment
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(330, 405)
		Me.ControlBox = False
		Me.Controls.Add(Me.FlexPayment)
		Me.Controls.Add(Me.gtAmount)
		Me.Controls.Add(Me.gtnEndDate)
		Me.Controls.Add(Me.gtnStartDate)
		Me.Controls.Add(Me._Command4_3)
		Me.Controls.Add(Me._Command4_2)
		Me.Controls.Add(Me.Combo1)
		Me.Controls.Add(Me._Command4_1)
		Me.Controls.Add(Me._Command4_0)
		Me.Controls.Add(Me._Label1_3)
		Me.Controls.Add(Me._Label1_2)
		Me.Controls.Add(Me._Label1_1)
		Me.Controls.Add(Me._Label1_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmGeneratePayment"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Generate Payments"
		CType(Me.gtAmount, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.gtnEndDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.gtnStartDate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Command4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.FlexPayment, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents FlexPayment As System.Windows.Forms.DataGridView
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
