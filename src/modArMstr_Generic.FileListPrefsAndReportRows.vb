' Keeps the main form's recent-file menu and title bar in step with the registry. It loads arrear
' preferences either onto the options form or into the caller's variables, and writes a
' transaction array onto the F1Book1 sheet below row 13. ARfilelistmanage and both preference
' readers use the registry application name returned by get_sVersion, with the FILELIST and
' Preferences sections. copyTransDataToReport reads the highlight flag and color through
' GetHighlightingSetting and GetColortoAltWith, then gives each row one of two cell formats. The
' remaining routines position on, clear or remove DataGridView rows and cells, and step a
' semi-monthly schedule date.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports VCF150

Partial Module modArMstr_Generic
    Public Sub clearAllTabs()
        WriteLogItem("Entering clearAllTabs", False)
        ' Any control whose TabStop cannot be set is skipped instead of stopping the loop. Only
        ' the form's direct Controls collection is walked, so controls nested inside containers
        ' keep their tab stops.
        On Error Resume Next
        Dim C As Control
        For Each C In frmMainForm.Controls
            C.TabStop = False
        Next
        ' Lets pending window messages run so the change takes effect before the caller continues.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Rebuilds the eight-slot recent-file list from the registry, optionally pushing FileName to
    ''' the top. It then shows the used menu items, writes the list back and sets the window
    ''' caption. An empty FileName only refreshes the menu and caption from the stored list.
    ''' </summary>
    Sub ARfilelistmanage(ByRef FileName As String, ByRef TempFrm As frmMainForm)
        WriteLogItem("Entering ARfilelistmanage", False)
        'used to save the file list out to the registry for ar matters
        Dim s As Object
        Dim E As Integer
        Dim sVersion As String
        Dim sProdName As String
        Dim sTrialstr As String

        'handle trial license
        If gsInstallType = "EVALUATION" Then
            ' Appended to every menu caption and to the form title, so the trial marker shows
            ' everywhere a file name is displayed.
            sTrialstr = " (Trial License)"
        Else
            sTrialstr = ""
        End If

        sVersion = GARVANEX_Utilities.get_sVersion()
        sProdName = GARVANEX_Utilities.get_sFullVersionName("")
        Dim File1 As String = GetSetting(sVersion, "FILELIST", "1", "")
        Dim File2 As String = GetSetting(sVersion, "FILELIST", "2", "")
        Dim File3 As String = GetSetting(sVersion, "FILELIST", "3", "")
        Dim File4 As String = GetSetting(sVersion, "FILELIST", "4", "")
        Dim File5 As String = GetSetting(sVersion, "FILELIST", "5", "")
        Dim File6 As String = GetSetting(sVersion, "FILELIST", "6", "")
        Dim File7 As String = GetSetting(sVersion, "FILELIST", "7", "")
        Dim File8 As String = GetSetting(sVersion, "FILELIST", "8", "")
        If Trim(FileName) <> "" Then
            ' Only slot 1 is compared. If FileName already sits in a lower slot, for example slot
            ' 3, it is added again at the top and also moves down to slot 4. Opening the same file
            ' twice in a row leaves the list unchanged.
            If Trim(FileName) <> Trim(File1) Then
                'shift all the options downward
                File8 = File7 : File7 = File6 : File6 = File5 : File5 = File4 : File4 = File3 : File3 = File2 : File2 = File1 : File1 = FileName
            End If
        End If

        Dim iNumberOfFiles As Object
        ' The count is the highest non-empty slot, not the number of filled slots. If every slot
        ' is empty, iNumberOfFiles stays Nothing, which the comparison below treats as zero, so
        ' all eight items are hidden.
        If File8 <> "" Then
            iNumberOfFiles = 8
        Else
            If File7 <> "" Then
                iNumberOfFiles = 7
            Else
                If File6 <> "" Then
                    iNumberOfFiles = 6
                Else
                    If File5 <> "" Then
                        iNumberOfFiles = 5
                    Else
                        If File4 <> "" Then
                            iNumberOfFiles = 4
                        Else
                            If File3 <> "" Then
                                iNumberOfFiles = 3
                            Else
                                If File2 <> "" Then
                                    iNumberOfFiles = 2
                                Else
                                    If File1 <> "" Then
                                        iNumberOfFiles = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        'now set the MRU list
        For E = 1 To 8
            ' Items past the count are hidden but still get their captions below, so hidden items
            ' carry text like "&8 - ".
            If E > iNumberOfFiles Then
                TempFrm.mnufile1(E).Visible = False
            Else
                TempFrm.mnufile1(E).Visible = True
            End If
        Next
        'set the mru captions
        TempFrm.mnufile1(1).Text = "&1 - " & File1 & sTrialstr
        TempFrm.mnufile1(2).Text = "&2 - " & File2 & sTrialstr
        TempFrm.mnufile1(3).Text = "&3 - " & File3 & sTrialstr
        TempFrm.mnufile1(4).Text = "&4 - " & File4 & sTrialstr
        TempFrm.mnufile1(5).Text = "&5 - " & File5 & sTrialstr
        TempFrm.mnufile1(6).Text = "&6 - " & File6 & sTrialstr
        TempFrm.mnufile1(7).Text = "&7 - " & File7 & sTrialstr
        TempFrm.mnufile1(8).Text = "&8 - " & File8 & sTrialstr

        'update the registry
        SaveSetting(sVersion, "FILELIST", "Currentfile", FileName)
        SaveSetting(sVersion, "FILELIST", "1", File1)
        SaveSetting(sVersion, "FILELIST", "2", File2)
        SaveSetting(sVersion, "FILELIST", "3", File3)
        SaveSetting(sVersion, "FILELIST", "4", File4)
        SaveSetting(sVersion, "FILELIST", "5", File5)
        SaveSetting(sVersion, "FILELIST", "6", File6)
        SaveSetting(sVersion, "FILELIST", "7", File7)
        SaveSetting(sVersion, "FILELIST", "8", File8)

        'SET THE FORM CAPTIONS
        If Trim(FileName) <> "" Then
            TempFrm.Text = My.Application.Info.Title & " - " & File1 & sTrialstr
        Else
            TempFrm.Text = My.Application.Info.Title & sTrialstr
        End If
        WriteLogItem("Exiting FILELISTMANAGE - filename being managed is: " & s, False)
    End Sub
    ''' <summary>
    ''' Copies stored preferences onto frmOptions controls, using placeholder text or index 0 when a
    ''' key is missing. The check-box values go through a text-to-number step first, because older
    ''' stored values may be the words True or False rather than numbers.
    ''' </summary>
    Public Sub SetArrearPrefs()
        WriteLogItem("Entering SetArrearPrefs", False)
        Dim sDefversion As String
        Dim sTmp As String
        sDefversion = GARVANEX_Utilities.get_sVersion()
        frmOptions.ATTORNEYNAME.text = GetSetting(sDefversion, "Preferences", "Attorney", "Attorney Name")
        frmOptions.AttorneyFirm.Text = GetSetting(sDefversion, "Preferences", "Firm", "Firm Name")
        frmOptions.StAddress.Text = GetSetting(sDefversion, "Preferences", "StAddress", "Street Address")
        frmOptions.ADDRESS2.Text = GetSetting(sDefversion, "Preferences", "ADDRESS2", "Address 2")
        frmOptions.CityState.Text = GetSetting(sDefversion, "Preferences", "CityState", "City, State  ZIP")
        frmOptions.PhoneNo.Text = GetSetting(sDefversion, "Preferences", "PhoneNo", "(999) 999-9999")
        frmOptions.Def_directory.Text = GetSetting(sDefversion, "Preferences", "Def_file_locs", "C:\program files\alvotra\support\")
        ' GetSetting returns text, so the stored index is converted implicitly. A value outside
        ' the combo's item range makes the assignment throw.
        frmOptions.PAYAPP.SelectedIndex = GetSetting(sDefversion, "Preferences", "PAYAPP", 0)
        frmOptions.INTERESTFROM.SelectedIndex = GetSetting(sDefversion, "Preferences", "INTERESTFROM", 0)
        sTmp = GetSetting(sDefversion, "Preferences", "ShowSplash", 1)
        ' Any non-numeric value other than exactly "True" becomes 0 (unchecked). For example,
        ' "True" gives 1 and "False" or "yes" gives 0, while "1" or "2" passes through unchanged.
        If Not (IsNumeric(sTmp)) Then
            ' Introing variables to remedy Type Mismatch error when migrating from VB6 to VB.Net (5/25/2007)
            If sTmp = "True" Then
                sTmp = 1
            Else
                sTmp = 0
            End If
        End If
        frmOptions.ckShowSplash.CheckState = CShort(sTmp)
        sTmp = GetSetting(sDefversion, "Preferences", "ApplySettings", 0)  'not found and 0=zero
        If Not (IsNumeric(sTmp)) Then
            ' Introing variables to remedy Type Mismatch error when migrating from VB6 to VB.Net (5/18/2007)
            If sTmp = "True" Then
                sTmp = 1
            Else
                sTmp = 0
            End If
        End If
        frmOptions.chkApplySettings.CheckState = CShort(sTmp)
        sTmp = GetSetting(sDefversion, "Preferences", "ApplyHeadings", 1)
        If Not (IsNumeric(sTmp)) Then
            ' Introing variables to remedy Type Mismatch error when migrating from VB6 to VB.Net (5/21/2007)
            If sTmp = "True" Then
                sTmp = 1
            Else
                sTmp = 0
            End If
        End If
        frmOptions.chkApplyHeadings.CheckState = CShort(sTmp)

        ' DoHighlighting drives the alternate-color check box. copyTransDataToReport reads its
        ' highlight flag through a separate function.
        sTmp = GetSetting(sDefversion, "Preferences", "DoHighlighting", 0)
        If Not (IsNumeric(sTmp)) Then
            If sTmp = "True" Then
                sTmp = 1
            Else
                sTmp = 0
            End If
        End If
        frmOptions.chkAltColors.CheckState = CShort(sTmp)
        '28191 - next set is value or object
        sTmp = GetSetting(sDefversion, "Preferences", "ApplyCreditFwd", 0)
        If Not (IsNumeric(sTmp)) Then
            If sTmp = "True" Then
                sTmp = 1
            Else
                sTmp = 0
            End If
        End If
        frmOptions.chkApplyCreditForward.CheckState = CShort(sTmp)
        sTmp = GetSetting(sDefversion, "Preferences", "ColorToAltWith", "33023") '33023
        ' The stored value is an OLE color integer, so FromOle turns it into a Color for the
        ' button. A non-numeric stored value makes CInt throw, since this value is not normalized
        ' like the check boxes.
        frmOptions.cmdChangeColor.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(sTmp)) ' Type mismatch fix 6/2/2007
    End Sub
    ''' <summary>
    ''' Reads the same Preferences keys as SetArrearPrefs into the ByRef arguments without touching
    ''' any form. Numeric defaults are passed as numbers, and the returned text is converted
    ''' implicitly into the Short and Integer parameters. ColorToAltWith defaults to 0 here, while
    ''' SetArrearPrefs falls back to a fixed color value.
    ''' </summary>
    Public Sub GetArrearPrefs(ByVal sVersion As String, ByRef AttorneyFirm As String, ByRef ATTORNEYNAME As String, ByRef StAddress As String, ByRef ADDRESS2 As String, ByRef CityState As String, ByRef PhoneNo As String, ByRef ckShowSplash As Short, ByRef Def_directory As String, ByRef PayApplication As String, ByRef INTERESTFROM As String, ByRef ApplySettings As Short, ByRef ApplyHeadings As Short, ByRef ApplyColors As Integer, ByRef ColorToUse As String, ByRef ApplyCreditForward As Short)
        WriteLogItem("Entering GetArrearPrefs", False)
        ATTORNEYNAME = GetSetting(sVersion, "Preferences", "Attorney", "Attorney Name")
        AttorneyFirm = GetSetting(sVersion, "Preferences", "Firm", "Firm Name")
        StAddress = GetSetting(sVersion, "Preferences", "StAddress", "Street Address")
        ADDRESS2 = GetSetting(sVersion, "Preferences", "ADDRESS2", "Address 2")
        CityState = GetSetting(sVersion, "Preferences", "CityState", "City, State  ZIP")
        PhoneNo = GetSetting(sVersion, "Preferences", "PhoneNo", "(999) 999-9999")
        ckShowSplash = GetSetting(sVersion, "Preferences", "ShowSplash", 1)
        Def_directory = GetSetting(sVersion, "Preferences", "Def_file_locs", "C:\program files\alvotra\support\")
        PayApplication = GetSetting(sVersion, "Preferences", "PAYAPP", 0)
        INTERESTFROM = GetSetting(sVersion, "Preferences", "INTERESTFROM", 0)
        ApplySettings = GetSetting(sVersion, "Preferences", "ApplySettings", 0)
        ApplyHeadings = GetSetting(sVersion, "Preferences", "ApplyHeadings", 1)
        ApplyColors = GetSetting(sVersion, "Preferences", "DoHighlighting", 0)
        ColorToUse = GetSetting(sVersion, "Preferences", "ColorToAltWith", 0)
        ApplyCreditForward = GetSetting(sVersion, "Preferences", "ApplyCreditFwd", 0)
    End Sub
    ''' <summary>
    ''' Returns, in the grid's parent coordinates, the top-left corner of the grid's current cell,
    ''' for example to place a pop-up over it. The grid must have a CurrentCell, or the property
    ''' access fails.
    ''' </summary>
    Public Sub GetCellLocation(ByRef MSFlexgrid As DataGridView, ByRef xLoc As Integer, ByRef yLoc As Integer)
        ' Populates parent form with cell location based
        ' on the selected cell of the grid.


        yLoc = MSFlexgrid.Top + MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Top


        ' A cell that is scrolled out of view returns an empty rectangle, which leaves yLoc equal
        ' to the grid's Top. It is then moved just below the column headers. For example, with Top
        ' 40 and a header height 23, yLoc becomes 63.
        If yLoc <= MSFlexgrid.Top Then
            yLoc = MSFlexgrid.Top + MSFlexgrid.ColumnHeadersHeight
        End If

        xLoc = MSFlexgrid.Left + MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Left
        If xLoc <= MSFlexgrid.Left Then
            ' Falls back to the same column's cell in row 0, which gives a usable left edge when
            ' the row's own rectangle is empty. If that column is also scrolled out horizontally,
            ' the result stays at the grid's Left.
            xLoc = MSFlexgrid.Left + MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, 0, False).Left
        End If

    End Sub
    ''' <summary>
    ''' Removes the row at index iRow, and every later row moves up one index. iRow must be a valid
    ''' row index and not the grid's uncommitted new row, or Remove throws.
    ''' </summary>
    Public Sub DeleteGridRow(ByRef Flexgrid As DataGridView, ByRef iRow As Short)
        WriteLogItem("Entering DeleteGridRow iRow = " & iRow, False)
        Dim i As Object
        Dim iCount As Object
        i = Flexgrid.Rows.Count


        iCount = Flexgrid.ColumnCount
        Flexgrid.Rows.Remove(Flexgrid.Rows.Item(iRow))
    End Sub
    ''' <summary>
    ''' Blanks every cell in row iRow but keeps the row, so row indexes and the row count stay the
    ''' same, unlike DeleteGridRow.
    ''' </summary>
    Public Sub ClearGridRow(ByRef Flexgrid As DataGridView, ByRef iRow As Short)
        WriteLogItem("Entering ClearGridRow iRow = " & iRow, False)
        Dim i As Integer
        Dim iColCount As Short
        iColCount = Flexgrid.Columns.Count
        For i = 0 To iColCount - 1
            Flexgrid.Rows(iRow).Cells(i).Value = ""
        Next i
    End Sub

    ''' <summary>
    ''' Writes TransArray entries 1 to UBound onto F1Book1, entry n at sheet row n + 13, with date,
    ''' item text and amount columns. Row 13 and each written row are then formatted from column 2
    ''' to a right column taken from sDISPLAYRIGHTCOL. Entry 0 of the array is never written.
    ''' </summary>
    Public Sub copyTransDataToReport(ByRef TransArray() As modArMstr_Generic.TransactionInfo, ByVal sDISPLAYRIGHTCOL As String)
        Dim iChangeArrears As Boolean
        Dim highlightSetting As Object
        Dim iCol As Integer
        Dim MonthlyFormat As F1CellFormat
        Dim OtherTransFormat As F1CellFormat
        iChangeArrears = False
        Dim iCount As Integer
        Dim lPos As String
        Dim sPARAMTYPE As String
        Dim sHighlightColortoUse As String
        Dim ihighlightCandidateColor As Long
        WriteLogItem("Entering copyTransDataToReport", False)

        highlightSetting = GetHighlightingSetting()
        sHighlightColortoUse = GetColortoAltWith()
        '10/13/06

        If (IsNumeric(sHighlightColortoUse)) Then
            ' The color comes back as text. A numeric value is used as the pattern color;
            ' otherwise a fixed fallback color number is used.
            ihighlightCandidateColor = sHighlightColortoUse
        Else
            ihighlightCandidateColor = 11140779
        End If

        '6/23/2006
        'For purposes of mapping the arrears schedules used to apply instructions to modify data 
        'being sent to the Arrear Report, 
        'set necessary F1Cell Format Objects here

        MonthlyFormat = frmMainForm.F1Book1.CreateNewCellFormat()
        With MonthlyFormat
            Try
                ' ToUInt32 throws on a negative number, and the catch then uses 0 for the pattern
                ' color.
                .PatternFG = System.Convert.ToUInt32(ihighlightCandidateColor)
            Catch ex As Exception
                .PatternFG = System.Convert.ToUInt32(0)
            End Try
            Try
                .PatternBG = System.Convert.ToUInt32(ihighlightCandidateColor)
            Catch ex As Exception
                .PatternBG = System.Convert.ToUInt32(0)
            End Try
            .PatternStyle = 1
        End With

        ' Pattern style 0 carries no fill, so this format clears any highlight previously left on
        ' a row.
        OtherTransFormat = frmMainForm.F1Book1.CreateNewCellFormat()
        With OtherTransFormat
            .PatternStyle = 0
        End With

        If sDISPLAYRIGHTCOL <> "" Then
            If VB.Len(Trim(sDISPLAYRIGHTCOL)) > 1 Then
                ' Only the last letter is used, and a two-letter name is assumed to start with A.
                ' For example, "F" gives 70 - 65 - 2 + 1 = 4 (the same as the empty default), "H"
                ' gives 6, and "AB" gives 66 - 65 + 26 - 1 = 26.
                iCol = Asc(UCase(Right(sDISPLAYRIGHTCOL, 1))) - 65 + 26 - 2 + 1
            Else
                iCol = Asc(UCase(Right(sDISPLAYRIGHTCOL, 1))) - 65 - 2 + 1
            End If
        Else
            iCol = 4
        End If
        ' Clears the formatting of row 13 across the report columns before the transaction rows
        ' below it are formatted.
        frmMainForm.F1Book1.SetSelection(13, 2, 13, iCol)
        frmMainForm.F1Book1.SetCellFormat(OtherTransFormat)

        For iCount = 1 To UBound(TransArray)

            'legacy routines ensures that all dates are converted to date types 
            'by time they reach this function, code for issue added July 1, 2006
            'new code to insure date is produced as part of text wherever string exists for ACT area
            If IsDate(TransArray(iCount).tDate) = True Then
                ' Dates are written as Date values so the sheet stores a date. Anything that does
                ' not parse as a date is written as entered.
                frmMainForm.F1Book1.set_EntryRC(iCount + 13, cDATECOL, CDate(TransArray(iCount).tDate))
            Else
                frmMainForm.F1Book1.set_EntryRC(iCount + 13, cDATECOL, TransArray(iCount).tDate)
            End If
            sPARAMTYPE = Right(TransArray(iCount).tType, 1)
            'should be R, A, or P, the last character of tType

            frmMainForm.F1Book1.set_TextRC(iCount + 13, cITEMTYPECOL, Left(TransArray(iCount).tType, Len(TransArray(iCount).tType) - 2))
            If sPARAMTYPE = "P" Or sPARAMTYPE = "R" Or sPARAMTYPE = "A" Then
                If sPARAMTYPE = "A" Then
                    ' A-type amounts go into the paid column with their sign flipped, so 25 is
                    ' shown as -25.00. P and R amounts keep their sign, and any other type goes
                    ' into the due column instead.
                    frmMainForm.F1Book1.set_NumberRC(iCount + 13, cAMTPAIDCOL, VB6.Format((TransArray(iCount).tAmount * -1), "#0.00"))
                Else
                    frmMainForm.F1Book1.set_NumberRC(iCount + 13, cAMTPAIDCOL, VB6.Format((TransArray(iCount).tAmount), "#0.00"))
                End If
            Else
                frmMainForm.F1Book1.set_NumberRC(iCount + 13, cAMTDUECOL, VB6.Format((TransArray(iCount).tAmount), "#0.00"))
            End If
            ' The row's selection must be set before SetCellFormat, because the format is applied
            ' to whatever is currently selected.
            frmMainForm.F1Book1.SetSelection(iCount + 13, 2, iCount + 13, iCol)
            ' With highlighting on, only rows flagged tNewMonth get the colored fill. Every other
            ' row, and every row when highlighting is off, gets the no-fill format, so no
            ' highlight is left over from an earlier run.
            If highlightSetting Then
                If TransArray(iCount).tNewMonth Then
                    frmMainForm.F1Book1.SetCellFormat(MonthlyFormat) 'New Month
                Else 'new month flag
                    frmMainForm.F1Book1.SetCellFormat(OtherTransFormat) 'rest of schedule
                End If
            Else 'if it's not enabled by checkbox
                frmMainForm.F1Book1.SetCellFormat(OtherTransFormat) 'screws up colors, so turn off here
            End If 'do arrears
        Next iCount
        lPos = iCount + 13 - 1
    End Sub

    ''' <summary>
    ''' Makes BALANCEFORWARD numeric by replacing non-numeric text with "0". When the balance is
    ''' positive and the array has entries, it selects the sheet's "Rate" defined name and reads
    ''' BEGINNINGDATE as a date. Any runtime error, such as a BEGINNINGDATE that cannot be
    ''' converted, goes to the log instead of to the caller.
    ''' </summary>
    Public Sub DetermineFirstInterestDate(ByRef TransArray() As TransactionInfo)
        Dim iCount As Integer
        Dim dDateOfFirstSchedule As Object
        On Error GoTo ERROR_DETERMINE_FIRST_INTEREST_row
        If Not IsNumeric(frmMainForm.BALANCEFORWARD.text) Then
            frmMainForm.BALANCEFORWARD.text = "0"
        End If
        If CSng(frmMainForm.BALANCEFORWARD.text) > 0 Then
            frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.get_DefinedName("Rate")
            iCount = UBound(TransArray)
            If iCount > 0 Then
                dDateOfFirstSchedule = CDate(frmMainForm.BEGINNINGDATE.text)
                For iCount = 1 To iCount
                Next iCount
            End If
        End If
        Exit Sub
ERROR_DETERMINE_FIRST_INTEREST_row:
        WriteLogItem("DetermineFirstInterestDate error - " & Err.Number & " - " & Err.Description, False)
    End Sub

    ''' <summary>
    ''' Returns the next date of a twice-monthly schedule anchored on the day of dBeginTransDate,
    ''' given the current schedule date. Begin days 1 to 14 alternate with day + 14, days 15 to 27
    ''' with day - 14, and days 28 or later with day - 14 and a month-end date clamped to the
    ''' month's length.
    ''' </summary>
    Public Function CalcSemiMonthlyDate(ByRef dCurrentTransDate As Date, ByRef dBeginTransDate As Date) As Date
        Dim iDEFAULTDAY As Short
        Dim iBeginMonthDay As Short
        Dim iCurrentTransDateDay As Object
        Dim iCurrentTransDateMonth As Short
        Dim iBeginTransDateMonth As Short
        Dim iCurrentTransDateYear As Object
        Dim iDaysInMonth As Object
        On Error GoTo thereisanerror
        GARVANEX_Utilities.writeLogItem("Entering AR_Exit_the_System, dCurrentTransDate = " & dCurrentTransDate & " and dBeginTransDate = " & dBeginTransDate, False)

        iBeginMonthDay = VB.Day(dBeginTransDate)
        iCurrentTransDateDay = VB.Day(dCurrentTransDate)
        iCurrentTransDateMonth = Month(dCurrentTransDate)
        iCurrentTransDateYear = Year(dCurrentTransDate)

        If iBeginMonthDay <= 14 Then
            ' For example, with begin day 5: the current date 5 Mar gives 19 Mar, and the current
            ' date 19 Mar gives 5 Apr.
            If iBeginMonthDay = iCurrentTransDateDay Then
                iDEFAULTDAY = iBeginMonthDay + 14
                iBeginTransDateMonth = iCurrentTransDateMonth
            Else
                iDEFAULTDAY = iBeginMonthDay
                iBeginTransDateMonth = iCurrentTransDateMonth + 1
            End If
        Else
            If iBeginMonthDay > 14 And iBeginMonthDay <= 27 Then
                ' For example, with begin day 20: the current date 20 Mar gives 6 Apr, and the
                ' current date 6 Apr gives 20 Apr.
                If iBeginMonthDay = iCurrentTransDateDay Then
                    iDEFAULTDAY = iBeginMonthDay - 14
                    iBeginTransDateMonth = iCurrentTransDateMonth + 1
                Else
                    iDEFAULTDAY = iBeginMonthDay
                    iBeginTransDateMonth = iCurrentTransDateMonth
                End If
            Else
                If iBeginMonthDay > 27 Then
                    ' For example, with begin day 30: the current date 30 Jan gives 16 Feb. From
                    ' 16 Feb the next date is day 30 clamped to February's length, so 28 or 29
                    ' Feb, and a later 28 Feb goes on to 16 Mar.
                    If iCurrentTransDateDay > 27 Then
                        iDEFAULTDAY = iBeginMonthDay - 14
                        iBeginTransDateMonth = iCurrentTransDateMonth + 1
                    Else
                        Select Case iCurrentTransDateMonth
                            Case 4, 6, 9, 11
                                iDaysInMonth = 30
                            Case 1, 3, 5, 7, 8, 10, 12
                                iDaysInMonth = 31
                            Case 2
                                ' A year evenly divisible by 4 gets a 29-day February, and any
                                ' other year gets 28 days.
                                If (iCurrentTransDateYear / 4 - Int(iCurrentTransDateYear / 4)) = 0 Then
                                    iDaysInMonth = 29
                                Else
                                    iDaysInMonth = 28
                                End If
                        End Select
                        If iBeginMonthDay < iDaysInMonth Then
                            iDEFAULTDAY = iBeginMonthDay
                        Else
                            iDEFAULTDAY = iDaysInMonth
                        End If
                        iBeginTransDateMonth = iCurrentTransDateMonth
                    End If
                End If
            End If
        End If

        ' Only the "+1 month" branches can reach 13, so December rolls over to January of the
        ' following year. For example, begin day 5 with the current date 19 Dec gives 5 Jan of the
        ' next year.
        If iBeginTransDateMonth = 13 Then
            iBeginTransDateMonth = 1
            iCurrentTransDateYear = iCurrentTransDateYear + 1
        End If
        ' Built from year, month and day, so the culture's date order does not matter.
        CalcSemiMonthlyDate = DateSerial(iCurrentTransDateYear, iBeginTransDateMonth, iDEFAULTDAY)
        Exit Function
thereisanerror:
        ' Any error returns 1 January 2200 rather than raising, so callers get a far-future date
        ' instead of an exception.
        CalcSemiMonthlyDate = CDate("01/01/2200")
    End Function
    ''' <summary>
    ''' Only writes the requested on/off state to the log.
    ''' </summary>
    Public Sub CalculatorARButtonOnOff(ByRef bOn As Boolean)
        WriteLogItem("Entering CalculatorARButtonOnOff - bOn = " & bOn, False)
    End Sub
End Module
