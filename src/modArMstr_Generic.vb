' Builds parts of a report in the F1Book1 spreadsheet on frmMainForm, prepares transaction arrays
' for it, and handles program shutdown. AddRateDateToTransArray and AddSortLeveltoTransArray both
' work on the same TransactionInfo array passed by reference. The first appends zero-amount
' rate-change rows and a closing report-end row. The second tags every row with a sort level.
' AddUnderLyingOrdersToReport and AddTextToReport write to the report worksheet at rows derived
' from the shared glUnderLyingOrder, and the public flags gbStateRateExists and gbModified decide
' the interest wording and the exit prompt.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Module modArMstr_Generic

    ''' <summary>
    ''' Sort levels assigned by AddSortLeveltoTransArray; a lower number is intended to place a
    ''' transaction earlier among rows that share a date, so rate changes (1) precede support items
    ''' and payments (7, 8).
    ''' </summary>
    Private Const cl1SORTLEVEL As Integer = 1
    Private Const cl2SORTLEVEL As Integer = 2
    Private Const cl3SORTLEVEL As Integer = 3
    Private Const cl4SORTLEVEL As Integer = 4
    Private Const cl5SORTLEVEL As Integer = 5
    Private Const cl6SORTLEVEL As Integer = 6
    Private Const cl7SORTLEVEL As Integer = 7
    Private Const cl8SORTLEVEL As Integer = 8
    Private Const cl9SORTLEVEL As Integer = 9
    ''' <summary>
    ''' Public state shared with other modules; glUnderLyingOrder is the report row that
    ''' AddTextToReport pastes at, and AddUnderLyingOrdersToReport starts two rows below it.
    ''' </summary>
    Public gsGridName As String
    Public gsSelRow As Integer
    Public gbModified As Boolean
    Private Const cCOLFORUNDERLYINGORDERSTEXT As Integer = 11
    Public glUnderLyingOrder As Integer
    ''' <summary>
    ''' When False and the state is not "FIXED", AddTextToReport inserts " - no" into the interest
    ''' sentence.
    ''' </summary>
    Public gbStateRateExists As Boolean

    Private Const cAlimony As Short = 1
    Private Const cChildSupport As Short = 2
    Private Const cMSO As Short = 3
    Private Const cAdjustment As Short = 4
    Private Const cPayment As Short = 5
    Private Const cRegPayment As Short = 6
    Private Const cDSO As Short = 7

    ''' <summary>
    ''' Worksheet indices within F1Book1; cREPORTWORKSHEET is the sheet both report-building methods
    ''' write to.
    ''' </summary>
    Private Const cSTATEDATASHEET As Short = 2
    Private Const cRATEWORKSHEET As Short = 8
    Private Const cREPORTWORKSHEET As Short = 7
    Private Const cFRAMEWORKSHEET As Short = 5

    Const cDATECOL As Short = 2
    Const cITEMTYPECOL As Short = 3
    Const cAMTDUECOL As Short = 4
    Const cAMTPAIDCOL As Short = 5

    ''' <summary>
    ''' Same value as the Windows registry access right of this name, for querying a key's values.
    ''' </summary>
    Public Const KEY_QUERY_VALUE As Integer = 1

    ''' <summary>
    ''' Copies the workbook range named "StateText" through the clipboard, pastes its values onto
    ''' the report sheet, then writes the interest sentence and a fixed notice into column 2 of rows
    ''' 6 and 7.
    ''' </summary>
    Public Sub AddTextToReport()
        Dim sInterest As String
        Dim iRow As Integer
        CSC_Utilities.writeLogItem("Entering AddTextToReport", False)
        ' Clearing first ensures the paste below uses only what EditCopy puts on the clipboard.
        frmMainForm.F1Book1.ClearClipboard()
        frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.get_DefinedName("StateText")
        frmMainForm.F1Book1.EditCopy()
        ' Lets the control process pending messages so the copy completes before the sheet is
        ' switched.
        Application.DoEvents()
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        frmMainForm.F1Book1.Find("text", cREPORTWORKSHEET, 2, 2, frmMainForm.F1Book1.LastRow, 2, 0, iRow)
        iRow = modArMstr_Generic.glUnderLyingOrder
        ' The paste target is column B of the row held in glUnderLyingOrder.
        frmMainForm.F1Book1.Selection = "$B$" & iRow
        Application.DoEvents()
        ' Protection is lifted only around the paste, because a protected sheet would reject it;
        ' it is turned back on right after.
        frmMainForm.F1Book1.EnableProtection = False
        Application.DoEvents()
        frmMainForm.F1Book1.EditPasteValues()
        Application.DoEvents()
        frmMainForm.F1Book1.EnableProtection = True
        ' For example, state "KS" with no state rate gives " - no", so the line reads "<full name>
        ' - no interest rates have been applied."; "FIXED" or an existing rate leaves the suffix
        ' empty.
        If Not gbStateRateExists And frmMainForm.STATE.Text <> "FIXED" Then
            sInterest = " - no"
        Else
            sInterest = ""
        End If
        Dim fullStateName As String = GetFullStateName(frmMainForm.STATE.Text)

        ' A lookup result of "ZERO" replaces the whole sentence with the no-interest wording
        ' instead of a state name.
        If fullStateName = "ZERO" Then
            frmMainForm.F1Book1.set_TextRC(6, 2, "NO interest rates have been applied.")
        Else
            frmMainForm.F1Book1.set_TextRC(6, 2, GetFullStateName(frmMainForm.STATE.Text) & sInterest & " interest rates have been applied.")
        End If
        frmMainForm.F1Book1.set_TextRC(7, 2, "Copyright 2015 - Alvotra Software LLC - www.alvotrasoftware.example")
    End Sub

    ''' <summary>
    ''' Lists each non-empty underlying order (maintenance, child support, medical, dental) under
    ''' the "Underlying Orders" heading, one report row per order, starting two rows below
    ''' glUnderLyingOrder.
    ''' </summary>
    Public Sub AddUnderLyingOrdersToReport()
        Dim udtALimonyArray(), udtChildSupportArray(), udtMSOArray(), udtDSOArray() As JudgmentInfo
        Dim hView As Object
        Dim lNext, lRow, lFound As Integer
        Dim sOrderType As String
        Dim iFrequencyCol, iDescriptionCol, iDateCol, iAmountCol As Integer
        ' Any error jumps to EndIt, which simply returns, so a partly written list is left as is.
        On Error GoTo EndIt
        CSC_Utilities.writeLogItem("Entering AddUnderLyingOrdersToReport", False)
        Dim sState As String = frmMainForm.STATE.Text
        ' Each grid is read into a 1-based array and sorted before writing; element 0 is not used
        ' by the loops below.
        Call ReadJGridToArray(frmMainForm.FlexAlimony, udtALimonyArray)
        Call SortJArrayData(udtALimonyArray)
        Call ReadJGridToArray(frmMainForm.flexchildsupport, udtChildSupportArray)
        Call SortJArrayData(udtChildSupportArray)
        Call ReadJGridToArray(frmMainForm.flexMSO, udtMSOArray)
        Call SortJArrayData(udtMSOArray)
        Call ReadJGridToArray(frmMainForm.flexDSO, udtDSOArray)
        Call SortJArrayData(udtDSOArray)
        ' See if this form has a column assigned for the underlying orders; if so, get the column number
        sOrderType = GetSpecificField("COL4UNDERORDER")
        ' A column letter is turned into a column number from its character code, e.g. "D" is 68 -
        ' 64 = 4; a numeric setting gives column 0.
        If Not IsNumeric(sOrderType) Then
            iDateCol = Asc(sOrderType) - 64
        Else
            iDateCol = 0
        End If

        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        ' Searches only the date column for the heading; lFound stays 0 when it is absent and
        ' nothing is written.
        frmMainForm.F1Book1.Find("Underlying Orders", cREPORTWORKSHEET, 2, iDateCol, frmMainForm.F1Book1.LastRow, iDateCol, 0, lFound)
        If lFound > 0 Then
            ' The current selection is saved here and restored after the rows are written, since
            ' SetSelection moves it for each row.
            hView = frmMainForm.F1Book1.Selection
            lNext = glUnderLyingOrder + 2
            ' Column offsets are relative to iDateCol; every state except "TX" uses description
            ' +2, amount +4, frequency +5.
            If sState <> "TX" Then
                iDescriptionCol = 2
                iFrequencyCol = 5
                iAmountCol = 4
            Else 'Texas Styled report
                ' The Texas layout shifts columns by which optional orders exist: medical without
                ' dental gives amount +5 and frequency +7, dental without medical gives
                ' description +3, amount +6, frequency +7, and both or neither keep the default
                ' layout.
                If UBound(udtMSOArray) > 0 Then
                    If UBound(udtDSOArray) > 0 Then
                        iDescriptionCol = 2
                        iFrequencyCol = 5
                        iAmountCol = 4
                    Else
                        iDescriptionCol = 2
                        iFrequencyCol = 7
                        iAmountCol = 5
                    End If
                Else
                    If UBound(udtDSOArray) > 0 Then
                        iDescriptionCol = 3
                        iFrequencyCol = 7
                        iAmountCol = 6
                    Else
                        iDescriptionCol = 2
                        iFrequencyCol = 5
                        iAmountCol = 4
                    End If
                End If
            End If
            If UBound(udtALimonyArray) > 0 Then
                For lRow = 1 To UBound(udtALimonyArray)
                    ' Zero-amount rows are skipped unless their frequency is "End-Date", so rows
                    ' that mark the end of an order still appear.
                    If udtALimonyArray(lRow).jAmount = 0 And udtALimonyArray(lRow).jFrequency <> "End-Date" Then
                        GoTo SkipThisALimonyRow
                    End If
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol, udtALimonyArray(lRow).jDate)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iDescriptionCol, "Maintenance")
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iFrequencyCol, udtALimonyArray(lRow).jFrequency)
                    ' Amounts are written as text with two decimals, e.g. 250 becomes "250.00".
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iAmountCol, VB6.Format(udtALimonyArray(lRow).jAmount, "#0.00"))
                    ' Applies the alignment to column 16 of the row just written.
                    frmMainForm.F1Book1.SetSelection(lNext, 16, lNext, 16)
                    frmMainForm.F1Book1.SetAlignment(4, False, 3, 0)
                    ' lNext is shared by all four loops, so each order type continues directly
                    ' beneath the previous one.
                    lNext = lNext + 1
