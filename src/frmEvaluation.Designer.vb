<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEvaluation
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
	Public WithEvents lblGreeting As System.Windows.Forms.Label
	Public WithEvents lblSalutation As System.Windows.Forms.Label
	Public WithEvents cmdOK As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblGreeting = New System.Windows.Forms.Label
		Me.lblSalutation = New System.Windows.Forms.Label
		Me.cmdOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.lblGreeting.Text = "Welcome to the evaluation version. Printing, saving and opening case files are turned off; the sample case shows what the program does."
		Me.lblGreeting.Location = New System.Drawing.Point(16, 16)
		Me.lblGreeting.Size = New System.Drawing.Size(328, 64)
		Me.lblGreeting.Name = "lblGreeting"
		Me.lblSalutation.Text = "Thank you for evaluating the program. A license turns on printing and saving."
		Me.lblSalutation.Location = New System.Drawing.Point(16, 16)
		Me.lblSalutation.Size = New System.Drawing.Size(328, 64)
		Me.lblSalutation.Visible = False
		Me.lblSalutation.Name = "lblSalutation"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.Location = New System.Drawing.Point(136, 92)
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.ClientSize = New System.Drawing.Size(360, 130)
		Me.Controls.Add(lblGreeting)
		Me.Controls.Add(lblSalutation)
		Me.Controls.Add(cmdOK)
		Me.AcceptButton = Me.cmdOK
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Evaluation Version"
		Me.Name = "frmEvaluation"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
