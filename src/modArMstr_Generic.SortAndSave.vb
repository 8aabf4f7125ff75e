' Orders transaction records and saves arrears data. Two bubble sorts put the records in date
' order, then order records that share a date by their sort level. Other routines copy option-form
' values into the per-version Preferences settings, write one value into a named range of the main
' workbook, and write the grids and workbook names to a text file. SortTRArrayData drives
' SortPartialTRArray, calling it once for each run of equal date strings. The save routine shares
' state with its callers through CSC_Utilities.gbTemp, gbModified and the workbook's repaint
' flags, and it resets the repaint flags whether the save succeeds or fails.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Module modArMstr_Generic


	''' <summary>
	''' Sorts the records from lKStartRec to lKEndRec by ascending tSortLevel on a shadow copy and
	''' writes only that index range back. Returns True when done, or False after logging if any
	''' error is raised. Only the four fields copied here move with each record.
	''' </summary>
	Function SortPartialTRArray(ByRef TransArray() As TransactionInfo, ByRef lKStartRec As Integer, ByRef lKEndRec As Integer) As Object
		On Error GoTo SortPartialTRArray_err
		
		CSC_Utilities.writeLogItem("Entering SortPartialTRArray - lKStartRec = " & lKStartRec & " - lKEndRec= " & lKEndRec)
		SortPartialTRArray = False
		
		' Sized by the end index so the shadow array can be addressed with the same indices as
		' TransArray.
		Dim TempTRArray(lKEndRec) As TransactionInfo 
		Dim j, y, i As Integer
		Dim t_Amount As String
		Dim t_Date As String
		Dim t_Type As String
		Dim t_SortLevel As Integer
		
		For j = lKStartRec To lKEndRec ' copy from passed portion to shadow array for resort
			TempTRArray(j).tAmount = TransArray(j).tAmount
			TempTRArray(j).tDate = TransArray(j).tDate
			TempTRArray(j).tType = TransArray(j).tType
			TempTRArray(j).tSortLevel = TransArray(j).tSortLevel
		Next 
		
		' Bubble sort: each pass carries the largest remaining tSortLevel up to index y. The
		' strict > leaves equal levels in their current order.
		For y = UBound(TempTRArray) To LBound(TempTRArray) + 1 Step -1
			For i = LBound(TempTRArray) + 1 To y
				If TempTRArray(i - 1).tSortLevel > TempTRArray(i).tSortLevel Then
					t_Date = TempTRArray(i - 1).tDate
					t_Amount = TempTRArray(i - 1).tAmount
					t_Type = TempTRArray(i - 1).tType
					t_SortLevel = TempTRArray(i - 1).tSortLevel
					TempTRArray(i - 1).tDate = TempTRArray(i).tDate
					TempTRArray(i - 1).tAmount = TempTRArray(i).tAmount
					TempTRArray(i - 1).tType = TempTRArray(i).tType
					TempTRArray(i - 1).tSortLevel = TempTRArray(i).tSortLevel
					TempTRArray(i).tDate = t_Date
					TempTRArray(i).tAmount = t_Amount
					TempTRArray(i).tType = t_Type
					TempTRArray(i).tSortLevel = t_SortLevel
				End If
			Next 
		Next 
		
		For j = lKStartRec To lKEndRec ' copy back from shadow array to AR array
			TransArray(j).tAmount = TempTRArray(j).tAmount
			TransArray(j).tDate = TempTRArray(j).tDate
			TransArray(j).tType = TempTRArray(j).tType
			TransArray(j).tSortLevel = TempTRArray(j).tSortLevel
		Next 
		
		SortPartialTRArray = True
		
		
		Exit Function
		
' The result was set to False at entry, so an error reports failure to the caller.
SortPartialTRArray_err: 
		CSC_Utilities.writeLogItem("SortPartialTRArray error = " & Err.Number & " - " & Err.Description)
	End Function
	
	''' <summary>
	''' Orders the whole array by date, then calls SortPartialTRArray for each block of records with
	''' identical date text so that ties follow tSortLevel. Returns True on completion or when there
	''' is too little to sort, and False after logging on an error.
	''' </summary>
	Function SortTRArrayData(ByRef TransArray() As TransactionInfo) As Object
		
		On Error GoTo SortTRArrayData_err
		
		CSC_Utilities.writeLogItem("Entering SortTRArrayData ")
		SortTRArrayData = False
		
		Dim is_time, next_time, delta_time, sx_time As Object
		Dim y, i2, tmode As Integer
		Dim t_Amount As String
		Dim t_Date As String
		Dim t_Type As String
		Dim starting_idx, ending_idx, t_SortLevel As Integer
		'*******************************************************
		is_time = TimeOfDay
		' The sort runs only when UBound exceeds LBound + 1, for example indices 0 to 2 or more.
		' Arrays of one or two records skip straight to the exit and are reported as sorted.
		If UBound(TransArray) > LBound(TransArray) + 1 Then 
			For tmode = UBound(TransArray) To LBound(TransArray) + 1 Step -1
				For i2 = LBound(TransArray) + 1 To tmode
					' A pair is compared only if both dates parse. A record whose date text does
					' not parse is never swapped with a neighbour, so it and its neighbours may
					' stay out of date order.
					If IsDate(TransArray(i2).tDate) = True And IsDate(TransArray(i2 - 1).tDate) = True Then
						If CDate(TransArray(i2 - 1).tDate) > CDate(TransArray(i2).tDate) Then
							t_Date = TransArray(i2 - 1).tDate
							t_Amount = TransArray(i2 - 1).tAmount
							t_Type = TransArray(i2 - 1).tType
							t_SortLevel = TransArray(i2 - 1).tSortLevel
							TransArray(i2 - 1).tDate = TransArray(i2).tDate
							TransArray(i2 - 1).tAmount = TransArray(i2).tAmount
							TransArray(i2 - 1).tType = TransArray(i2).tType
							TransArray(i2 - 1).tSortLevel = TransArray(i2).tSortLevel
							TransArray(i2).tDate = t_Date
							TransArray(i2).tAmount = t_Amount
							TransArray(i2).tType = t_Type
							TransArray(i2).tSortLevel = t_SortLevel
						End If
					End If
				Next 
			Next 
		Else
			GoTo SortTRArrayData_exit
		End If
		sx_time = TimeOfDay
		delta_time = sx_time - is_time
		
		' Walks the sorted array tracking the current run of equal tDate text. For dates A, A, B,
		' B, B at indices 0–4 this calls SortPartialTRArray(0, 1) inside the loop and (2, 4) after
		' it; single-record runs are skipped.
		starting_idx = LBound(TransArray)
		ending_idx = LBound(TransArray)
		next_time = TransArray(LBound(TransArray)).tDate
		For y = LBound(TransArray) + 1 To UBound(TransArray)
			' Comparison is on the raw text, so two spellings of the same day form separate runs.
			If TransArray(y).tDate = next_time Then
				ending_idx = ending_idx + 1
			Else
				If ending_idx > starting_idx Then SortPartialTRArray(TransArray, starting_idx, ending_idx)
				starting_idx = y
				ending_idx = y
				next_time = TransArray(y).tDate
			End If
		Next 
		' Flushes the last run, which the loop never closes because no later date differs from it.
		If ending_idx > starting_idx Then SortPartialTRArray(TransArray, starting_idx, ending_idx)
		
		
		
		sx_time = TimeOfDay
		delta_time = sx_time - is_time
		
