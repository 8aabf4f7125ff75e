' Keeps arrears preferences in the registry through GetSetting and SaveSetting, using the
' application name returned by CSC_Utilities.Get_sVersion and the "Preferences" section, and
' applies them to the main form and its F1Book1 workbook. Tab order follows the page selected in
' frmMainForm.SSTab1: setARtab and setArrearTab first turn every tab stop off, then call one of
' Set0ARTabs to Set3ARTabs, which only turn stops on. Other routines set print margins, shade
' divider columns, hide medical or dental columns, and copy dates and amounts between
' DataGridViews and TransactionInfo arrays. State is shared through frmMainForm, frmSplash, the
' workbook's active sheet and globals such as gbAUTOSAVE and glUnderLyingOrder.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module modArMstr_Generic
    ''' <summary>
    ''' Column number that SetHiddenTZColumns hides or shows together with the other medical
    ''' columns.
    ''' </summary>
    Private Const cSUMARREARSCOL As Integer = 22
    Public Sub getKSPrefs(ByVal sVersion As String, ByRef FORWHO As String, ByRef firm As String, ByRef StAddress As String, ByRef AddressLn2 As String, ByRef CityState As String, ByRef phone As String, ByRef dollar As Object, ByRef MAXFEE As Object, ByRef Percent As Object, ByRef MomPrtyLbl As String, ByRef DadPrtyLbl As String, ByRef AtrnyName As String, ByRef MAINTPERCENT As String, ByRef APPLYENFORCEMENT As Integer, ByRef nApplyNLTZ As Integer, ByRef sEmailaddress As String)

    End Sub
    Public Sub getMoPrefs(ByRef sVersion As Object, ByRef firm As Object, ByRef StAddress As Object, ByRef AddressLn2 As Object, ByRef CityState As Object, ByRef phone As Object)
        'NOT USING FOR NOW
    End Sub
    Public Sub SaveMOPrefToF1Book(ByRef firm As Object, ByRef StAddress As Object, ByRef AddressLn2 As Object, ByRef CityState As Object, ByRef phone As Object)

    End Sub
    Public Sub set_child_field_visibility()

    End Sub
    Public Sub SetTrusteeFee(ByRef dollar As Object, ByRef MAXFEE As Object, ByRef Percent As Object, ByRef trusteefee As Object)

    End Sub
    ''' <summary>This sub will get the user's preference and set the Arrears printing settings.</summary>

    Public Sub SetARPrefsToCurrentSheet()

        writeLogItem("Entering SetARPrefsToCurrentSheet ", False)

        Dim sPayApp, sPhoneNo, sAddress2, sAttorney, sFirm, sStAddress, sCityState, sDefDir, sIntFrom As String
        Dim nShowSplash As Short
        ' GetSetting returns 0 when the ApplySettings key is absent, so a version with no stored
        ' value takes the apply path below.
        Dim applySettings As Short = GetSetting(CSC_Utilities.Get_sVersion, "Preferences", "ApplySettings", 0)
        Dim nApplyHeadings As Short
        Dim nApplyColors As Integer
        Dim sColorToUse As String
        Dim nApplyCreditFwd As Short

        ' The preferences are loaded and pushed onto the sheet only when ApplySettings is 0; any
        ' other stored value leaves the current sheet as it is.
        If applySettings = 0 Then
            GetArrearPrefs(CSC_Utilities.Get_sVersion, sFirm, sAttorney, sStAddress, sAddress2, sCityState, sPhoneNo, nShowSplash, sDefDir, sPayApp, sIntFrom, applySettings, nApplyHeadings, nApplyColors, sColorToUse, nApplyCreditFwd)

            ApplyPrefsToCurrentSheet(sFirm, sAttorney, sStAddress, sAddress2, sCityState, sPhoneNo, sPayApp, sIntFrom, nApplyCreditFwd)

        End If

    End Sub


    Public Sub setARtab()
        ' Sets the tabStop properties of the controls according the the SSTab1
        ' active tab


        writeLogItem("Entering setARtab ", False)

        ' This must run before the Select, because the Set*ARTabs routines only set TabStop to
        ' True and would otherwise leave stops from a previously selected page active.
        clearAllTabs()  'turn tabstop off for everything

        ' A SelectedIndex outside 0 to 3 matches no case, so every control keeps its tab stop off.
        Select Case frmMainForm.SSTab1.SelectedIndex
            Case 0
                Set0ARTabs()
            Case 1
                Set1ARTabs()
            Case 2
                Set2ARTabs()
            Case 3
                Set3ARTabs()
        End Select
        ' Lets pending window messages run before returning, so the new tab stops take effect
        ' before further input is handled.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' First page: turns on tab stops for the case header fields and the first page's Command1
    ''' button, relying on the caller to have cleared all the others.
    ''' </summary>
    Public Sub Set0ARTabs()

        writeLogItem("Entering Set0ARTabs ", False)

        frmMainForm.sNAME.TabStop = True
        frmMainForm.TITLE.TabStop = True
        frmMainForm.COUNTY.TabStop = True
        frmMainForm.STATE.TabStop = True  '07/2002
        frmMainForm.CASENO.TabStop = True  '07/2002
        frmMainForm.Command1(0).TabStop = True  '07/2002
        frmMainForm.FIXEDRATE.TabStop = True

    End Sub
    Public Sub Set1ARTabs()

        writeLogItem("Entering Set1ARTabs ", False)

        ' Second page: the four obligation grids, its two buttons and the date and balance-forward
        ' fields.
        frmMainForm.FlexAlimony.TabStop = True
        frmMainForm.flexchildsupport.TabStop = True
        frmMainForm.flexMSO.TabStop = True
        frmMainForm.flexDSO.TabStop = True
        frmMainForm.Command2.TabStop = True
        frmMainForm.Command1(1).TabStop = True

        frmMainForm.BEGINNINGDATE.TabStop = True
        frmMainForm.BALANCEFORWARD.TabStop = True
        frmMainForm.ENDINGDATE.TabStop = True
        frmMainForm.INTERESTFORWARD.TabStop = True

    End Sub
    Public Sub Set2ARTabs()

        writeLogItem("Entering Set2ARTabs ", False)

        ' Third page: the three payment and adjustment grids and their buttons.
        frmMainForm.FlexRegPayment.TabStop = True
        frmMainForm.FlexAdjustment.TabStop = True
        frmMainForm.FlexPayment.TabStop = True
        frmMainForm.Command4.TabStop = True
        frmMainForm.Command1(2).TabStop = True
        frmMainForm.Command6.TabStop = True  'allow Accept Information click



    End Sub
    Public Sub Set3ARTabs()

        writeLogItem("Entering Set3ARTabs ", False)

        ' Fourth page has only the workbook display as a tab stop.
        frmMainForm.DisplayF1Book.TabStop = True

    End Sub
    Public Sub SetARDisplayViewScaleTag(ByRef iviewscale As Short)

        writeLogItem("Entering SetARDisplayViewScaleTag - iviewscale =  " & CStr(iviewscale), False)

        ' Saved as text under "ArReportScale" in the current version's Preferences, so the value
        ' survives restarts.
        SaveSetting(CSC_Utilities.Get_sVersion(), "Preferences", "ArReportScale", CStr(iviewscale))
    End Sub
    Public Sub setARDefPrintSettings(ByRef sPrintArea As String)
        writeLogItem("Entring setARDefPrintSettings", False)

        ' Header and footer sit 0.5 from the page edge and the body keeps a margin of 1 on every
        ' side, in the workbook control's own units.
        frmMainForm.F1Book1.PrintFooterMargin = 0.5
        frmMainForm.F1Book1.PrintHeaderMargin = 0.5

        frmMainForm.F1Book1.PrintTopMargin = 1
        frmMainForm.F1Book1.PrintBottomMargin = 1
        frmMainForm.F1Book1.PrintRightMargin = 1
        frmMainForm.F1Book1.PrintLeftMargin = 1

        writeLogItem("Exiting setARDefPrintSettings", False)
    End Sub
    Public Sub setARViewObligation(ByRef iButton As Short)


        writeLogItem("Entring setARViewObligation", False)

        ' Toggles the SNEAKPEEK panel and keeps the toolbar button in step with it: showing the
        ' panel presses the button and sets image 7, hiding it releases the button and sets image
        ' 8.
        If Not frmMainForm.SNEAKPEEK.Visible Then
            frmMainForm.Toolbar1.Buttons(iButton).Image = 7
            frmMainForm.Toolbar1.Buttons(iButton).Value = ComctlLib.ValueConstants.tbrPressed
            frmMainForm.SNEAKPEEK.Visible = True
        Else

            frmMainForm.Toolbar1.Buttons(iButton).Image = 8
            frmMainForm.Toolbar1.Buttons(iButton).Value = ComctlLib.ValueConstants.tbrUnpressed
            frmMainForm.SNEAKPEEK.Visible = False
        End If
    End Sub
    Public Sub setArrearTab()
        ' Sets the tabStop properties of the controls according the the SSTab1
        ' active tab

        On Error Resume Next

        writeLogItem("Entring setArrearTab", False)

        ' Form.Controls holds only the form's direct children, so this clears top-level controls
        ' only; unlike setARtab, it does not call clearAllTabs or DoEvents.
        For Each control As System.Windows.Forms.Control In frmMainForm.Controls
            control.TabStop = False
        Next

        ' Same page-to-routine mapping as setARtab; any other index leaves every cleared stop off.
        If frmMainForm.SSTab1.SelectedIndex = 0 Then
            Set0ARTabs()
        ElseIf frmMainForm.SSTab1.SelectedIndex = 1 Then
            Set1ARTabs()
        ElseIf frmMainForm.SSTab1.SelectedIndex = 2 Then
            Set2ARTabs()
        ElseIf frmMainForm.SSTab1.SelectedIndex = 3 Then
            Set3ARTabs()
        End If
    End Sub
    Public Sub TimeCountDown(ByRef iNumber)


        writeLogItem("Entring TimeCountDown", False)

        Dim tstart

        ' Shows the full count before the wait begins.
        frmSplash.Label1.Text = CStr(iNumber)
        tstart = VB.Timer

        ' Busy-waits iNumber seconds while DoEvents keeps the splash screen painting and
        ' responsive.
        ' The timer restarts at midnight; the wait ends there too.
        Do While (VB.Timer) < (tstart + iNumber) And VB.Timer >= tstart
            System.Windows.Forms.Application.DoEvents()
            ' Displays the whole seconds left, e.g. iNumber 5, tstart 100.0 and Timer 101.6 give 5
            ' + 100 − 101.6 = 3.4, which CShort rounds to 3.
            frmSplash.Label1.Text = CStr(CShort(iNumber + tstart - VB.Timer))
        Loop
    End Sub

    Public Sub TurnOffPTSuggestion()

    End Sub
    Public Sub TurnONPTSuggestion()

    End Sub
    Public Sub SetPrefsFromOlderVersion(ByVal sCurrentVersion As String)
        'This Scope sets the VB preference when updated version runs for the first time
        Dim sPrefaceVersion As String
        Dim sPrefaceLowerVersion As String

        ' The preceding version keeps the first two characters and subtracts one from the last
        ' two, padded to two digits, e.g. "1205" becomes "12" & "04" = "1204"; CInt raises an
        ' error if the last two characters are not a number, and nothing here handles it.
        sPrefaceVersion = Microsoft.VisualBasic.Left(sCurrentVersion, 2)
        Dim sCurrentLowerVersion As String = Microsoft.VisualBasic.Right(sCurrentVersion, 2)
        sPrefaceLowerVersion = CStr(CInt(sCurrentLowerVersion) - 1)

        If Len(sPrefaceLowerVersion) = 1 Then sPrefaceLowerVersion = "0" & sPrefaceLowerVersion

        Dim CityState, StAddress, AttorneyFirm, ADDRESS2, PhoneNo, Def_Dir As String
        Dim ApplySettings, ckShowSplash, ApplyHeadings As Short
        Dim ApplyColors As Integer
        Dim ColorToUse, PAYAPP, INTERESTFROM, Attorney As String
        Dim ApplyCreditForward As Short

        ' Reads the preferences stored under the preceding version's name; the saving call then
        ' copies only the values SaveArrearsPreferences accepts, so the color settings are not
        ' written under the current version.
        GetArrearPrefs(sPrefaceVersion & sPrefaceLowerVersion, AttorneyFirm, Attorney, StAddress, ADDRESS2, CityState, PhoneNo, ckShowSplash, Def_Dir, PAYAPP, INTERESTFROM, ApplySettings, ApplyHeadings, ApplyColors, ColorToUse, ApplyCreditForward)
        SaveArrearsPreferences(CSC_Utilities.Get_sVersion, AttorneyFirm, Attorney, StAddress, ADDRESS2, CityState, PhoneNo, ckShowSplash, Def_Dir, PAYAPP, INTERESTFROM, ApplySettings, ApplyHeadings)

        ' The credit-forward setting from the preceding version is applied to the open sheet even
        ' though it is not saved above.
        ApplyPrefsToCurrentSheet(AttorneyFirm, Attorney, StAddress, ADDRESS2, CityState, PhoneNo, PAYAPP, INTERESTFROM, ApplyCreditForward)

    End Sub
    Public Sub SaveArrearsPreferences(ByVal sVersion As String, ByVal AttorneyFirm As String, ByVal ATTORNEYNAME As String, _
                                      ByVal StAddress As String, ByVal ADDRESS2 As String, ByVal CityState As String, ByVal PhoneNo As String, ByVal ckShowSplash As Short, _
                                      ByVal Def_Dir As String, ByVal PayApplication As String, ByVal INTERESTFROM As String, ByVal ApplySettings As Short, ByVal ApplyHeadings As Short)

        ' Each value goes to the Preferences section under the given version name; the Short
        ' values are stored as text and come back through GetSetting as strings. Saving a nonzero
        ' ApplySettings stops SetARPrefsToCurrentSheet from reapplying preferences on later calls.
        SaveSetting(sVersion, "Preferences", "Attorney", ATTORNEYNAME)
        SaveSetting(sVersion, "Preferences", "Firm", AttorneyFirm)
        SaveSetting(sVersion, "Preferences", "StAddress", StAddress)
        SaveSetting(sVersion, "Preferences", "ADDRESS2", ADDRESS2)
        SaveSetting(sVersion, "Preferences", "CityState", CityState)
        SaveSetting(sVersion, "Preferences", "PhoneNo", PhoneNo)
        SaveSetting(sVersion, "Preferences", "ShowSplash", CStr(ckShowSplash))
        SaveSetting(sVersion, "Preferences", "Def_file_locs", Def_Dir)
        SaveSetting(sVersion, "Preferences", "PAYAPP", PayApplication)
        SaveSetting(sVersion, "Preferences", "INTERESTFROM", INTERESTFROM)
        SaveSetting(sVersion, "Preferences", "ApplySettings", CStr(ApplySettings))
        SaveSetting(sVersion, "Preferences", "ApplyHeadings", CStr(ApplyHeadings))

    End Sub
    Public Sub CheckMonthChangeinTRArray(ByRef TransArray() As TransactionInfo)


        ' Any error, such as a tDate that CDate cannot convert or an array with no element 1, ends
        ' the sub silently, keeping the flags set up to that point.
        On Error GoTo Err_CheckGrid

        Dim i As Integer
        Dim nLastItem As Integer = UBound(TransArray)
        Dim CurrentItemMonth, TransArrayMonth
        Dim RUNLOOP As Boolean = True
        ' tNewMonth alternates between True and False for each calendar-month group, starting with
        ' True at element 1; element 0 is never examined. Example: Jan 5 and Jan 20 2020 are True,
        ' Feb 3 and Feb 10 2020 are False, and Feb 1 2021 is True again.
        TransArray(1).tNewMonth = RUNLOOP
        TransArrayMonth = Month(CDate(TransArray(1).tDate))
        Dim CurrentItemYear
        Dim TransArrayYear As Object = Year(CDate(TransArray(1).tDate))
        'make change to check to see if it's the same month as the last and the year is -chk 8/13/2002
        For i = 2 To nLastItem
            CurrentItemMonth = Month(CDate(TransArray(i).tDate))
            CurrentItemYear = Year(CDate(TransArray(i).tDate))
            ' A month change alone counts as a new month even if the year also changed; the year
            ' is tracked so that the same month in a later year still flips.
            If CurrentItemMonth <> TransArrayMonth Then
                ' The year is also updated here, so the ElseIf branch later compares against the
                ' year of the current group.
                If CurrentItemYear <> TransArrayYear Then
                    TransArrayYear = CurrentItemYear
                End If
                TransArrayMonth = CurrentItemMonth
                RUNLOOP = Not RUNLOOP
                TransArray(i).tNewMonth = RUNLOOP
            ElseIf CurrentItemYear <> TransArrayYear Then
                TransArrayMonth = CurrentItemMonth
                TransArrayYear = CurrentItemYear
                RUNLOOP = Not RUNLOOP
                TransArray(i).tNewMonth = RUNLOOP
            Else
                TransArray(i).tNewMonth = RUNLOOP
            End If
        Next i

        Exit Sub
Err_CheckGrid:
    End Sub
    Public Function GetHighlightingSetting() As Boolean
        '06/2004
        Dim sHIGHLIGHTYN As Short
        On Error GoTo Err_GetHighlightingSetting
        ' A stored 0, or a missing key, gives False; any other number gives True; text that will
        ' not convert to Short sends control to the handler, which also returns False.
        sHIGHLIGHTYN = GetSetting(CSC_Utilities.Get_sVersion(), "Preferences", "DoHighlighting", 0)
        If sHIGHLIGHTYN = False Then
            GetHighlightingSetting = False
        Else
            GetHighlightingSetting = True
        End If

        Exit Function
Err_GetHighlightingSetting:
        GetHighlightingSetting = False
    End Function


    Public Function GetColortoAltWith() As String
        ' returns a string ColortoAltWith as the passed parameter
        On Error GoTo Err_GetColortoAltWith
        ' Returns the stored text unchanged, with "11140779" when the key is missing and "FFFFF"
        ' if reading fails; callers do any conversion to a color.
        GetColortoAltWith = GetSetting(CSC_Utilities.Get_sVersion(), "Preferences", "ColorToAltWith", "11140779")
        Exit Function
Err_GetColortoAltWith:
        GetColortoAltWith = "FFFFF"
    End Function
    ''' <summary>
    ''' Fills each of the six ByRef outputs with one GetSpecificField call, passing the output's own
    ''' name as the key.
    ''' </summary>
    Public Sub GetRptInfo(ByRef SHEETLIMITCOL As String, ByRef DISPLAYRIGHTCOL As String, ByRef COL1DIVIDER As String, ByRef COL2DIVIDER As String, ByRef COL3DIVIDER As String, ByRef COL4DIVIDER As String)

        ' This sub records the end of the data range for a report according to
        ' the sReportName field passed to it

        SHEETLIMITCOL = GetSpecificField("SHEETLIMITCOL")
        DISPLAYRIGHTCOL = GetSpecificField("DISPLAYRIGHTCOL")
        COL1DIVIDER = GetSpecificField("COL1DIVIDER")
        COL2DIVIDER = GetSpecificField("COL2DIVIDER")
        COL3DIVIDER = GetSpecificField("COL3DIVIDER")
        COL4DIVIDER = GetSpecificField("COL4DIVIDER")

    End Sub
    Public Sub SetDividerShading(ByVal nLastRow As Integer, ByVal sCOL1DIVIDER As String, ByVal sCOL2DIVIDER As String, ByVal sCOL3DIVIDER As String, ByVal sCOL4DIVIDER As String)

        ' This Sub swiches the background color to a gray one in the different
        ' sections of a report in order to differentiate one transaction from the
        ' other

        Dim ColorToAltWith As System.Drawing.Color
        Dim sCOL1DIVIDER1, sCOL2DIVIDER1, sCOL3DIVIDER1, sCOL4DIVIDER1
        Dim iBorder As VCF150.F1CellFormat
        ' Foreground and background use the same color with PatternStyle 1, giving one solid fill
        ' that is reused for every divider column below.
        ColorToAltWith = System.Drawing.ColorTranslator.FromOle(12566463)
        iBorder = frmMainForm.F1Book1.CreateNewCellFormat
        With iBorder
            .PatternFG = System.Convert.ToUInt32(System.Drawing.ColorTranslator.ToOle(ColorToAltWith))
            .PatternBG = System.Convert.ToUInt32(System.Drawing.ColorTranslator.ToOle(ColorToAltWith))
            .PatternStyle = 1
        End With

        ' A nonempty, non-numeric divider is read as a column letter and converted to a 1-based
        ' number: "C" is 67 − 64 = 3, and "AB" is (65 − 64) × 26 + (66 − 64) = 28. Only the first
        ' and last characters are used. Numeric or empty dividers are skipped.
        If Not IsNumeric(sCOL1DIVIDER) And sCOL1DIVIDER <> "" Then
            sCOL1DIVIDER1 = 0
            If len(sCOL1DIVIDER) > 1 Then
                sCOL1DIVIDER1 = sCOL1DIVIDER1 + (Asc(Left(sCOL1DIVIDER, 1)) - 64) * 26
            End If
            sCOL1DIVIDER1 = sCOL1DIVIDER1 + (Asc(Right(sCOL1DIVIDER, 1)) - 64)
            ' Selects that single column from row 9 through nLastRow and applies the shaded format
            ' to it.
            frmMainForm.F1Book1.SetSelection(9, CInt(sCOL1DIVIDER1), nLastRow, CInt(sCOL1DIVIDER1))
            frmMainForm.F1Book1.SetCellFormat(iBorder)
        End If
        ' Same conversion and shading for the second divider; the third and fourth below follow
        ' the same steps.
        If Not IsNumeric(sCOL2DIVIDER) And sCOL2DIVIDER <> "" Then
            sCOL2DIVIDER1 = 0
            If len(sCOL2DIVIDER) > 1 Then
                sCOL2DIVIDER1 = sCOL2DIVIDER1 + (Asc(Left(sCOL2DIVIDER, 1)) - 64) * 26
            End If
            sCOL2DIVIDER1 = sCOL2DIVIDER1 + (Asc(Right(sCOL2DIVIDER, 1)) - 64)
            frmMainForm.F1Book1.SetSelection(9, CInt(sCOL2DIVIDER1), nLastRow, CInt(sCOL2DIVIDER1))
            frmMainForm.F1Book1.SetCellFormat(iBorder)
        End If
        If Not IsNumeric(sCOL3DIVIDER) And sCOL3DIVIDER <> "" Then
            sCOL3DIVIDER1 = 0
            If len(sCOL3DIVIDER) > 1 Then
                sCOL3DIVIDER1 = sCOL3DIVIDER1 + (Asc(Left(sCOL3DIVIDER, 1)) - 64) * 26
            End If
            sCOL3DIVIDER1 = sCOL3DIVIDER1 + (Asc(Right(sCOL3DIVIDER, 1)) - 64)
            frmMainForm.F1Book1.SetSelection(9, CInt(sCOL3DIVIDER1), nLastRow, CInt(sCOL3DIVIDER1))
            frmMainForm.F1Book1.SetCellFormat(iBorder)
        End If
        If Not IsNumeric(sCOL4DIVIDER) And sCOL4DIVIDER <> "" Then
            sCOL4DIVIDER1 = 0
            If len(sCOL4DIVIDER) > 1 Then
                sCOL4DIVIDER1 = sCOL4DIVIDER1 + (Asc(Left(sCOL4DIVIDER, 1)) - 64) * 26
            End If
            sCOL4DIVIDER1 = sCOL4DIVIDER1 + (Asc(Right(sCOL4DIVIDER, 1)) - 64)
            frmMainForm.F1Book1.SetSelection(9, CInt(sCOL4DIVIDER1), nLastRow, CInt(sCOL4DIVIDER1))
            frmMainForm.F1Book1.SetCellFormat(iBorder)
        End If

    End Sub
    Public Sub GetInterestApplication(ByRef sIntAppTime As String, ByRef sSTATEAbbr As String)
        ' "B" is the default and the only fallback; the sub returns either "B" or "E" unless an
        ' error occurs before the check below.
        sIntAppTime = "B"
        Dim nrow As Integer
        writeLogItem("Entering GetInterestApplication - sSTATEAbbr = " & sSTATEAbbr, False)

        Dim lFILEoldSHEET As Integer
        Dim newrow, COLNUM As Integer
        Dim found As Integer
        On Error GoTo Err_GetInterestApplication

        ' Saves the active sheet so it can be restored; the error label is also reached by falling
        ' through, so the restore runs on both the normal and the error path.
        lFILEoldSHEET = frmMainForm.F1Book1.Sheet
        frmMainForm.F1Book1.Sheet = cSTATEDATASHEET
        COLNUM = 1
        newrow = 1
        ' Searches the state data sheet for the state abbreviation; a positive found value means a
        ' match.
        frmMainForm.F1Book1.Find(sSTATEAbbr, 2, 2, COLNUM, frmMainForm.F1Book1.LastRow, newrow, 0, found) 'go to 1001 sheet (rulebook) to read NJ ACCOUNT settings
        If found > 0 Then
            nrow = glUnderLyingOrder
            ' The row comes from the global glUnderLyingOrder, and the first character of column 5
            ' in that row is taken as the timing code.
            sIntAppTime = Left(frmMainForm.F1Book1.TextRC(nrow, 5), 1)   'which picks up an "B" or "E"
        End If

        ' Anything other than "B" or "E", including an empty cell, falls back to "B".
        If sIntAppTime <> "B" And sIntAppTime <> "E" Then sIntAppTime = "B"


Err_GetInterestApplication:
        frmMainForm.F1Book1.Sheet = lFILEoldSHEET

    End Sub
    Public Sub SetDiabledListContents(ByVal bDisabVisible As Boolean, ByRef ChildAPPDElistbox As System.Windows.Forms.Control)

    End Sub
    Public Sub getTXPrefs(ByVal sVersion As String, ByRef FORWHO As String, ByRef firm As String, ByRef StAddress As String, ByRef AddressLn2 As String, ByRef CityState As String, ByRef phone As String, ByRef dollar As Object, ByRef MAXFEE As Object, ByRef Percent As Object, ByRef MomPrtyLbl As String, ByRef DadPrtyLbl As String, ByRef AtrnyName As String)

    End Sub

    Public Sub SaveCurrentFile(ByRef bResave As Boolean)
        ' Delegates directly to saveARFile, passing bResave through unchanged.
        saveARFile(bResave)
    End Sub
    Public Sub SetautoSaveTimer()
        ' The auto-save timer runs exactly while the global gbAUTOSAVE is True.
        frmMainForm.Timer1.Enabled = gbAUTOSAVE
    End Sub

    Public Sub PopulateJGridfromAnotherGrid(ByRef ToFlexgrid As System.Windows.Forms.DataGridView, ByRef FromFlexgrid As System.Windows.Forms.DataGridView)

        writeLogItem("Entering PopulateJGridfromAnotherGrid", False)

        Dim i As Integer
        Dim fromFlexRows As Integer
        Dim toFlexRows As Integer

        ' Rows are appended after any existing rows in the target, which is never cleared here.
        fromFlexRows = FromFlexgrid.Rows.Count - 1
        toFlexRows = ToFlexgrid.Rows.Count()


        ' Copying starts at source row 0 and includes the last row.
        If fromFlexRows >= 0 Then


            For i = 0 To fromFlexRows
                'Make sure no blank row is added to the grid.
                If IsDate(FromFlexgrid.Rows(i).Cells(0).Value) And IsNumeric(FromFlexgrid.Rows(i).Cells(1).Value) Then

                    ' Source column 0 (the date) goes to target column 1 and source column 1 (the
                    ' number) to column 2; target column 0 is left empty. toFlexRows follows the
                    ' row count, so toFlexRows − 1 is the row just added.
                    ToFlexgrid.Rows.Add()
                    toFlexRows = toFlexRows + 1
                    ToFlexgrid.Rows(toFlexRows - 1).Cells(1).Value = FromFlexgrid.Rows(i).Cells(0).Value
                    ToFlexgrid.Rows(toFlexRows - 1).Cells(2).Value = FromFlexgrid.Rows(i).Cells(1).Value
                End If
            Next i

        Else

        End If



    End Sub
    Public Sub PopulateJGridfromArray(ByRef Flexgrid As System.Windows.Forms.DataGridView, ByRef jArray() As TransactionInfo)

        writeLogItem("Entering PopulateJGridfromAnotherGrid", False)

        Dim i As Integer
        Dim jArrayRows As Integer
        Dim currRows As Integer
        ' The row count is taken before Clear, so the trimming test below compares against the
        ' grid's earlier size.
        currRows = Flexgrid.Rows.Count()
        'NEED TO CLEAR FLEXGRID
        Flexgrid.Rows.Clear()


        ' An array with only element 0 is treated as having one row when deciding how far to trim.
        If UBound(jArray) = 0 Then
            jArrayRows = 1
        Else
            jArrayRows = UBound(jArray)
        End If


        If currRows > 2 Then

            If currRows > UBound(jArray) + 1 Then
                For i = Flexgrid.Rows.Count() - 1 To jArrayRows + 1 Step -1
                    Flexgrid.Rows.Remove(Flexgrid.Rows(i))
                Next i
            End If

        End If

        If (UBound(jArray) > 0) Then
            ' Starts at element 1, so element 0 is never copied, matching
            ' CheckMonthChangeinTRArray.
            For i = 1 To UBound(jArray)
                ' Each element with an amount and a valid date adds the next grid row; the others
                ' add no row.
                If Not IsNothing(jArray(i).tAmount) And IsDate(jArray(i).tDate) Then
                    ' The date goes to column 0 and the amount to column 1, the same layout
                    ' PopulateJGridfromAnotherGrid reads from its source grid.
                    Dim iNewRow As Integer = Flexgrid.Rows.Add()

                    Flexgrid.Rows(iNewRow).Cells(0).Value = jArray(i).tDate
                    Flexgrid.Rows(iNewRow).Cells(1).Value = jArray(i).tAmount
                End If
            Next i

        Else
        End If

    End Sub
    Public Sub SetHiddenTZColumns(ByRef bMedical As Boolean, ByRef bDental As Boolean)
        ' Each flag controls its own six columns independently: the medical set includes
        ' cCOLFORUNDERLYINGORDERSTEXT and cSUMARREARSCOL, and a False flag hides its set while
        ' True shows it.
        With frmMainForm.F1Book1
            .set_ColHidden(8, Not bMedical) 'mpct
            .set_ColHidden(cCOLFORUNDERLYINGORDERSTEXT, Not bMedical) 'mpct
            .set_ColHidden(14, Not bMedical) 'mpct
            .set_ColHidden(cSUMARREARSCOL, Not bMedical) 'mpct
            .set_ColHidden(25, Not bMedical) 'mpct
            .set_ColHidden(28, Not bMedical) 'mpct

            .set_ColHidden(9, Not bDental) 'dpct
            .set_ColHidden(12, Not bDental) 'dpct
            .set_ColHidden(15, Not bDental) 'dpct
            .set_ColHidden(23, Not bDental) 'dpct
            .set_ColHidden(26, Not bDental) 'dpct
            .set_ColHidden(29, Not bDental) 'dpct

        End With

    End Sub
    Public Sub SetParentingTimeSuggestion()

    End Sub
    Public Sub SetKS12KBS(ByRef fname As String, Optional ByRef nVersionOverride As Integer = 0)
    End Sub
    Public Sub AddPre2012DefNameDefaults(ByRef InputData As Object, ByRef Cellcontent As Object)

    End Sub

    Public Sub RefreshVersionSpecificLabels()

    End Sub
    Public Sub SetKSPTUSERMODE(ByRef nVal As Integer)

    End Sub
    Public Sub RefreshGTControls(ByRef oControlname As System.Windows.Forms.Control, ByRef vCellContent As Object)

    End Sub
    Public Sub DisplayAO284Warning(ByRef fname As String)

    End Sub
    Public Sub Setesignature()

    End Sub
    Public Sub SetLabelsforOlderVersion()
    End Sub
    Public Function SetCSTLinkStatus(ByRef nAllowCSTLink As Integer) As Boolean

    End Function
    Public Function AddV32DefNameDefaults(ByRef InputData As Object, ByRef Cellcontent As Object) As Boolean

    End Function
    Public Sub SetAllRowHeights(ByVal flexgrid As System.Windows.Forms.DataGridView)
        Dim nRowCount As Integer
        Dim nCrow As Integer
        ' Every row, including the last, gets the height of GTMaskDate1 plus 5 so the rows match
        ' that control; an empty grid gives −1, and the loop does not run.
        nRowCount = flexgrid.Rows.Count() - 1
        For nCrow = 0 To nRowCount

            With flexgrid
                .Rows(nCrow).Height = frmMainForm.GTMaskDate1.Height + 5
            End With
        Next

    End Sub

End Module
