<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPageSetup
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
	Public WithEvents bCancel As System.Windows.Forms.Button
	Public WithEvents bOK As System.Windows.Forms.Button
	Public WithEvents _PageFooter_0 As System.Windows.Forms.TextBox
	Public WithEvents _PageHeader_0 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents PageFooter As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents PageHeader As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPageSetup))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.bCancel = New System.Windows.Forms.Button
		Me.bOK = New System.Windows.Forms.Button
		Me._PageFooter_0 = New System.Windows.Forms.TextBox
		Me._PageHeader_0 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.PageFooter = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.PageHeader = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.PageFooter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PageHeader, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "ArrearsMaster® Header-Footer Setup"
		Me.ClientSize = New System.Drawing.Size(436, 277)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Icon = CType(resources.GetObject("frmPageSetup.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmPageSetup"
		Me.bCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.bCancel.Text = "Cancel"
		Me.bCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.bCancel.Size = New System.Drawing.Size(129, 25)
		Me.bCancel.Location = New System.Drawing.Point(296, 232)
		Me.bCancel.TabIndex = 3
		Me.bCancel.BackColor = System.Drawing.SystemColors.Control
		Me.bCancel.CausesValidation = True
		Me.bCancel.Enabled = True
		Me.bCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.bCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bCancel.TabStop = True
		Me.bCancel.Name = "bCancel"
		Me.bOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.bOK.Text = "OK"
		Me.bOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.bOK.Size = New System.Drawing.Size(129, 25)
		Me.bOK.Location = New System.Drawing.Point(152, 232)
		Me.bOK.TabIndex = 2
		Me.bOK.BackColor = System.Drawing.SystemColors.Control
		Me.bOK.CausesValidation = True
		Me.bOK.Enabled = True
		Me.bOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.bOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bOK.TabStop = True
		Me.bOK.Name = "bOK"
		Me._PageFooter_0.AutoSize = False
		Me._PageFooter_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._PageFooter_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._PageFooter_0.Size = New System.Drawing.Size(401, 65)
		Me._PageFooter_0.Location = New System.Drawing.Point(16, 152)
		Me._PageFooter_0.Multiline = True
		Me._PageFooter_0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me._PageFooter_0.TabIndex = 1
		Me._PageFooter_0.AcceptsReturn = True
		Me._PageFooter_0.BackColor = System.Drawing.SystemColors.Window
		Me._PageFooter_0.CausesValidation = True
		Me._PageFooter_0.Enabled = True
		Me._PageFooter_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._PageFooter_0.HideSelection = True
		Me._PageFooter_0.ReadOnly = False
		Me._PageFooter_0.Maxlength = 0
		Me._PageFooter_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._PageFooter_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PageFooter_0.TabStop = True
		Me._PageFooter_0.Visible = True
		Me._PageFooter_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PageFooter_0.Name = "_PageFooter_0"
		Me._PageHeader_0.AutoSize = False
		Me._PageHeader_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._PageHeader_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._PageHeader_0.Size = New System.Drawing.Size(401, 65)
		Me._PageHeader_0.Location = New System.Drawing.Point(16, 56)
		Me._PageHeader_0.Multiline = True
		Me._PageHeader_0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me._PageHeader_0.TabIndex = 0
		Me._PageHeader_0.AcceptsReturn = True
		Me._PageHeader_0.BackColor = System.Drawing.SystemColors.Window
		Me._PageHeader_0.CausesValidation = True
		Me._PageHeader_0.Enabled = True
		Me._PageHeader_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._PageHeader_0.HideSelection = True
		Me._PageHeader_0.ReadOnly = False
		Me._PageHeader_0.Maxlength = 0
		Me._PageHeader_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._PageHeader_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._PageHeader_0.TabStop = True
		Me._PageHeader_0.Visible = True
		Me._PageHeader_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._PageHeader_0.Name = "_PageHeader_0"
		Me.Label2.Text = "Page Footer Text"
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Size = New System.Drawing.Size(201, 17)
		Me.Label2.Location = New System.Drawing.Point(16, 136)
		Me.Label2.TabIndex = 5
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.Visible = True
		Me.Label2.AutoSize = False
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.Label1.Text = "Page Header Text"
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Size = New System.Drawing.Size(201, 17)
		Me.Label1.Location = New System.Drawing.Point(16, 40)
		Me.Label1.TabIndex = 4
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.Controls.Add(bCancel)
		Me.Controls.Add(bOK)
		Me.Controls.Add(_PageFooter_0)
		Me.Controls.Add(_PageHeader_0)
		Me.Controls.Add(Label2)
		Me.Controls.Add(Label1)
		Me.PageFooter.SetIndex(_PageFooter_0, CType(0, Short))
		Me.PageHeader.SetIndex(_PageHeader_0, CType(0, Short))
		CType(Me.PageHeader, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PageFooter, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