SkipThisALimonyRow:
                Next
            End If
            If UBound(udtChildSupportArray) > 0 Then
                For lRow = 1 To UBound(udtChildSupportArray)
                    If udtChildSupportArray(lRow).jAmount = 0 And udtChildSupportArray(lRow).jFrequency <> "End-Date" Then
                        GoTo SkipThisChildSuportRow
                    End If
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol, udtChildSupportArray(lRow).jDate)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iDescriptionCol, "Child Support")
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iFrequencyCol, udtChildSupportArray(lRow).jFrequency)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iAmountCol, VB6.Format(udtChildSupportArray(lRow).jAmount, "#0.00"))
                    frmMainForm.F1Book1.SetSelection(lNext, 16, lNext, 16)
                    frmMainForm.F1Book1.SetAlignment(4, False, 3, 0)
                    lNext = lNext + 1
SkipThisChildSuportRow:
                Next
            End If
            If UBound(udtMSOArray) > 0 Then
                For lRow = 1 To UBound(udtMSOArray)
                    If udtMSOArray(lRow).jAmount = 0 And udtMSOArray(lRow).jFrequency <> "End-Date" Then
                        GoTo SkipThisMSORow
                    End If
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol, udtMSOArray(lRow).jDate)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iDescriptionCol, "Medical Support")
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iFrequencyCol, udtMSOArray(lRow).jFrequency)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iAmountCol, VB6.Format(udtMSOArray(lRow).jAmount, "#0.00"))
                    frmMainForm.F1Book1.SetSelection(lNext, 16, lNext, 16)
                    frmMainForm.F1Book1.SetAlignment(4, False, 3, 0)
                    lNext = lNext + 1
