<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTIMEBASED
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
	Public WithEvents cmdContinue As System.Windows.Forms.Button
	Public WithEvents cmdRegister As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdContinue = New System.Windows.Forms.Button
		Me.cmdRegister = New System.Windows.Forms.Button
		Me.cmdExit = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Label1.Text = "This copy is not registered. Continue with the evaluation, enter a registration code, or exit."
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Size = New System.Drawing.Size(344, 48)
		Me.Label1.Name = "Label1"
		Me.cmdContinue.Text = "&Continue"
		Me.cmdContinue.Location = New System.Drawing.Point(16, 76)
		Me.cmdContinue.Size = New System.Drawing.Size(108, 25)
		Me.cmdContinue.Name = "cmdContinue"
		Me.cmdRegister.Text = "&Registration Code..."
		Me.cmdRegister.Location = New System.Drawing.Point(134, 76)
		Me.cmdRegister.Size = New System.Drawing.Size(120, 25)
		Me.cmdRegister.Name = "cmdRegister"
		Me.cmdExit.Text = "E&xit"
		Me.cmdExit.Location = New System.Drawing.Point(264, 76)
		Me.cmdExit.Size = New System.Drawing.Size(96, 25)
		Me.cmdExit.Name = "cmdExit"
		Me.ClientSize = New System.Drawing.Size(376, 116)
		Me.Controls.Add(Label1)
		Me.Controls.Add(cmdContinue)
		Me.Controls.Add(cmdRegister)
		Me.Controls.Add(cmdExit)
		Me.AcceptButton = Me.cmdContinue
		Me.ControlBox = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "AM Arrears Report"
		Me.Name = "frmTIMEBASED"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
