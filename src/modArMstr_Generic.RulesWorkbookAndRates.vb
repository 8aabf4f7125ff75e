' Helpers that read a rules and rates workbook into the main form's two spreadsheet controls and
' look values up in it. get_latest_ABS loads the newest matching rules file into both F1Book1 and
' Stbook1. The lookup functions then search F1Book1's state data sheet by state abbreviation.
' GetStateRateData copies a state's text and rate ranges from Stbook1 into F1Book1's rate sheet
' and points the "StateText" and "Rate" names at them. The lookups save and restore F1Book1's
' active sheet, while the rate loaders leave the report sheet active.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module modArMstr_Generic


	Public Sub get_latest_ABS(ByRef frmFORM As System.Windows.Forms.Form)
		'Purpose: To Open document with the most current version of the rules
		CSC_Utilities.writeLogItem("Entering get_latest_ABS ", False)
		Dim sMajorVersion As String
		Dim sMinorVersion As String
		' Version parts are zero-padded to two digits, so version 3.5 gives "03" and "05". Trim
		' removes the leading space that Str puts before a positive number.
		If My.Application.Info.Version.Major < 10 Then
			sMajorVersion = "0" & Trim(Str(My.Application.Info.Version.Major))
		Else
			sMajorVersion = Trim(Str(My.Application.Info.Version.Major))
		End If
		If My.Application.Info.Version.Minor < 10 Then
			sMinorVersion = "0" & Trim(Str(My.Application.Info.Version.Minor))
		Else
			sMinorVersion = Trim(Str(My.Application.Info.Version.Minor))
		End If
		Dim myError As Short
        Dim sBS_Ver As String = CSC_Utilities.Get_sVersion()
		Dim sAppPath As String = BSREgSettings.GetBSSetting(sBS_Ver, "Preferences", "App_Path", "C:\Program Files\Alvotra\" & sBS_Ver & "\")
		Dim sInstallType As String
		Dim sFileName As String
		' Evaluation installs look for rules files carrying an "E" suffix before the extension.
		If CSC_Utilities.gsInstallType = "EVALUATION" Then
			sInstallType = "E"
		Else
			sInstallType = ""
		End If
		sFileName = LCase(Left(CSC_Utilities.gsVersion, 1)) & "bs"
		' With a hypothetical gsVersion of "X" on version 3.5, the extension is "xbs" and the
		' pattern is "X_0305(\d{2})\.xbs" (or "...E\.xbs" for an evaluation). The captured two
		' digits act as the revision number.
		Dim sRulesFilePattern As String = CSC_Utilities.gsVersion & "_" & sMajorVersion & sMinorVersion & "(\d{2})" & sInstallType & "\." & sFileName
		Dim rulesRegex As New System.Text.RegularExpressions.Regex(sRulesFilePattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

		Dim highestVersion As Integer = -1
		Dim sUpdatedRulesFileName As String = Nothing

		' Keeps the file with the highest captured revision. Given "X_030507.xbs" and
		' "X_030512.xbs", revision 12 wins. Starting at -1 lets revision 00 still be chosen.
		For Each foundFile As String In System.IO.Directory.GetFiles(sAppPath, "*." & sFileName)
			Dim sFileNameOnly As String = System.IO.Path.GetFileName(foundFile)
			Dim matchResult As System.Text.RegularExpressions.Match = rulesRegex.Match(sFileNameOnly)
			If matchResult.Success Then
				Dim iFoundVersion As Integer = Integer.Parse(matchResult.Groups(1).Value)
				If iFoundVersion > highestVersion Then
					highestVersion = iFoundVersion
					sUpdatedRulesFileName = foundFile
				End If
			End If
		Next

		' If nothing matches, both workbooks stay as they are and no display settings are changed.
		If String.IsNullOrWhiteSpace(sUpdatedRulesFileName) Then
			CSC_Utilities.writeLogItem("get_latest_ABS - Updated rules file " & sRulesFilePattern & " not found", False)
			Return
		End If
		CSC_Utilities.writeLogItem("get_latest_ABS - Updated rules file " & sUpdatedRulesFileName & " found", False)
        '----------------------------------------------------------
        ' Open Rules Spreadsheet
        '----------------------------------------------------------
        frmMainForm.F1Book1.Read(sUpdatedRulesFileName, myError)
        ' The same file is read into both controls. GetStateRateData later copies from Stbook1
        ' into F1Book1.
        frmMainForm.Stbook1.Read(sUpdatedRulesFileName, myError)
		CSC_Utilities.writeLogItem("get_latest_ABS - Updated rules file " & sUpdatedRulesFileName & " has been loaded", False)
		System.Windows.Forms.Application.DoEvents()

		' These display settings apply only to F1Book1 and only after a file was found.
		frmMainForm.F1Book1.ShowGridLines = False
		frmMainForm.F1Book1.ShowColHeading = False
		frmMainForm.F1Book1.ShowRowHeading = False
		frmMainForm.F1Book1.ShowTabs = VCF150.F1ShowTabsConstants.F1TabsOff
		frmMainForm.F1Book1.ShowEditBar = False
		frmMainForm.F1Book1.EnableProtection = True
		CSC_Utilities.writeLogItem("Exiting get_latest_ABS ", False)
	End Sub
	''' <summary>
	''' Finds sSTATEAbbr in column 1 of the state data sheet, from row 2 to the last row, and
	''' returns column 3 of the matched row. It returns "" when there is no match or on any error.
	''' Both paths fall through L0, so the caller's active sheet is always restored.
	''' </summary>
	Public Function GetReportSourceWKSName(ByRef sSTATEAbbr As String) As String
		GetReportSourceWKSName = ""
		On Error GoTo L0
		CSC_Utilities.writeLogItem("Entering GetReportSourceWKSName- sSTATEAbbr = " & sSTATEAbbr, False)
		Dim lActiveSheet As Integer
		Dim lMatchCount As Integer
		Dim lRow As Integer
		lActiveSheet = frmMainForm.F1Book1.Sheet
		frmMainForm.F1Book1.Sheet = cSTATEDATASHEET
		Dim iCol As Integer
		Dim iStartCol As Integer
		iStartCol = 1
		iCol = 1
		Dim iStartRow As Integer
		iStartRow = 2
		Dim iEndRow As Integer
		iEndRow = frmMainForm.F1Book1.LastRow
		frmMainForm.F1Book1.Find(sSTATEAbbr, 2, iStartRow, iStartCol, iEndRow, iCol, 0, lMatchCount)
		If lMatchCount > 0 Then
			' The matched row is taken from glUnderLyingOrder rather than from Find's own outputs.
			lRow = glUnderLyingOrder
			GetReportSourceWKSName = frmMainForm.F1Book1.get_TextRC(lRow, 3)
		End If
L0: 
		frmMainForm.F1Book1.Sheet = lActiveSheet
	End Function
	''' <summary>
	''' Works like GetReportSourceWKSName, with the same search and sheet restore, but returns
	''' column 4 of the matched row.
	''' </summary>
	Public Function GetRptDefName(ByRef sSTATEAbbr As String) As String
		GetRptDefName = ""
		CSC_Utilities.writeLogItem("Entering GetRptDefName- sSTATEAbbr = " & sSTATEAbbr, False)
		On Error GoTo L0
		Dim lMatchCount As Integer
		Dim lRow As Integer
		Dim lActiveSheet As Integer
		lActiveSheet = frmMainForm.F1Book1.Sheet
		frmMainForm.F1Book1.Sheet = cSTATEDATASHEET
		Dim iCol As Integer
		Dim iStartCol As Integer
		iStartCol = 1
		iCol = 1
		Dim iStartRow As Integer
		iStartRow = 2
		Dim iEndRow As Integer
		iEndRow = frmMainForm.F1Book1.LastRow
		frmMainForm.F1Book1.Find(sSTATEAbbr, 2, iStartRow, iStartCol, iEndRow, iCol, 0, lMatchCount)
		If lMatchCount > 0 Then
			lRow = glUnderLyingOrder
			GetRptDefName = frmMainForm.F1Book1.get_TextRC(lRow, 4)
		End If
L0: 
		frmMainForm.F1Book1.Sheet = lActiveSheet
	End Function
	''' <summary>
	''' Fills sColNames with the text in columns 7, 8, and onward of the state's matched row,
	''' stopping at the first blank cell. Index 0 is left empty, and names start at index 1. With no
	''' match or on error, the array stays at a single empty element.
	''' </summary>
	Public Sub GetRptFormulaColNames(ByRef sSTATEAbbr As String, ByRef sColNames() As String)
		On Error GoTo L0
		CSC_Utilities.writeLogItem("Entering GetRptFormulaColNames- sSTATEAbbr = " & sSTATEAbbr, False)
		Dim lMatchCount As Integer
		Dim lActiveSheet As Integer
		lActiveSheet = frmMainForm.F1Book1.Sheet
		frmMainForm.F1Book1.Sheet = cSTATEDATASHEET
		ReDim sColNames(0)
		Dim iCol As Integer
		Dim iStartCol As Integer
		iStartCol = 1
		iCol = 1
		Dim iStartRow As Integer
		iStartRow = 2
		Dim iEndRow As Integer
		iEndRow = frmMainForm.F1Book1.LastRow
		frmMainForm.F1Book1.Find(sSTATEAbbr, 2, iStartRow, iStartCol, iEndRow, iCol, 0, lMatchCount)
		If lMatchCount > 0 Then
			Dim sColName As String
			Dim iarrayIndex As Integer
			iarrayIndex = 1
			Do 
				' Column names start in the 7th column of the matched row
				sColName = frmMainForm.F1Book1.get_TextRC(glUnderLyingOrder, 6 + iarrayIndex)
				If Trim(sColName) <> "" Then
					ReDim Preserve sColNames(iarrayIndex)
					sColNames(iarrayIndex) = sColName
					iarrayIndex = iarrayIndex + 1
				Else
					Exit Do
				End If
			Loop
		End If
L0: 
		frmMainForm.F1Book1.Sheet = lActiveSheet
	End Sub
    ''' <summary>
    ''' Selects the workbook range named sFieldName and returns its text. An undefined name or any
    ''' other error returns DBNull.Value instead.
    ''' </summary>
    Public Function GetSpecificField(ByRef sFieldName As String) As Object
        On Error GoTo L0
        frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.get_DefinedName(sFieldName)
        GetSpecificField = frmMainForm.F1Book1.CtlText
        Exit Function
L0: 
        GetSpecificField = System.DBNull.Value
    End Function
    Public Sub GetStateRateData(ByRef StateName As String)
        Dim iCol As Object, iRow As Object
        Dim iSS, iESR, iER, iSC, iEC As Integer
        On Error GoTo L0
        ' Set to True first and cleared only in the error handler, so it stays True exactly when
        ' the whole copy succeeded.
        gbStateRateExists = True
        CSC_Utilities.writeLogItem("Entering GetStateRateData- StateName = " & StateName, False)

        frmMainForm.F1Book1.Sheet = cRATEWORKSHEET
        iCol = 1
        iRow = 1

        iER = frmMainForm.F1Book1.LastRow
        iEC = frmMainForm.F1Book1.LastCol

        ' The clear bounds are clamped to at least 1, so an empty rate sheet still gets a valid
        ' 1x1 clear range.
        If iER < 1 Then iER = 1
        If iEC < 1 Then iEC = 1

        frmMainForm.F1Book1.ClearRange(iCol, iRow, iER, iEC, VCF150.F1ClearTypeConstants.F1ClearAll)
        System.Windows.Forms.Application.DoEvents()

        'updates the Version number on the porportion sheet
        frmMainForm.Stbook1.Selection = frmMainForm.Stbook1.get_DefinedName("ST8VERSION")
        System.Windows.Forms.Application.DoEvents()

        'finds and copies the rates from the rate file
        frmMainForm.Stbook1.Selection = frmMainForm.Stbook1.get_DefinedName(StateName & "text")
        ' StateText will cover column F from row 1 down to the last row of the state's "text"
        ' range, because the paste starts at Interest!F1.
        Dim rngText As String = "Interest!$F$1:$F$" & CStr(frmMainForm.Stbook1.SelEndRow)
        frmMainForm.Stbook1.EditCopy()
        frmMainForm.F1Book1.Selection = "Interest!F1"
        frmMainForm.F1Book1.EditPaste()
        System.Windows.Forms.Application.DoEvents()
        frmMainForm.F1Book1.set_DefinedName("StateText", rngText)
        System.Windows.Forms.Application.DoEvents()
        frmMainForm.F1Book1.ClearClipboard()
        frmMainForm.Stbook1.ClearClipboard()

        ' iSS is read while Stbook1 is the active source and is passed to CopyRange as the copy's
        ' source.
        iSS = frmMainForm.Stbook1.SS()

        frmMainForm.Stbook1.Selection = frmMainForm.Stbook1.get_DefinedName(StateName & "rate")
        iSC = 2
        iESR = 1
        ' The end row of the state's "rate" range sets how many rows are copied. The "Rate" name
        ' then covers A2:D of that row.
        iER = frmMainForm.Stbook1.SelEndRow
        iEC = 4

        iSC = 2
        iESR = 1
        iER = iER
        iEC = 4
        rngText = "Interest!$A$2:$D$" & CStr(iER)
        frmMainForm.F1Book1.Sheet = cRATEWORKSHEET

        'Copies the rates
        frmMainForm.F1Book1.CopyRange(iSC, iESR, iER, iEC, iSS, iSC, iESR, iER, iEC)
        'found out it need to refresh
        System.Windows.Forms.Application.DoEvents()
        ' Any failure above, such as a missing "<state>rate" or "<state>text" name, jumps to L0.
        System.Windows.Forms.Application.DoEvents()
        'puts the rate name into the Rate spreadsheet
        frmMainForm.F1Book1.set_DefinedName("Rate", rngText)

        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
L0:
        ' The warning is skipped for the FIXED and ZERO states. In every case, Rate and StateText
        ' are pointed at fixed fallback rows AA2:AD2 and AA3:AD3, so formulas that use these names
        ' still resolve.
        If frmMainForm.STATE.Text <> "FIXED" And frmMainForm.STATE.Text <> "ZERO" Then
            MsgBox("Interest Rate data for the state " & StateName & " was not found in the database. Interest Rates will not be correct.", MsgBoxStyle.Critical, "Interest Rate Error")
        End If
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        rngText = "Interest!$AA$2:$AD$2"
        frmMainForm.F1Book1.set_DefinedName("Rate", rngText)
        rngText = "Interest!$AA$3:$AD$3"
        frmMainForm.F1Book1.set_DefinedName("StateText", rngText)
        gbStateRateExists = False
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' For Missouri, a beginning date earlier than 9/1/1982 is reset to 9/1/1982. And does not
    ''' short-circuit, so CDate runs on the date text for every state. Text that cannot be parsed
    ''' jumps to L0 and silently changes nothing.
    ''' </summary>
    Public Sub MOBeginDateCheck()
        On Error GoTo L0
        CSC_Utilities.writeLogItem("Entering MOBeginDateCheck", False)

        If frmMainForm.STATE.Text = "MO" And CDate(frmMainForm.BEGINNINGDATE.Text) < CDate("9/1/1982") Then
            Dim sBGDMessage As String
            sBGDMessage = "The beginning date cannot be prior to September 1, 1982." & vbCrLf & " "
            MsgBox(sBGDMessage, MsgBoxStyle.Information, "Invalid Beginning Date")
            frmMainForm.BEGINNINGDATE.Text = "9/1/1982"
        End If
L0: 
    End Sub

    ''' <summary>
    ''' Works like GetStateRateData, but reads a separate .ST8 file from the app path into a new
    ''' book view instead of using Stbook1. It copies rate columns only up to C and does not clear
    ''' the rate sheet first. On error, the message is always shown and no fallback names are set.
    ''' </summary>
    Public Sub OLDGetStateRateData(ByRef StateName As String)
        Dim NewRate As New VCF150.F1BookView
        Dim FileName As String
        Dim i, j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim h As Integer
        Dim p As Integer
        On Error GoTo L0
        CSC_Utilities.writeLogItem("Entering OLDGetStateRateData", False)

        Dim ra As String
        ra = CSC_Utilities.Get_sVersion()
        ' The file name is the app path setting followed by the version string and ".ST8".
        FileName = BSREgSettings.GetBSSetting(ra, "Preferences", "App_Path", "C:\program files\alvotra\" & CSC_Utilities.Get_sVersion() & "\") & CSC_Utilities.Get_sVersion() & ".ST8"

        Dim myError As Short
        NewRate.Read((FileName), myError)
        System.Windows.Forms.Application.DoEvents()
        NewRate.Selection = NewRate.DefinedName(StateName & "text")
        Dim rngText As String
        rngText = "Interest!$F$1:$F$" & CStr(NewRate.SelEndRow)
        NewRate.EditCopy()
        frmMainForm.F1Book1.Selection = "Interest!F1"
        frmMainForm.F1Book1.EditPaste()
        System.Windows.Forms.Application.DoEvents()
        frmMainForm.F1Book1.set_DefinedName("StateText", rngText)
        System.Windows.Forms.Application.DoEvents()
        frmMainForm.F1Book1.ClearClipboard()
        Dim iSS As Integer
        iSS = NewRate.SS()
        NewRate.Selection = NewRate.DefinedName(StateName & "rate")
        j = 2
        m = 1
        i = NewRate.SelEndRow
        n = 3
        k = 2
        l = 1
        h = i
        p = 3
        ' The "Rate" name spans A2:C down to the end row of the state's "rate" range.
        rngText = "Interest!$A$2:$C$" & CStr(i)
        frmMainForm.F1Book1.Sheet = cRATEWORKSHEET
        'Copies the rates
        frmMainForm.F1Book1.CopyRange(k, l, h, p, iSS, j, m, i, n)
        'found out it need to refresh
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        'puts the rate name into the Rate spreadsheet
        frmMainForm.F1Book1.set_DefinedName("Rate", rngText)
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
L0:
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        MsgBox("Interest Rate date for the state " & StateName & " was not in the database. Interest Rates will not be correct.", MsgBoxStyle.Critical, "Interest Rate Error")
        System.Windows.Forms.Application.DoEvents()
    End Sub

End Module
