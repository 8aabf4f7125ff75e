<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRegCodeEntry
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtRegCode As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtRegCode = New System.Windows.Forms.TextBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Label1.Text = "Enter your registration code:"
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Size = New System.Drawing.Size(300, 16)
		Me.Label1.Name = "Label1"
		Me.txtRegCode.Location = New System.Drawing.Point(16, 36)
		Me.txtRegCode.Size = New System.Drawing.Size(300, 20)
		Me.txtRegCode.Name = "txtRegCode"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.Location = New System.Drawing.Point(132, 72)
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.Location = New System.Drawing.Point(227, 72)
		Me.cmdCancel.Size = New System.Drawing.Size(89, 25)
		Me.cmdCancel.Name = "cmdCancel"
		Me.ClientSize = New System.Drawing.Size(332, 110)
		Me.Controls.Add(Label1)
		Me.Controls.Add(txtRegCode)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(cmdCancel)
		Me.AcceptButton = Me.cmdOK
		Me.CancelButton = Me.cmdCancel
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Registration"
		Me.Name = "frmRegCodeEntry"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
