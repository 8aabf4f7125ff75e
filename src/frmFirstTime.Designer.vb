<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmFirstTime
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
	Public WithEvents txtAtrnyName As System.Windows.Forms.TextBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtAtrnyName = New System.Windows.Forms.TextBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Label1.Text = "Welcome. Your preferences from the previous version are carried over. Enter the attorney's name:"
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Size = New System.Drawing.Size(300, 32)
		Me.Label1.Name = "Label1"
		Me.txtAtrnyName.Location = New System.Drawing.Point(16, 52)
		Me.txtAtrnyName.Size = New System.Drawing.Size(300, 20)
		Me.txtAtrnyName.Name = "txtAtrnyName"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.Location = New System.Drawing.Point(227, 84)
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.ClientSize = New System.Drawing.Size(332, 120)
		Me.Controls.Add(Label1)
		Me.Controls.Add(txtAtrnyName)
		Me.Controls.Add(cmdOK)
		Me.AcceptButton = Me.cmdOK
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "First Time Setup"
		Me.Name = "frmFirstTime"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