SortTRArrayData_exit: 
		SortTRArrayData = True
		
		
		Exit Function
		
SortTRArrayData_err: 
		CSC_Utilities.writeLogItem("SortTRArrayData error = " & Err.Number & " - " & Err.Description)
	End Function
	
	''' <summary>
	''' Copies the options form into the Preferences settings for the current version, after first
	''' handling a certificate file for network installs. One error handler serves both parts. Any
	''' error raised on a network install while sOrigSerNum is still empty gets a temporary
	''' registration code and resumes. Any other error shows a message and abandons the remaining
	''' saves.
	''' </summary>
	Sub SvArrearPrefs()
		
		Dim strShortVersion As String
		Dim sAppPath As String
		CSC_Utilities.writeLogItem("Entering SvArrearPrefs ")
		On Error GoTo SvArrearPrefs_err
		strShortVersion = CSC_Utilities.Get_sVersion()
		
		Dim pLIC As Object
		Dim sOrigSerNum, sAltSerNum, sTempCertFile As String
		Dim sTempRegCode As String
		Dim strFullVersionName As String
		
		strFullVersionName = CSC_Utilities.Get_sFullVersionName("")
		If CSC_Utilities.gsInstallType = "NETWORK" Then
			
			If BSREgSettings.GetBSSetting(strShortVersion, "Preferences", "InstallType", "STANDALONE") <> "THINCLIENT" Then
				pLIC = New BSInfo26.BSInstallInfo
				
				' The certificate path is built from the default file location plus "CERT", the
				' short version, the drive serial number and ".ins".
				sTempCertFile = GetSetting(strShortVersion, "Preferences", "Def_file_locs", "C:\program files\Alvotra\Support\")
				
				sOrigSerNum = pLIC.DrvSerNum(BSREgSettings.GetBSSetting(CSC_Utilities.Get_sVersion, "Preferences", "AltDriveLetter", "C:\"))
				sAltSerNum = sOrigSerNum
				If CSC_Utilities.ChkDrvSerNum(sOrigSerNum) Then
					sTempCertFile = sTempCertFile & "CERT" & strShortVersion & sOrigSerNum & ".ins"
				Else
					sTempCertFile = sTempCertFile & "CERT" & strShortVersion & sAltSerNum & ".ins"
				End If
				If System.IO.Directory.Exists(sTempCertFile) Then
					If System.IO.File.Exists(sAppPath & "CERT" & strShortVersion & sOrigSerNum & ".ins") = False Then
						FileCopy(sTempCertFile, sAppPath & "CERT" & strShortVersion & sOrigSerNum & ".ins")
					End If
				End If
			End If
		End If
		
		' Empty fields are stored as a single space, so each saved text setting is non-empty.
		If frmOptions.ATTORNEYNAME.Text = "" Then frmOptions.ATTORNEYNAME.Text = " "
		If frmOptions.AttorneyFirm.Text = "" Then frmOptions.AttorneyFirm.Text = " "
		If frmOptions.StAddress.Text = "" Then frmOptions.StAddress.Text = " "
		If frmOptions.ADDRESS2.Text = "" Then frmOptions.ADDRESS2.Text = " "
		If frmOptions.CityState.Text = "" Then frmOptions.CityState.Text = " "
		' The masked phone control shows this pattern when no digits were entered, so it is
		' treated as empty too.
		If frmOptions.PhoneNo.Text = "" Or Trim(frmOptions.PhoneNo.TextDisplay) = "(   )    -" Then frmOptions.PhoneNo.Text = " "
		
		SaveSetting(strShortVersion, "Preferences", "Attorney", frmOptions.ATTORNEYNAME.Text)
		SaveSetting(strShortVersion, "Preferences", "Firm", frmOptions.AttorneyFirm.Text)
		SaveSetting(strShortVersion, "Preferences", "StAddress", frmOptions.StAddress.Text)
		SaveSetting(strShortVersion, "Preferences", "ADDRESS2", frmOptions.ADDRESS2.Text)
		SaveSetting(strShortVersion, "Preferences", "CityState", frmOptions.CityState.Text)
		' PhoneNo is saved from the display text including its mask, while the other fields save
		' Text.
		SaveSetting(strShortVersion, "Preferences", "PhoneNo", frmOptions.PhoneNo.TextDisplay)
		SaveSetting(strShortVersion, "Preferences", "ShowSplash", frmOptions.ckShowSplash.CheckState)
		SaveSetting(strShortVersion, "Preferences", "Def_file_locs", frmOptions.Def_directory.Text)
		
		' List selections are stored as their zero-based SelectedIndex and check boxes as their
		' CheckState value, not as text.
		SaveSetting(strShortVersion, "Preferences", "PAYAPP", frmOptions.PAYAPP.SelectedIndex)
		SaveSetting(strShortVersion, "Preferences", "INTERESTFROM", frmOptions.INTERESTFROM.SelectedIndex)
		SaveSetting(strShortVersion, "Preferences", "ApplySettings", frmOptions.chkApplySettings.CheckState)
		SaveSetting(strShortVersion, "Preferences", "ApplyHeadings", frmOptions.chkApplyHeadings.CheckState)
		SaveSetting(strShortVersion, "Preferences", "DoHighlighting", frmOptions.chkAltColors.CheckState)
		'UPGRADE_WARNING: Windows default Color is being changed to .BackColor. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
		SaveSetting(strShortVersion, "Preferences", "ColorToAltWith", System.Drawing.ColorTranslator.ToOle(frmOptions.cmdChangeColor.BackColor))
		
		SaveSetting(strShortVersion, "Preferences", "ApplyCreditFwd", frmOptions.chkApplyCreditForward.CheckState)
		
		
		Exit Sub
		
SvArrearPrefs_err: 
		' Network installs that could not read a drive serial number fall back to a temporary
		' registration code. The code is kept in the TEMPREGCODE setting so later runs reuse the
		' same value.
		If sOrigSerNum = "" And CSC_Utilities.gsInstallType = "NETWORK" Then 
			sTempRegCode = GetSetting(strShortVersion, "Preferences", "TEMPREGCODE", "")
			If sTempRegCode = "" Then
				Randomize()
				' Joins the short version, ".NOHIT", a random whole number below 10^12 and the
				' character code of the install type's first letter, e.g. 69 for "EVALUATION".
				sTempRegCode = strShortVersion & ".NOHIT" & Int(Rnd() * 1000000000000.0#) & "." & Asc(VB.Left(BSREgSettings.GetBSSetting(strShortVersion, "Preferences", "InstallType", "EVALUATION"), 1)) & "."
				SaveSetting(strShortVersion, "Preferences", "TEMPREGCODE", sTempRegCode)
				sOrigSerNum = sTempRegCode
			Else
				sOrigSerNum = sTempRegCode
			End If
			' Resumes at the statement after the one that failed.
			Resume Next
		End If
		
		' Any other error ends the routine here; settings not yet written keep their previous
		' values.
		Dim Msg As Object
		Msg = MsgBox("error number " & Err.Number & Chr(13) & "Unknown error occurred. Unable to save preferences", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, strFullVersionName & "Save Preferences")
		
	End Sub
	
	''' <summary>
	''' Writes one value into the workbook cell named sControlName. Numeric input is stored as a
	''' number and triggers a recalculation, other text is stored as text, and an empty value clears
	''' the cell's contents. Errors are logged and rethrown to the caller, and the wait cursor is
	''' reset in every case.
	''' </summary>
	Sub ResetFieldInARBook(ByRef sControlName As String, ByRef sFieldValue As String)
		
		Cursor.Current = Cursors.WaitCursor
		
		Try
			frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedName(sControlName)
			Dim ctxtBefore As String
			ctxtBefore = frmMainForm.F1Book1.CtlText
			
			If sFieldValue <> "" Then
				If IsNumeric(sFieldValue) Then
					frmMainForm.F1Book1.Number = CDbl(sFieldValue)
					frmMainForm.F1Book1.Recalc()
				Else
					frmMainForm.F1Book1.CtlText = sFieldValue
				End If
			Else
				frmMainForm.F1Book1.EditClear(VCF150.F1ClearTypeConstants.F1ClearValues)
			End If
			' Compares against the cell text captured before the write. A value differing only in
			' surrounding spaces leaves gbModified as it was.
			If Trim(ctxtBefore) <> Trim(sFieldValue) Then gbModified = True
			
		Catch exc As Exception
			
			CSC_Utilities.writeLogItem("Error in ResetFieldInARBook: " & exc.Message)
			Throw
			
		Finally
			Cursor.Current = Cursors.Default
			
		End Try
		
	End Sub
	
	''' <summary>
	''' Writes the arrears file. With resave False the user picks a path; with resave True the
	''' current file from the FILELIST setting is overwritten, after offering to clear a read-only
	''' flag. The grid and workbook data are then written as labelled sections, the window title and
	''' recent-file list are updated, and the modified flags are cleared.
	''' </summary>
	Sub saveARFile(ByRef resave As Boolean)
		CSC_Utilities.writeLogItem("Entering saveARFile - resave = " & resave)
		' gbTemp tells the caller whether the user cancelled the Save dialog; only that path sets
		' it True.
		CSC_Utilities.gbTemp = False
		
		Dim errl As Object
		Dim reply As System.Windows.Forms.DialogResult
		Dim iNFile As Short
		Dim sFileName, sPrintFooter, sPrintHeader As String
		Dim strShortVersion As String
		Dim strFullVersionName As String
		strShortVersion = CSC_Utilities.Get_sVersion()
		strFullVersionName = CSC_Utilities.Get_sFullVersionName("")
		sPrintFooter = GetSetting(CSC_Utilities.Get_sVersion(), "Preferences", "PrintFooter", "")
		sPrintHeader = GetSetting(CSC_Utilities.Get_sVersion(), "Preferences", "PrintHeader", "")
		sFileName = ""
		
		If resave = False Then
			Try
				' The second filter matches the extension formed by gsVersion followed by "8", and
				' FilterIndex 2 selects it by default.
				frmMainForm.CommonDialog1Save.Filter = "All Files (*.*)|*.*|" & CSC_Utilities.gsVersion & "8 Files (*." & CSC_Utilities.gsVersion & "8)|*." & CSC_Utilities.gsVersion & "8"
				frmMainForm.CommonDialog1Save.FilterIndex = 2
				frmMainForm.CommonDialog1Save.InitialDirectory = GetSetting(strShortVersion, "Preferences", "Def_file_locs", "C:\program files\Alvotra\support\")
				frmMainForm.CommonDialog1Save.FileName = sFileName
				Dim sRtnButton As System.Windows.Forms.DialogResult
				sRtnButton = frmMainForm.CommonDialog1Save.ShowDialog()
				If sRtnButton = Windows.Forms.DialogResult.OK Then
					sFileName = frmMainForm.CommonDialog1Save.FileName
					CSC_Utilities.gbTemp = False
				Else
					CSC_Utilities.gbTemp = True
					Exit Sub
				End If
			Catch exception As Exception
				frmMainForm.F1Book1.Repaint = True
				CSC_Utilities.gRepaintOff = False
				MessageBox.Show("Error: " & exception.Message, "Error Saving", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End Try
		Else
			CSC_Utilities.gbTemp = False
			
			sFileName = GetSetting(strShortVersion, "FILELIST", "Currentfile", "")
			
			' Starts as Yes, so a missing file or a writable one goes straight to saving; only
			' refusing the read-only prompt sets Cancel. In the dialog path, reply keeps its
			' default value, which is not Cancel.
			reply = Windows.Forms.DialogResult.Yes
			If System.IO.File.Exists(sFileName) Then
				Dim fInfo As System.IO.FileInfo = New System.IO.FileInfo(sFileName)
				If (fInfo.IsReadOnly) Then
					reply = MessageBox.Show("File is read only. Do you want to make it read-write?", "File is Read Only", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
					If reply = Windows.Forms.DialogResult.Yes Then
						fInfo.IsReadOnly = False
						System.Windows.Forms.Application.DoEvents()
					Else
						MessageBox.Show("File will not be saved", "No Save Performed", MessageBoxButtons.OK, MessageBoxIcon.Information)
						reply = System.Windows.Forms.DialogResult.Cancel
					End If
				End If
			End If
		End If
		
		If reply = Windows.Forms.DialogResult.Cancel Then Exit Sub
		
		' Ok, go ahead and store the data.
		' Store the data into the arrays!
		' Open the data file.
		
		Try
			
			' Grid contents are read into arrays before the file is opened, so an error while
			' reading leaves the existing file untouched.
			Dim arrAlim(), arrChildSupport(), arrMSO(), arrDSO(), arrAdj(), arrReg() As JudgmentInfo
			Dim arrPayments() As PaymentInfo
			
			'Copy judgment array data from the grids to our arrays.
			ReadJGridToArray(frmMainForm.FlexAlimony, arrAlim)
			ReadJGridToArray(frmMainForm.flexchildsupport, arrChildSupport)
			ReadJGridToArray(frmMainForm.flexMSO, arrMSO)
			ReadJGridToArray(frmMainForm.flexDSO, arrDSO)
			ReadJGridToArray(frmMainForm.FlexAdjustment, arrAdj)
			ReadJGridToArray(frmMainForm.FlexRegPayment, arrReg)
			
			'Copy payment array data from the grid to our array.
			ReadPGridToArray(frmMainForm.FlexPayment, arrPayments, cPayment)
			
			' FreeFile supplies an unused file number, and OpenMode.Output creates the file or
			' truncates an existing one.
			iNFile = FreeFile
			
			FileOpen(iNFile, sFileName, OpenMode.Output, OpenAccess.Write)
			' WriteLine writes each pair as comma-separated, quoted values on one line. The header
			' carries the assembly version, the maintenance-release setting, the short version,
			' and the print footer and header settings.
			WriteLine(iNFile, "VERSION", My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & " - MR" & BSREgSettings.GetBSSetting(CSC_Utilities.Get_sVersion(), "Preferences", "CurMaintRel", "unknown"))
			WriteLine(iNFile, "STATEDATE", strShortVersion)
			WriteLine(iNFile, "FOOTER", sPrintFooter)
			WriteLine(iNFile, "HEADER", sPrintHeader)
			
			' We organize the spread and then start saving the actual 'data' we started with...
			SaveDefNameData(iNFile)
			
			SaveJArrayToFile(arrAlim, iNFile, "Alimony")
			SaveJArrayToFile(arrChildSupport, iNFile, "ChildSupport")
			SaveJArrayToFile(arrMSO, iNFile, "MSO")
			SaveJArrayToFile(arrDSO, iNFile, "DSO")
			SaveJArrayToFile(arrAdj, iNFile, "Adjustment")
			SaveJArrayToFile(arrReg, iNFile, "RegPayment")
			
			'Save the payment array data.
			SavePArrayToFile(arrPayments, iNFile, "Payment")
			
			FileClose(iNFile)
			
			System.Windows.Forms.Application.DoEvents()
			' Reached only on success: the title shows the saved path, the file enters the recent
			' list and both modified flags are cleared.
			frmMainForm.Text = My.Application.Info.Title & "  -  " & sFileName
			ARfilelistmanage(sFileName, frmMainForm)
			frmMainForm.F1Book1.Modified = False
			gbModified = False
		Catch exc As Exception
			errl = Err.Number
			' Closes the file number if one was allocated, so a failed write does not leave it
			' open.
			If iNFile > 0 Then FileClose(iNFile)
			' Error 32755 is passed over without a message. Numbers between 20000 and 21000 are
			' turned into text by the workbook control, and all others by ErrorToString.
			If errl <> 32755 Then
				If CShort(errl) > 20000 And CShort(errl) < 21000 Then
					MessageBox.Show(frmMainForm.F1Book1.ErrorNumberToText(CInt(errl)), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					MessageBox.Show("Error " & errl & Chr(13) & VB.ErrorToString(errl), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
			End If
		Finally
			' Runs on success and failure alike, turning workbook repainting back on.
			frmMainForm.F1Book1.Repaint = True
			CSC_Utilities.gRepaintOff = False
			
		End Try
		
	End Sub
End Module
