Option Strict Off
Option Explicit On
''' <summary>
''' The main window: the case, obligation, payment and report pages. Its handlers start the
''' module's routines.
''' </summary>
Friend Class frmMainForm
	Inherits System.Windows.Forms.Form

	'---------------------------------------------------------------- layout helpers for the designer
	Private Sub SetField(ByVal oLabel As Label, ByVal sCaption As String, ByVal oField As Control, ByVal sName As String, ByVal iTop As Integer, ByVal iWidth As Integer)
		' The field sits 16 pixels below its label, which is the label's height. For example, iTop
		' 40 puts the label at 40 and the field at 56, both at the left margin of 16.
		oLabel.Text = sCaption
		oLabel.Location = New Point(16, iTop)
		oLabel.Size = New Size(140, 16)
		oField.Name = sName
		oField.Location = New Point(16, iTop + 16)
		oField.Size = New Size(iWidth, 20)
	End Sub

	Private Sub SetButton(ByVal oButton As Button, ByVal sName As String, ByVal sCaption As String, ByVal iLeft As Integer, ByVal iTop As Integer)
		' Every button gets the same 110 by 25 size; only its name, caption and position vary.
		oButton.Name = sName
		oButton.Text = sCaption
		oButton.Location = New Point(iLeft, iTop)
		oButton.Size = New Size(110, 25)
	End Sub

	Private Sub SetEntryEditor(ByVal oEditor As AxSftMaskLib70.AxSftMask, ByVal sName As String, ByVal sMask As String)
		' The editor starts hidden. EntryBox_Leave writes back only while the editor is visible,
		' so a hidden editor losing focus changes no cell.
		oEditor.Name = sName
		oEditor.Mask = sMask
		oEditor.Visible = False
	End Sub

	' Columns: a blank marker, Date, Amount and, when named, the frequency or adjustment type.
	' Date and amount are entered through the entry boxes; the third column edits in the grid.
	Private Sub SetGrid(ByVal oLabel As Label, ByVal sCaption As String, ByVal oGrid As DataGridView, ByVal sName As String, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal sThirdColumn As String)
		oLabel.Text = sCaption
		oLabel.Location = New Point(iLeft, iTop)
		oLabel.Size = New Size(300, 16)
		' The grid starts 16 pixels below its 300-wide caption, at the same left edge.
		oGrid.Name = sName
		oGrid.Location = New Point(iLeft, iTop + 16)
		oGrid.Size = New Size(376, 150)
		' With the automatic new row off, rows are added only by code. In this form that is
		' EntryBox_Leave, when a value goes into the last row.
		oGrid.AllowUserToAddRows = False
		oGrid.RowHeadersVisible = False
		oGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
		oGrid.Columns.Add("Marker", "")
		oGrid.Columns.Add("Date", "Date")
		oGrid.Columns.Add("Amount", "Amount")
		' Indexes 0 to 2 are the three columns just added, so this relies on the grid having no
		' columns before SetGrid runs.
		oGrid.Columns(0).ReadOnly = True
		oGrid.Columns(1).ReadOnly = True
		oGrid.Columns(2).ReadOnly = True
		' Only the exact name "Frequency" gets the list column. Any other non-empty name gets a
		' plain text column, and an empty name leaves the grid with three columns.
		If sThirdColumn = "Frequency" Then
			Dim oFrequency As New DataGridViewComboBoxColumn()
			oFrequency.Name = "Frequency"
			oFrequency.HeaderText = sThirdColumn
			' A value outside these five items raises the grid's DataError, which Grid_DataError
			' stops from throwing.
			oFrequency.Items.AddRange("Weekly", "Bi-weekly", "Monthly", "Semi-monthly", "End-Date")
			oGrid.Columns.Add(oFrequency)
		ElseIf sThirdColumn <> "" Then
			oGrid.Columns.Add(sThirdColumn, sThirdColumn)
		End If
	End Sub

	Private Function AllGrids() As DataGridView()
		' Load and GridNamed both go through this list, so a grid left out gets no defaults and
		' can't be found by name.
		Return New DataGridView() {FlexAlimony, flexchildsupport, flexMSO, flexDSO, FlexAdjustment, FlexRegPayment, FlexPayment}
	End Function

	''' <summary>The grid of this name, whatever its case.</summary>
	Private Function GridNamed(ByVal sName As String) As DataGridView
		' The first match in AllGrids order wins. Callers check for Nothing before using the
		' result.
		For Each oGrid As DataGridView In AllGrids()
			If String.Equals(oGrid.Name, sName, StringComparison.OrdinalIgnoreCase) Then Return oGrid
		Next
		Return Nothing
	End Function

	'---------------------------------------------------------------- the form
	Private Sub frmMainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		For Each oGrid As DataGridView In AllGrids()
			' Each listed grid gets SetFlexGridDefaults once, when the form loads.
			SetFlexGridDefaults(oGrid)
		Next
	End Sub

	Private Sub frmMainForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Cancel starts at 0, and AR_Exit_the_System may change it. Any nonzero value keeps the
		' form open.
		Dim Cancel As Short = 0
		AR_Exit_the_System(Cancel)
		eventArgs.Cancel = (Cancel <> 0)
	End Sub

	Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
		' Index 3 is the report page. The report is rebuilt each time that page is selected,
		' before refreshTab and setARtab run.
		If SSTab1.SelectedIndex = 3 Then BuildReport()
		' Clear Row and Delete Row act on the grids of these pages; the report page turns them off.
		If SSTab1.SelectedIndex = 1 Or SSTab1.SelectedIndex = 2 Then
			MnuClearRow.Enabled = True
			mnuDelRow.Enabled = True
		End If
		refreshTab()
		setARtab()
	End Sub

	''' <summary>Builds the current case's report into the book, as the report page shows it.</summary>
	Private Sub BuildReport()
		' The state's rate data is loaded first, then the report is generated, then
		' AddTextToReport runs on that new report.
		GetStateRateData(STATE.Text)
		GenerateReport()
		AddTextToReport()
	End Sub

	' Only a case that has a file is resaved; an untitled case waits for the user's Save.
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' gbModified is set by grid edits and by the entry boxes in this form. Both conditions
		' must hold for the save to run.
		If gbModified And GetSetting(Get_sVersion(), "FILELIST", "Currentfile", "") <> "" Then SaveCurrentFile(True)
	End Sub

	' Find selects the cell it finds; its row is what the report routines read.
	Private Sub F1Book1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles F1Book1.SelChange
		' This is overwritten on every selection change, so it holds the last selected row,
		' whatever moved the selection.
		glUnderLyingOrder = F1Book1.SelStartRow
	End Sub

	'---------------------------------------------------------------- fields and buttons
	Private Sub Field_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sNAME.Leave, TITLE.Leave, COUNTY.Leave, STATE.Leave, CASENO.Leave, FIXEDRATE.Leave, BEGINNINGDATE.Leave, ENDINGDATE.Leave, BALANCEFORWARD.Leave, INTERESTFORWARD.Leave
		' The control's Name is passed as the field key, so renaming one of these controls changes
		' which entry in the book it writes.
		Dim sName As String = CType(eventSender, Control).Name
		Dim sValue As String = CType(eventSender, Control).Text
		ResetFieldInARBook(sName, sValue)
	End Sub

	' What the program writes into a field goes into the book as what the user types does.
	Private Sub Field_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sNAME.TextChanged, TITLE.TextChanged, COUNTY.TextChanged, STATE.TextChanged, CASENO.TextChanged, FIXEDRATE.TextChanged, BEGINNINGDATE.TextChanged, ENDINGDATE.TextChanged, BALANCEFORWARD.TextChanged, INTERESTFORWARD.TextChanged
		' A focused control is written on Leave instead, so typing does not write the book on each
		' keystroke.
		If Not CType(eventSender, Control).Focused Then Field_Leave(eventSender, eventArgs)
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		SetNextAMTab()
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		SortObligationTabGrids()
	End Sub

	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		' Using disposes the dialog once ShowDialog returns.
		Using oGenerate As New frmGeneratePayment
			oGenerate.ShowDialog(Me)
		End Using
	End Sub

	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		' Selecting page 3 from another page raises SelectedIndexChanged, which builds the report.
		SSTab1.SelectedIndex = 3
	End Sub

	'---------------------------------------------------------------- grids and their entry boxes
	Private Sub ObligationGrid_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As DataGridViewCellEventArgs) Handles FlexAlimony.CellClick, flexchildsupport.CellClick, flexMSO.CellClick, flexDSO.CellClick
		Dim oGrid As DataGridView = eventSender
		' The grid name and row are kept in globals for Clear Row and Delete Row. A header click
		' gives row -1, which those handlers reject.
		gsGridName = oGrid.Name
		gsSelRow = eventArgs.RowIndex
		SetEntryBox(oGrid)
	End Sub

	Private Sub PaymentGrid_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As DataGridViewCellEventArgs) Handles FlexAdjustment.CellClick, FlexRegPayment.CellClick, FlexPayment.CellClick
		' Payment grids share the same globals but open their entry box through SetEntryBoxTAB2.
		Dim oGrid As DataGridView = eventSender
		gsGridName = oGrid.Name
		gsSelRow = eventArgs.RowIndex
		SetEntryBoxTAB2(oGrid)
	End Sub

	Private Sub Grid_CellEndEdit(ByVal eventSender As System.Object, ByVal eventArgs As DataGridViewCellEventArgs) Handles FlexAlimony.CellEndEdit, flexchildsupport.CellEndEdit, flexMSO.CellEndEdit, flexDSO.CellEndEdit, FlexAdjustment.CellEndEdit, FlexRegPayment.CellEndEdit
		' This marks the case unsaved, so Timer1_Tick will resave it if it has a file.
		gbModified = True
	End Sub

	' A stored frequency the list does not hold is shown as it is.
	Private Sub Grid_DataError(ByVal eventSender As System.Object, ByVal eventArgs As DataGridViewDataErrorEventArgs) Handles FlexAlimony.DataError, flexchildsupport.DataError, flexMSO.DataError, flexDSO.DataError, FlexRegPayment.DataError
		' Setting ThrowException to False stops the grid from raising the error, and the cell
		' keeps its value.
		eventArgs.ThrowException = False
	End Sub

	''' <summary>An entry box gives its value back to the current cell of the grid its Tag names; a
	''' value in the last row opens a new blank row below it.</summary>
	Private Sub EntryBox_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GTMaskDate1.Leave, GTMaskNum1.Leave, GTMaskDate2.Leave, GTMaskNum2.Leave
		Dim oEditor As AxSftMaskLib70.AxSftMask = eventSender
		' The editor's Tag holds the target grid's name. A Tag that names no grid returns Nothing,
		' and the box does nothing.
		Dim oGrid As DataGridView = GridNamed(CStr(oEditor.Tag))
		If oGrid Is Nothing OrElse oGrid.CurrentCell Is Nothing OrElse Not oEditor.Visible Then Exit Sub
		oGrid.CurrentCell.Value = oEditor.Text
		gbModified = True
		' This is checked after the write. For example, with 3 rows and the current cell in row
		' index 2, a fourth row is added.
		If oGrid.CurrentCell.RowIndex = oGrid.Rows.Count - 1 Then oGrid.Rows.Add()
		' Hiding the editor last means a second Leave writes nothing, because of the Visible check
		' above.
		oEditor.Visible = False
	End Sub

	'---------------------------------------------------------------- menus
	' A case loaded while the report page is open is shown in its own report.
	Private Sub mnuNewFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNewFile.Click
		' The file path is the Def_file_locs folder joined directly to "Default.", gsVersion and
		' "8". The stored folder must therefore end with a separator.
		OpenARFile(GetSetting(Get_sVersion(), "Preferences", "Def_file_locs", "C:\program files\Alvotra\support\") & "Default." & gsVersion & "8")
		If SSTab1.SelectedIndex = 3 Then BuildReport()
		refreshTab()
	End Sub

	Private Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
		OpenARFile()
		If SSTab1.SelectedIndex = 3 Then BuildReport()
		refreshTab()
	End Sub

	Private Sub mnuFileSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileSave.Click
		' An empty Currentfile passes False, the same value Save As passes.
		saveARFile(GetSetting(Get_sVersion(), "FILELIST", "Currentfile", "") <> "")
	End Sub

	Private Sub mnuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAs.Click
		saveARFile(False)
	End Sub

	Private Sub mnuFilePrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilePrint.Click
		' The report is rebuilt first, and GenerateReport redefines the ArReport range that is
		' then printed.
		BuildReport()
		PrintARPage("ArReport")
	End Sub

	Private Sub mnuPageSetupDlg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPageSetupDlg.Click
		Using oSetup As New frmPageSetup
			oSetup.ShowDialog(Me)
		End Using
	End Sub

	Private Sub mnuPrinterSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrinterSetup.Click
		F1Book1.FilePrintSetupDlg()
	End Sub

	Private Sub mnufile1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnufile1.Click
		' In a one-line If, both statements after Then belong to it. Here refreshTab runs only
		' when the report page is open, unlike the New and Open handlers.
		recallARfile(mnufile1.GetIndex(eventSender))
		If SSTab1.SelectedIndex = 3 Then BuildReport() : refreshTab()
	End Sub

	Private Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
		' Close raises FormClosing, so exit goes through AR_Exit_the_System and can still be
		' cancelled.
		Me.Close()
	End Sub

	Private Sub MnuClearRow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MnuClearRow.Click
		Dim oGrid As DataGridView = GridNamed(gsGridName)
		' The bounds check rejects a header click (-1) and a stored row that no longer exists
		' after rows were removed.
		If oGrid IsNot Nothing AndAlso gsSelRow >= 0 AndAlso gsSelRow < oGrid.Rows.Count Then ClearGridRow(oGrid, gsSelRow)
	End Sub

	Private Sub mnuDelRow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDelRow.Click
		Dim oGrid As DataGridView = GridNamed(gsGridName)
		If oGrid IsNot Nothing AndAlso gsSelRow >= 0 AndAlso gsSelRow < oGrid.Rows.Count Then DeleteGridRow(oGrid, gsSelRow)
	End Sub

	Private Sub mnuOptions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOptions.Click
		frmOptions.ShowDialog(Me)
	End Sub

	Private Sub mnuTransferLicense_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTransferLicense.Click
		' The failure message box is titled with the program's full version name.
		If Not New BSInfo26.BSInstallInfo().TransferLicense(Get_sVersion()) Then MsgBox("The license could not be transferred.", MsgBoxStyle.Exclamation, Get_sFullVersionName(""))
	End Sub

	Private Sub mnuPurchaseMethod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPurchaseMethod.Click
		' The purchase page opens maximized with the "open" verb, and this form's window handle is
		' passed as the owner.
		ShellEx(cPURCHASEPAGE, EShellShowConstants.essSW_MAXIMIZE, "", "", "open", Me.Handle.ToInt32())
	End Sub

	' Buttons: 1 New, 2 Open, 3 Save, 4 Print, 5 Zoom in, 6 Page setup, 7 Printer setup, 8 Zoom out,
	' 9 Obligation view, 10 Save As.
	Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As ComctlLib.ButtonClickEventArgs) Handles Toolbar1.ButtonClick
		' Most buttons call PerformClick on the matching menu item, so toolbar and menu run the
		' same handler. Zoom and the obligation view are called directly.
		Select Case eventArgs.Index
			Case 1 : mnuNewFile.PerformClick()
			Case 2 : mnuFileOpen.PerformClick()
			Case 3 : mnuFileSave.PerformClick()
			Case 4 : mnuFilePrint.PerformClick()
			Case 5 : PlusMagnifyArrearBook()
			Case 6 : mnuPageSetupDlg.PerformClick()
			Case 7 : mnuPrinterSetup.PerformClick()
			Case 8 : MinusMagnifyArrearBook()
			Case 9 : setARViewObligation(9)
			Case 10 : mnuSaveAs.PerformClick()
		End Select
	End Sub
End Class
