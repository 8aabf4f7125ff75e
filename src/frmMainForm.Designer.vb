<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMainForm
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
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuNewFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPageSetupDlg As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPrinterSetup As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_5 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_6 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_7 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnufile1_8 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MnuClearRow As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDelRow As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuTransferLicense As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents _mnuPurchaseMethod_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Toolbar1 As ComctlLib.Toolbar
	Public WithEvents TBeVALUATION As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents sNAME As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents TITLE As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents COUNTY As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents STATE As System.Windows.Forms.ComboBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents CASENO As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents FIXEDRATE As System.Windows.Forms.TextBox
	Public WithEvents _Command1_0 As System.Windows.Forms.Button
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents FlexAlimony As System.Windows.Forms.DataGridView
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents flexchildsupport As System.Windows.Forms.DataGridView
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents flexMSO As System.Windows.Forms.DataGridView
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents flexDSO As System.Windows.Forms.DataGridView
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents BEGINNINGDATE As AxSftMaskLib70.AxSftMask
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents ENDINGDATE As AxSftMaskLib70.AxSftMask
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents BALANCEFORWARD As System.Windows.Forms.TextBox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents INTERESTFORWARD As System.Windows.Forms.TextBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents _Command1_1 As System.Windows.Forms.Button
	Public WithEvents GTMaskDate1 As AxSftMaskLib70.AxSftMask
	Public WithEvents GTMaskNum1 As AxSftMaskLib70.AxSftMask
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents FlexAdjustment As System.Windows.Forms.DataGridView
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents FlexRegPayment As System.Windows.Forms.DataGridView
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents FlexPayment As System.Windows.Forms.DataGridView
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents _Command1_2 As System.Windows.Forms.Button
	Public WithEvents GTMaskDate2 As AxSftMaskLib70.AxSftMask
	Public WithEvents GTMaskNum2 As AxSftMaskLib70.AxSftMask
	Public WithEvents DisplayF1Book As VCF150.F1Book
	Public WithEvents SNEAKPEEK As System.Windows.Forms.Label
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents F1Book1 As VCF150.F1Book
	Public WithEvents Stbook1 As VCF150.F1Book
	Public WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public WithEvents CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public WithEvents Command1 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents mnufile1 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	Public WithEvents mnuPurchaseMethod As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem("&File")
		Me.mnuNewFile = New System.Windows.Forms.ToolStripMenuItem("&New")
		Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem("&Open...")
		Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem("&Save")
		Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem("Save &As...")
		Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem("&Print")
		Me.mnuPageSetupDlg = New System.Windows.Forms.ToolStripMenuItem("Page Set&up...")
		Me.mnuPrinterSetup = New System.Windows.Forms.ToolStripMenuItem("P&rinter Setup...")
		Me._mnufile1_1 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_2 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_3 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_4 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_5 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_6 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_7 = New System.Windows.Forms.ToolStripMenuItem
		Me._mnufile1_8 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem("E&xit")
		Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem("&Edit")
		Me.MnuClearRow = New System.Windows.Forms.ToolStripMenuItem("&Clear Row")
		Me.mnuDelRow = New System.Windows.Forms.ToolStripMenuItem("&Delete Row")
		Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem("&Options...")
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem("&Help")
		Me.mnuTransferLicense = New System.Windows.Forms.ToolStripMenuItem("&Transfer License...")
		Me._mnuPurchaseMethod_2 = New System.Windows.Forms.ToolStripMenuItem("&Purchase a License...")
		Me.Toolbar1 = New ComctlLib.Toolbar
		Me.TBeVALUATION = New System.Windows.Forms.Label
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage("Case")
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage("Obligations")
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage("Payments")
		Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage("Report")
		Me.Label1 = New System.Windows.Forms.Label
		Me.sNAME = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.TITLE = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.COUNTY = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.STATE = New System.Windows.Forms.ComboBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.CASENO = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.FIXEDRATE = New System.Windows.Forms.TextBox
		Me._Command1_0 = New System.Windows.Forms.Button
		Me.Label7 = New System.Windows.Forms.Label
		Me.FlexAlimony = New System.Windows.Forms.DataGridView
		Me.Label8 = New System.Windows.Forms.Label
		Me.flexchildsupport = New System.Windows.Forms.DataGridView
		Me.Label9 = New System.Windows.Forms.Label
		Me.flexMSO = New System.Windows.Forms.DataGridView
		Me.Label10 = New System.Windows.Forms.Label
		Me.flexDSO = New System.Windows.Forms.DataGridView
		Me.Label11 = New System.Windows.Forms.Label
		Me.BEGINNINGDATE = New AxSftMaskLib70.AxSftMask
		Me.Label12 = New System.Windows.Forms.Label
		Me.ENDINGDATE = New AxSftMaskLib70.AxSftMask
		Me.Label13 = New System.Windows.Forms.Label
		Me.BALANCEFORWARD = New System.Windows.Forms.TextBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.INTERESTFORWARD = New System.Windows.Forms.TextBox
		Me.Command2 = New System.Windows.Forms.Button
		Me._Command1_1 = New System.Windows.Forms.Button
		Me.GTMaskDate1 = New AxSftMaskLib70.AxSftMask
		Me.GTMaskNum1 = New AxSftMaskLib70.AxSftMask
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Label15 = New System.Windows.Forms.Label
		Me.FlexAdjustment = New System.Windows.Forms.DataGridView
		Me.Label16 = New System.Windows.Forms.Label
		Me.FlexRegPayment = New System.Windows.Forms.DataGridView
		Me.Label17 = New System.Windows.Forms.Label
		Me.FlexPayment = New System.Windows.Forms.DataGridView
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command6 = New System.Windows.Forms.Button
		Me._Command1_2 = New System.Windows.Forms.Button
		Me.GTMaskDate2 = New AxSftMaskLib70.AxSftMask
		Me.GTMaskNum2 = New AxSftMaskLib70.AxSftMask
		Me.DisplayF1Book = New VCF150.F1Book
		Me.SNEAKPEEK = New System.Windows.Forms.Label
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.F1Book1 = New VCF150.F1Book
		Me.Stbook1 = New VCF150.F1Book
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
		Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
		Me.Command1 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.mnufile1 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.mnuPurchaseMethod = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewFile, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuSaveAs, New System.Windows.Forms.ToolStripSeparator, Me.mnuFilePrint, Me.mnuPageSetupDlg, Me.mnuPrinterSetup, New System.Windows.Forms.ToolStripSeparator, Me._mnufile1_1, Me._mnufile1_2, Me._mnufile1_3, Me._mnufile1_4, Me._mnufile1_5, Me._mnufile1_6, Me._mnufile1_7, Me._mnufile1_8, New System.Windows.Forms.ToolStripSeparator, Me.mnuExit})
		Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuClearRow, Me.mnuDelRow, New System.Windows.Forms.ToolStripSeparator, Me.mnuOptions})
		Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTransferLicense, Me._mnuPurchaseMethod_2})
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuHelp})
		Me.MainMenu1.Name = "MainMenu1"
		Me.mnufile1.SetIndex(Me._mnufile1_1, CType(1, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_2, CType(2, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_3, CType(3, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_4, CType(4, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_5, CType(5, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_6, CType(6, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_7, CType(7, Short))
		Me.mnufile1.SetIndex(Me._mnufile1_8, CType(8, Short))
		Me.mnuPurchaseMethod.SetIndex(Me._mnuPurchaseMethod_2, CType(2, Short))
		'
		'Toolbar1
		'
		Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {New ComctlLib.ToolbarButton("New"), New ComctlLib.ToolbarButton("Open"), New ComctlLib.ToolbarButton("Save"), New ComctlLib.ToolbarButton("Print"), New ComctlLib.ToolbarButton("Zoom In"), New ComctlLib.ToolbarButton("Page Setup"), New ComctlLib.ToolbarButton("Printer"), New ComctlLib.ToolbarButton("Zoom Out"), New ComctlLib.ToolbarButton("Obligations"), New ComctlLib.ToolbarButton("Save As")})
		Me.Toolbar1.Location = New System.Drawing.Point(0, 24)
		Me.Toolbar1.Name = "Toolbar1"
		'
		'TBeVALUATION
		'
		Me.TBeVALUATION.Text = "EVALUATION VERSION"
		Me.TBeVALUATION.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TBeVALUATION.ForeColor = System.Drawing.Color.Red
		Me.TBeVALUATION.Location = New System.Drawing.Point(600, 56)
		Me.TBeVALUATION.Size = New System.Drawing.Size(180, 18)
		Me.TBeVALUATION.Visible = False
		Me.TBeVALUATION.Name = "TBeVALUATION"
		Me.Image1.Location = New System.Drawing.Point(760, 28)
		Me.Image1.Size = New System.Drawing.Size(20, 20)
		Me.Image1.Visible = False
		Me.Image1.Name = "Image1"
		'
		'SSTab1
		'
		Me.SSTab1.Controls.AddRange(New System.Windows.Forms.Control() {Me._SSTab1_TabPage0, Me._SSTab1_TabPage1, Me._SSTab1_TabPage2, Me._SSTab1_TabPage3})
		Me.SSTab1.Location = New System.Drawing.Point(4, 76)
		Me.SSTab1.Size = New System.Drawing.Size(784, 484)
		Me.SSTab1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSTab1.Name = "SSTab1"
		'
		'_SSTab1_TabPage0: the case
		'
		SetField(Me.Label1, "Obligor / Case Name", Me.sNAME, "sNAME", 20, 280)
		SetField(Me.Label2, "Title", Me.TITLE, "TITLE", 60, 280)
		SetField(Me.Label3, "County", Me.COUNTY, "COUNTY", 100, 200)
		SetField(Me.Label4, "State", Me.STATE, "STATE", 140, 80)
		Me.STATE.Items.AddRange(New Object() {"AK", "AL", "AR", "AZ", "CA", "CO", "CT", "DC", "DE", "FL", "GA", "HI", "IA", "ID", "IL", "IN", "KS", "KY", "LA", "MA", "MD", "ME", "MI", "MN", "MO", "MS", "MT", "NC", "ND", "NE", "NH", "NJ", "NM", "NV", "NY", "OH", "OK", "OR", "PA", "RI", "SC", "SD", "TN", "TX", "UT", "VA", "VT", "WA", "WI", "WV", "WY", "FIXED"})
		SetField(Me.Label5, "Case Number", Me.CASENO, "CASENO", 180, 200)
		SetField(Me.Label6, "Fixed Rate (%)", Me.FIXEDRATE, "FIXEDRATE", 220, 80)
		SetButton(Me._Command1_0, "_Command1_0", "Next >", 660, 420)
		Me.Command1.SetIndex(Me._Command1_0, CType(0, Short))
		Me._SSTab1_TabPage0.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.sNAME, Me.Label2, Me.TITLE, Me.Label3, Me.COUNTY, Me.Label4, Me.STATE, Me.Label5, Me.CASENO, Me.Label6, Me.FIXEDRATE, Me._Command1_0})
		'
		'_SSTab1_TabPage1: the obligations
		'
		SetGrid(Me.Label7, "Maintenance / Alimony", Me.FlexAlimony, "FlexAlimony", 8, 8, "Frequency")
		SetGrid(Me.Label8, "Child Support", Me.flexchildsupport, "flexchildsupport", 392, 8, "Frequency")
		SetGrid(Me.Label9, "Medical Support", Me.flexMSO, "flexMSO", 8, 190, "Frequency")
		SetGrid(Me.Label10, "Dental Support", Me.flexDSO, "flexDSO", 392, 190, "Frequency")
		SetField(Me.Label11, "Beginning Date", Me.BEGINNINGDATE, "BEGINNINGDATE", 380, 100)
		Me.BEGINNINGDATE.Left = 8 : Me.Label11.Left = 8
		SetField(Me.Label12, "Ending Date", Me.ENDINGDATE, "ENDINGDATE", 380, 100)
		Me.ENDINGDATE.Left = 160 : Me.Label12.Left = 160
		SetField(Me.Label13, "Balance Forward", Me.BALANCEFORWARD, "BALANCEFORWARD", 380, 100)
		Me.BALANCEFORWARD.Left = 312 : Me.Label13.Left = 312
		SetField(Me.Label14, "Interest Forward", Me.INTERESTFORWARD, "INTERESTFORWARD", 380, 100)
		Me.INTERESTFORWARD.Left = 464 : Me.Label14.Left = 464
		Me.BEGINNINGDATE.Mask = "##/##/####"
		Me.ENDINGDATE.Mask = "##/##/####"
		SetButton(Me.Command2, "Command2", "Sort by Date", 540, 420)
		SetButton(Me._Command1_1, "_Command1_1", "Next >", 660, 420)
		Me.Command1.SetIndex(Me._Command1_1, CType(1, Short))
		SetEntryEditor(Me.GTMaskDate1, "GTMaskDate1", "##/##/####")
		SetEntryEditor(Me.GTMaskNum1, "GTMaskNum1", "$6.2")
		Me.Combo1.Name = "Combo1"
		Me.Combo1.Visible = False
		Me.Combo2.Name = "Combo2"
		Me.Combo2.Visible = False
		Me._SSTab1_TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.GTMaskDate1, Me.GTMaskNum1, Me.Combo1, Me.Combo2, Me.Label7, Me.FlexAlimony, Me.Label8, Me.flexchildsupport, Me.Label9, Me.flexMSO, Me.Label10, Me.flexDSO, Me.Label11, Me.BEGINNINGDATE, Me.Label12, Me.ENDINGDATE, Me.Label13, Me.BALANCEFORWARD, Me.Label14, Me.INTERESTFORWARD, Me.Command2, Me._Command1_1})
		'
		'_SSTab1_TabPage2: the payments
		'
		SetGrid(Me.Label15, "Adjustments", Me.FlexAdjustment, "FlexAdjustment", 8, 8, "Adj Type")
		SetGrid(Me.Label16, "Scheduled Payments", Me.FlexRegPayment, "FlexRegPayment", 392, 8, "Frequency")
		SetGrid(Me.Label17, "Payments", Me.FlexPayment, "FlexPayment", 8, 190, "")
		SetButton(Me.Command4, "Command4", "Generate Payments...", 392, 200)
		Me.Command4.Width = 160
		SetButton(Me.Command6, "Command6", "View Report", 540, 420)
		SetButton(Me._Command1_2, "_Command1_2", "Next >", 660, 420)
		Me.Command1.SetIndex(Me._Command1_2, CType(2, Short))
		SetEntryEditor(Me.GTMaskDate2, "GTMaskDate2", "##/##/####")
		SetEntryEditor(Me.GTMaskNum2, "GTMaskNum2", "$-6.2")
		Me._SSTab1_TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.GTMaskDate2, Me.GTMaskNum2, Me.Label15, Me.FlexAdjustment, Me.Label16, Me.FlexRegPayment, Me.Label17, Me.FlexPayment, Me.Command4, Me.Command6, Me._Command1_2})
		'
		'_SSTab1_TabPage3: the report
		'
		Me.DisplayF1Book.Location = New System.Drawing.Point(4, 28)
		Me.DisplayF1Book.Size = New System.Drawing.Size(768, 424)
		Me.DisplayF1Book.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom
		Me.DisplayF1Book.Name = "DisplayF1Book"
		Me.SNEAKPEEK.Text = "Obligation view"
		Me.SNEAKPEEK.Location = New System.Drawing.Point(8, 6)
		Me.SNEAKPEEK.Size = New System.Drawing.Size(300, 18)
		Me.SNEAKPEEK.Name = "SNEAKPEEK"
		Me.Check1.Text = "Obligee and obligor summary"
		Me.Check1.Location = New System.Drawing.Point(500, 4)
		Me.Check1.Size = New System.Drawing.Size(260, 20)
		Me.Check1.Visible = False
		Me.Check1.Name = "Check1"
		Me._SSTab1_TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.DisplayF1Book, Me.SNEAKPEEK, Me.Check1})
		'
		'F1Book1, Stbook1: the working books, never shown
		'
		Me.F1Book1.Name = "F1Book1"
		Me.F1Book1.Title = "F1Book1"
		Me.F1Book1.Visible = False
		Me.Stbook1.Name = "Stbook1"
		Me.Stbook1.Title = "Stbook1"
		Me.Stbook1.Visible = False
		Me.Timer1.Interval = 600000
		'
		'frmMainForm
		'
		Me.ClientSize = New System.Drawing.Size(792, 566)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.SSTab1, Me.TBeVALUATION, Me.Image1, Me.F1Book1, Me.Stbook1, Me.Toolbar1, Me.MainMenu1})
		Me.MainMenuStrip = Me.MainMenu1
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "AM Arrears Report"
		Me.Name = "frmMainForm"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