SkipThisMSORow:
                Next
            End If
            If UBound(udtDSOArray) > 0 Then
                For lRow = 1 To UBound(udtDSOArray)
                    If udtDSOArray(lRow).jAmount = 0 And udtDSOArray(lRow).jFrequency <> "End-Date" Then
                        GoTo SkipThisDSORow
                    End If
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol, udtDSOArray(lRow).jDate)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iDescriptionCol, "Dental Support")
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iFrequencyCol, udtDSOArray(lRow).jFrequency)
                    frmMainForm.F1Book1.set_TextRC(lNext, iDateCol + iAmountCol, VB6.Format(udtDSOArray(lRow).jAmount, "#0.00"))
                    frmMainForm.F1Book1.SetSelection(lNext, 16, lNext, 16)
                    frmMainForm.F1Book1.SetAlignment(4, False, 3, 0)
                    lNext = lNext + 1
SkipThisDSORow:
                Next
            End If
            frmMainForm.F1Book1.Selection = hView
        End If
ExitIt:
        Exit Sub
EndIt:
        Resume ExitIt
    End Sub

    ''' <summary>
    ''' Appends zero-amount rows for dates where the rate table starts or ends a rate inside the
    ''' report period, then a "Report End:E" row at the report end date; month rows added later use
    ''' these as markers.
    ''' </summary>
    Public Sub AddRateDateToTransArray(ByRef TransArray() As TransactionInfo, ByRef sIntAppTime As String)
        Dim dTransStartDate, dTransEndDate, dRepEndDate, dRepStartDate, dMinDate As Date
        Dim iCount, lRow As Integer
        Dim bDateFound As Boolean
        CSC_Utilities.writeLogItem("Entering AddRateDateToTransArray", False)
        ' The purpose of this function is to add dates to the transaction array
        ' These dates may be beginning months of rate changes or just the end date
        ' they will be "blank" transactions, and later when the month dates are
        ' added, these transactions will give substance wthin their months.
        On Error GoTo EndIt
        ' The defined name "Rate" selects the rate table; its rows hold the start date in column
        ' 1, the end date in column 2 and a label in column 4.
        frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.get_DefinedName("Rate")
        If IsDate(frmMainForm.ENDINGDATE.Text) Then
            CSC_Utilities.writeLogItem("AddRateDateToTransArray - using ENDING DATE as upper report limit", False)
            ' A blank or invalid ending date falls back to today as the report's upper limit.
            dRepEndDate = CType(frmMainForm.ENDINGDATE.Text, DateTime)
        Else
            CSC_Utilities.writeLogItem("AddRateDateToTransArray ending date error - using TODAYS DATE as upper report limit", False)
            dRepEndDate = Today
        End If
        dRepStartDate = CType(frmMainForm.BEGINNINGDATE.Text, DateTime)
        iCount = UBound(TransArray)
        ' dMinDate becomes the earliest transaction date within the report period, e.g. a Jan 1 to
        ' Dec 31 report with transactions on Feb 10 and Mar 5 gives Feb 10; it stays at the report
        ' end when none fall inside.
        dMinDate = dRepEndDate
        For lRow = 1 To iCount
            ' identify the minimum date in the array that lies within the report period
            If dRepStartDate <= CType(TransArray(lRow).tDate, Date) And CType(TransArray(lRow).tDate, Date) <= dRepEndDate Then
                If CType(TransArray(lRow).tDate, Date) < dMinDate Then
                    dMinDate = CType(TransArray(lRow).tDate, Date)
                End If
            End If
        Next
        For lRow = frmMainForm.F1Book1.SelStartRow() To frmMainForm.F1Book1.SelEndRow()
            'get the rate here with the cell formatted in various methods.
            'See if the cell holds a value or a date format.  If it does, then get the value.  Each rate can only hold one rate start date and end date
            ' If text is a value
            If IsNumeric(frmMainForm.F1Book1.get_TextRC(lRow, 1)) And IsNumeric(frmMainForm.F1Book1.get_TextRC(lRow, 2)) Then
                ' Check to see if the value is a date
                If IsDate(DateTime.FromOADate(frmMainForm.F1Book1.get_TextRC(lRow, 1))) And IsDate(DateTime.FromOADate(frmMainForm.F1Book1.get_TextRC(lRow, 2))) Then
                    dTransStartDate = DateTime.FromOADate(frmMainForm.F1Book1.get_TextRC(lRow, 1))
                    dTransEndDate = DateTime.FromOADate(frmMainForm.F1Book1.get_TextRC(lRow, 2))
                Else ' If Text is not a date
                    GoTo NextsDateFromGrid
                End If
            Else 'If the text is a date
                ' With text dates, a row whose start is not a date is skipped entirely.
                If IsDate(frmMainForm.F1Book1.get_TextRC(lRow, 1)) Then
                    dTransStartDate = CType(frmMainForm.F1Book1.get_TextRC(lRow, 1), DateTime)
                    If IsDate(frmMainForm.F1Book1.get_TextRC(lRow, 2)) Then dTransEndDate = CType(frmMainForm.F1Book1.get_TextRC(lRow, 2), DateTime)
                Else ' if text is neither a date or a value
                    GoTo NextsDateFromGrid
                End If
            End If
            ' If the rate is changed in the middle of the month, the system needs add a specific date to the transaction array
            If Not IsNumeric(frmMainForm.BALANCEFORWARD.Text) Then
                ' A non-numeric balance forward is written back to the form as "0", changing the
                ' visible field as well.
                frmMainForm.BALANCEFORWARD.Text = "0"
            End If
            ' With no positive balance forward, only rate starts later than the first transaction
            ' are added, since earlier ones would come before any activity.
            If CType(frmMainForm.BALANCEFORWARD.Text, Single) <= 0 Then
                If dRepStartDate <= dTransStartDate And dTransStartDate <= dRepEndDate Then
                    ' For "MO" a rate start must fall at least one month after dMinDate, e.g. with
                    ' dMinDate Feb 10 a Mar 1 start is not added but Apr 1 is.
                    If frmMainForm.STATE.Text = "MO" Then
                        If dTransStartDate >= DateAdd(DateInterval.Month, 1, dMinDate) Then
                            iCount = iCount + 1
                            ReDim Preserve TransArray(iCount)
                            ' The ":C" suffix on tType is what AddSortLeveltoTransArray matches,
                            ' so "KS" rows become "Rate Change:C" with sort level 1.
                            TransArray(iCount).tAmount = "0"
                            TransArray(iCount).tDate = dTransStartDate
                            If frmMainForm.STATE.Text = "KS" Then
                                TransArray(iCount).tType = "Rate Change" & ":C"
                            Else
                                TransArray(iCount).tType = frmMainForm.F1Book1.get_TextRC(lRow, 4) & ":C"
                            End If
                        End If
                    Else
                        If dTransStartDate > dMinDate Then
                            iCount = iCount + 1
                            ReDim Preserve TransArray(iCount)
                            TransArray(iCount).tAmount = "0"
                            TransArray(iCount).tDate = dTransStartDate
                            If frmMainForm.STATE.Text = "KS" Then
                                TransArray(iCount).tType = "Rate Change" & ":C"
                            Else
                                TransArray(iCount).tType = frmMainForm.F1Book1.get_TextRC(lRow, 4) & ":C"
                            End If
                        End If
                    End If
                End If
            Else
                ' With a positive balance forward, every rate start inside the report period is
                ' added, regardless of dMinDate.
                If dRepStartDate <= dTransStartDate And dTransStartDate <= dRepEndDate Then
                    iCount = iCount + 1
                    ReDim Preserve TransArray(iCount)
                    TransArray(iCount).tAmount = "0"
                    TransArray(iCount).tDate = dTransStartDate
                    If frmMainForm.STATE.Text = "KS" Then
                        TransArray(iCount).tType = "Rate Change" & ":C"
                    Else
                        TransArray(iCount).tType = frmMainForm.F1Book1.get_TextRC(lRow, 4) & ":C"
                    End If
                Else
                    ' Otherwise the first rate whose end date lies inside the period adds one
                    ' untyped ":C" row; bDateFound stops later rows from adding more.
                    If dRepStartDate <= dTransEndDate And dTransEndDate <= dRepEndDate And Not bDateFound Then
                        bDateFound = True
                        iCount = iCount + 1
                        ReDim Preserve TransArray(iCount)
                        TransArray(iCount).tAmount = "0"
                        TransArray(iCount).tDate = dTransEndDate
                        TransArray(iCount).tType = ":C"
                    End If
                End If
            End If
NextsDateFromGrid:
        Next
        ' this is to add an ending date so that the report will extend the last month correctly.
        iCount = iCount + 1
        ' Growing the array by one keeps the report-end row last, after all rate rows.
        ReDim Preserve TransArray(iCount)
        TransArray(iCount).tAmount = "0"
        TransArray(iCount).tDate = dRepEndDate
        TransArray(iCount).tType = "Report End:E"
        Exit Sub
' Errors are logged and the method returns, leaving whatever rows were appended so far.
EndIt:
        CSC_Utilities.writeLogItem("AddRateDateToTransArray - error: " & Err.Number & " - " & Err.Description, False)
    End Sub

    ''' <summary>
    ''' Sets tSortLevel on each row from its exact tType text, e.g. "Payment:P" gets 7; any
    ''' unmatched type, including the bare ":C" and "Report End:E" rows, gets 6.
    ''' </summary>
    Public Sub AddSortLeveltoTransArray(ByRef TransArray() As TransactionInfo)
        Dim lRow As Integer
        CSC_Utilities.writeLogItem("Entering AddSortLeveltoTransArray", False)
        On Error GoTo EndIt
        For lRow = 1 To UBound(TransArray)
            Select Case TransArray(lRow).tType
                Case "Rate Change:C"
                    TransArray(lRow).tSortLevel = cl1SORTLEVEL
                Case "Child Support:S"
                    TransArray(lRow).tSortLevel = cl2SORTLEVEL
                Case "Medical Support:D"
                    TransArray(lRow).tSortLevel = cl3SORTLEVEL
                Case "Dental Support:F"
                    TransArray(lRow).tSortLevel = cl4SORTLEVEL
                Case "Alimony:M", "Maintenance:M"
                    TransArray(lRow).tSortLevel = cl5SORTLEVEL
                Case "Payment:P"
                    TransArray(lRow).tSortLevel = cl7SORTLEVEL
                Case "Sch Payment:R"
                    TransArray(lRow).tSortLevel = cl8SORTLEVEL
                    ' 6 is all other types
                Case Else
                    TransArray(lRow).tSortLevel = cl6SORTLEVEL
            End Select
        Next
        Exit Sub
EndIt:
        CSC_Utilities.writeLogItem("AddSortLeveltoTransArray - error: " & Err.Number & " - " & Err.Description, False)
    End Sub

    ''' <summary>
    ''' Writes each preference into the workbook field of the same purpose through
    ''' ResetFieldInARBook.
    ''' </summary>
    Public Sub ApplyPrefsToCurrentSheet(ByRef AttorneyFirm As String, ByRef ATTORNEYNAME As String, ByRef StAddress As String, ByRef ADDRESS2 As String, ByRef CityState As String, ByRef PhoneNo As String, ByRef PAYAPP As String, ByRef INTERESTFROM As String, ByRef ApplyCreditForward As Short)
        CSC_Utilities.writeLogItem("Entering ApplyPrefsToCurrentSheet", False)
        ResetFieldInARBook("FIRM", AttorneyFirm)
        ResetFieldInARBook("ATTORNEYNAME", ATTORNEYNAME)
        ResetFieldInARBook("STADDRESS", StAddress)
        ResetFieldInARBook("ADDRESS2", ADDRESS2)
        ResetFieldInARBook("CITYSTATE", CityState)

        ' An empty phone or an empty phone mask is replaced with a single space; because PhoneNo
        ' is ByRef, the caller's variable changes too.
        If PhoneNo = "" Or Trim(PhoneNo) = "(   )    -" Then PhoneNo = " "
        ResetFieldInARBook("PHONENO", PhoneNo)
        ResetFieldInARBook("PAYAPP", PAYAPP)
        ResetFieldInARBook("INTERESTFROM", INTERESTFROM)
        ' The flag is stored as text, e.g. 1 becomes "1".
        ResetFieldInARBook("CREDITFWD", CStr(ApplyCreditForward))

    End Sub

    ''' <summary>
    ''' Prompts to save modified work, restores the default printer, shows the evaluation dialog for
    ''' evaluation installs, then ends the program; only a Cancel answer returns to the caller.
    ''' </summary>
    Public Sub AR_Exit_the_System(ByRef Cancel As Short)
        Dim sRegName As String
        Dim sVersionName As String
        CSC_Utilities.writeLogItem("Entering AR_Exit_the_System", False)
        On Error GoTo UI_ErrorHandler
        sRegName = CSC_Utilities.Get_sVersion
        sVersionName = CSC_Utilities.Get_sFullVersionName("")
        frmMainForm.F1Book1.ClearClipboard()
        ' Restores the default printer recorded in the registry under this version's name.
        SetDefaultPrinterFromRegistry(sRegName) ' Set the default printer.
        If gbModified And CSC_Utilities.gsInstallType <> "EVALUATION" Then
            ' The two button styles add up to 3, the Yes/No/Cancel style, so the Yes, No and
            ' Cancel answers handled below are the ones offered.
            Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, sVersionName)
                Case MsgBoxResult.Cancel
                    ' Cancel is set to 2 and the method returns before reaching End, so the caller
                    ' can keep the program running.
                    Cancel = 2
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' If no current file is recorded in the registry, saveARFile is called with
                    ' False, otherwise with True.
                    If GetSetting(sRegName, "FILELIST", "Currentfile", "") = "" Then
                        saveARFile(False)
                    Else
                        saveARFile(True)
                    End If
                    gbModified = False
                Case MsgBoxResult.No
            End Select
        End If
        ' The main form is hidden before any evaluation dialog so only that dialog is shown.
        frmMainForm.Visible = False
        Application.DoEvents()
        ' Bring up Eval form
        If CSC_Utilities.gsInstallType = "EVALUATION" Then
            Dim frmEvalForm As New frmEvaluation()
            frmEvalForm.lblGreeting.Visible = False
            frmEvalForm.lblSalutation.Visible = True
            frmEvalForm.ShowDialog()
        End If

' Reached by falling through as well as on error, so every path except Cancel stops the program
' here.
UI_ErrorHandler:
        End
    End Sub

End Module
