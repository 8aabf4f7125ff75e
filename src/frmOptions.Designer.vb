<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmOptions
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
	Public WithEvents ATTORNEYNAME As System.Windows.Forms.TextBox
	Public WithEvents AttorneyFirm As System.Windows.Forms.TextBox
	Public WithEvents StAddress As System.Windows.Forms.TextBox
	Public WithEvents ADDRESS2 As System.Windows.Forms.TextBox
	Public WithEvents CityState As System.Windows.Forms.TextBox
	Public WithEvents PhoneNo As AxSftMaskLib70.AxSftMask
	Public WithEvents Def_directory As System.Windows.Forms.TextBox
	Public WithEvents PAYAPP As System.Windows.Forms.ComboBox
	Public WithEvents INTERESTFROM As System.Windows.Forms.ComboBox
	Public WithEvents ckShowSplash As System.Windows.Forms.CheckBox
	Public WithEvents chkApplySettings As System.Windows.Forms.CheckBox
	Public WithEvents chkApplyHeadings As System.Windows.Forms.CheckBox
	Public WithEvents chkAltColors As System.Windows.Forms.CheckBox
	Public WithEvents chkApplyCreditForward As System.Windows.Forms.CheckBox
	Public WithEvents cmdChangeColor As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ATTORNEYNAME = New System.Windows.Forms.TextBox
		Me.AttorneyFirm = New System.Windows.Forms.TextBox
		Me.StAddress = New System.Windows.Forms.TextBox
		Me.ADDRESS2 = New System.Windows.Forms.TextBox
		Me.CityState = New System.Windows.Forms.TextBox
		Me.PhoneNo = New AxSftMaskLib70.AxSftMask
		Me.Def_directory = New System.Windows.Forms.TextBox
		Me.PAYAPP = New System.Windows.Forms.ComboBox
		Me.INTERESTFROM = New System.Windows.Forms.ComboBox
		Me.ckShowSplash = New System.Windows.Forms.CheckBox
		Me.chkApplySettings = New System.Windows.Forms.CheckBox
		Me.chkApplyHeadings = New System.Windows.Forms.CheckBox
		Me.chkAltColors = New System.Windows.Forms.CheckBox
		Me.chkApplyCreditForward = New System.Windows.Forms.CheckBox
		Me.cmdChangeColor = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
		Me.SuspendLayout()
		PlaceField("Attorney Name", Me.ATTORNEYNAME, "ATTORNEYNAME", 8)
		PlaceField("Firm", Me.AttorneyFirm, "AttorneyFirm", 48)
		PlaceField("Street Address", Me.StAddress, "StAddress", 88)
		PlaceField("Address 2", Me.ADDRESS2, "ADDRESS2", 128)
		PlaceField("City, State ZIP", Me.CityState, "CityState", 168)
		PlaceField("Phone", Me.PhoneNo, "PhoneNo", 208)
		Me.PhoneNo.Mask = "(###) ###-####"
		PlaceField("Case File Folder", Me.Def_directory, "Def_directory", 248)
		PlaceField("Payments Apply To", Me.PAYAPP, "PAYAPP", 288)
		Me.PAYAPP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.PAYAPP.Items.AddRange(New Object() {"Principal first", "Interest first"})
		PlaceField("Interest Runs From", Me.INTERESTFROM, "INTERESTFROM", 328)
		Me.INTERESTFROM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.INTERESTFROM.Items.AddRange(New Object() {"The due date", "The end of the month due"})
		PlaceCheck("Show the splash screen", Me.ckShowSplash, "ckShowSplash", 16)
		PlaceCheck("Apply these settings to new reports", Me.chkApplySettings, "chkApplySettings", 44)
		PlaceCheck("Print the column headings on every page", Me.chkApplyHeadings, "chkApplyHeadings", 72)
		PlaceCheck("Shade alternate months", Me.chkAltColors, "chkAltColors", 100)
		PlaceCheck("Apply credit forward", Me.chkApplyCreditForward, "chkApplyCreditForward", 128)
		Me.cmdChangeColor.Text = "Shading Color..."
		Me.cmdChangeColor.Location = New System.Drawing.Point(300, 160)
		Me.cmdChangeColor.Size = New System.Drawing.Size(140, 25)
		Me.cmdChangeColor.Name = "cmdChangeColor"
		Me.cmdOK.Text = "OK"
		Me.cmdOK.Location = New System.Drawing.Point(284, 300)
		Me.cmdOK.Size = New System.Drawing.Size(89, 25)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.Location = New System.Drawing.Point(380, 300)
		Me.cmdCancel.Size = New System.Drawing.Size(89, 25)
		Me.cmdCancel.Name = "cmdCancel"
		Me.ClientSize = New System.Drawing.Size(476, 376)
		Me.Controls.Add(cmdChangeColor)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(cmdCancel)
		Me.AcceptButton = Me.cmdOK
		Me.CancelButton = Me.cmdCancel
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Options"
		Me.Name = "frmOptions"
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
