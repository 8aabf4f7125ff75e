<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSplash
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
	Public WithEvents Label2 As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.Label2.Text = "AM Arrears Report"
		Me.Label2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label2.Location = New System.Drawing.Point(8, 24)
		Me.Label2.Size = New System.Drawing.Size(344, 40)
		Me.Label2.Name = "Label2"
		Me.Label1.Text = "3"
		Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label1.Location = New System.Drawing.Point(8, 88)
		Me.Label1.Size = New System.Drawing.Size(344, 24)
		Me.Label1.Name = "Label1"
		Me.ClientSize = New System.Drawing.Size(360, 140)
		Me.Controls.Add(Label1)
		Me.Controls.Add(Label2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ShowInTaskbar = False
		Me.Name = "frmSplash"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
