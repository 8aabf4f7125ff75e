' Builds the arrears report. Each order grid on the main form is read into judgment or payment
' arrays, and these are expanded into one shared transaction array of dated, typed amounts.
' ExpandJArrayToTRArray turns each recurring order into its individual dated charges.
' ExpandPArrayToTRArray copies one-off payments and adjustments that fall inside the report
' window. GenerateReport drives both, then sorts and annotates the transactions and builds the
' Report worksheet of the spreadsheet control from the state's template, with one formula row per
' transaction. Both expand functions append at UBound + 1 and start reading their input at index
' 1, so slot 0 is left unused.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Module modArMstr_Generic

    ''' <summary>
    ''' Expands each order row into one transaction per due date inside the report window and
    ''' appends them to TransArray. The result becomes True only after every row is processed; on an
    ''' error the handler logs it and the result stays False, but any rows already appended stay in
    ''' TransArray. The end and begin dates fall back to the form's ENDINGDATE and BEGINNINGDATE
    ''' when omitted.
    ''' </summary>
    Public Function ExpandJArrayToTRArray(ByRef jArray() As JudgmentInfo, ByRef TransArray() As TransactionInfo, ByRef iTransType As Short, Optional ByRef dEndDate As Date = #12:00:00 AM#, Optional ByRef dBeginDate As Date = #12:00:00 AM#)
        Dim sHoldMonth As String
        Dim iHoldDay As Short
        Dim i As Integer
        Dim sTransMemo As String
        Dim dJudge As Date
        Dim dHoldJudge As Date
        Dim dEndDatetoUse As Date
        Dim dNextDate As Date
        Dim dEndOfHistory As Date
        Dim dBeginDatetoUse As Date
        Dim dPayAmount As Double
        Call writeLogItem("Entering ExpandJArrayToTRArray", False)
        On Error GoTo ExpandJArrayToTRArrayError
        ExpandJArrayToTRArray = False
        Dim dLastDate As Object
        '//--------------------------------------------------------
        '//  Loop thru entire judgment array & add data to payment array
        '//--------------------------------------------------------
        If UBound(jArray) > 0 Then
            ' The memo has the form label:letter and becomes each transaction's tType. Types not
            ' listed here leave it empty.
            Select Case iTransType
                Case eJtypes.Alim
                    sTransMemo = GetMaintAlimLabel((frmMainForm.STATE.Text)) & ":M"
                Case eJtypes.CS
                    sTransMemo = "Child Support:S"
                Case eJtypes.HOS
                    sTransMemo = "Medical Support:D"
                Case eJtypes.DOS
                    sTransMemo = "Dental Support:F"
                Case eJtypes.Adj
                    sTransMemo = "Adjustment:A"
                Case eJtypes.RegPay
                    sTransMemo = "Sch Payment:R"
            End Select

            '//-------------------------------------------------------
            '//  Determine the reporting end-date
            '//-------------------------------------------------------
            If IsNothing(dEndDate) Then
                dEndOfHistory = frmMainForm.ENDINGDATE.Text
            Else
                If VB.Year(dEndDate) < 1940 Then
                    If IsDate(frmMainForm.ENDINGDATE.Text) Then
                        dEndOfHistory = frmMainForm.ENDINGDATE.Text
                    Else
                        dEndOfHistory = Date.Today
                    End If
                Else
                    dEndOfHistory = dEndDate
                End If
            End If

            '//-------------------------------------------------------
            '//  Determine the reporting Begin-date
            '//-------------------------------------------------------
            If IsNothing(dBeginDate) Then
                ' The begin date text is converted without an IsDate check, so non-date text
                ' raises a conversion error and goes to the handler.
                dBeginDatetoUse = frmMainForm.BEGINNINGDATE.Text
            Else
                If VB.Year(dBeginDate) < 1940 Then
                    dBeginDatetoUse = frmMainForm.BEGINNINGDATE.Text
                Else
                    dBeginDatetoUse = dBeginDate
                End If
            End If
            '//-------------------------------------------------------
            '//  Assign Ending Date & Condition to test for
            '//-------------------------------------------------------
            If IsDate(dEndOfHistory) Then
                Call writeLogItem("ExpandPArrayToTRArray - using ENDING DATE as upper report limit", False)
                ' The same 1940 cut-off applies again, so a form date earlier than 1940 is
                ' replaced by today.
                If VB.Year(dEndOfHistory) < 1940 Then
                    dEndDatetoUse = Date.Today
                Else
                    dEndDatetoUse = dEndOfHistory
                End If
            Else
                Call writeLogItem("ExpandPArrayToTRArray ending date error - using TODAYS DATE as upper report limit", False)
                dEndDatetoUse = Date.Today
            End If
            '//----------------------------------------------------------
            '//  Begin looping thru the judgment array.  We will use the current
            '//      and next dates to expand out each judgment into the payment
            '//      array.  Judgment definitions carry the amount and frequency
            '//      information needed to calc all payment amounts and dates.
            '//      The data is added to the payment array where each pay row
            '//      represents a different transaction.
            '//----------------------------------------------------------
            For i = 1 To UBound(jArray)
                ' Zero-amount rows are skipped unless they are End-Date rows. A zero End-Date row
                ' still yields one zero-amount transaction on its own date when that date is in
                ' the window.
                If jArray(i).jAmount = 0 And jArray(i).jFrequency <> "End-Date" Then
                    '// do not do anything, next i element
                Else
                    dPayAmount = jArray(i).jAmount
                    ' sHoldMonth is the DateAdd/DateDiff interval and iHoldDay is the step size in
                    ' that interval. "sm" is only a marker, because semi-monthly dates are
                    ' produced by CalcSemiMonthlyDate. A frequency not matched here keeps the
                    ' previous row's values.
                    Select Case jArray(i).jFrequency
                        Case "Monthly"
                            sHoldMonth = "m"
                            iHoldDay = 1
                        Case "Weekly"
                            sHoldMonth = "ww"
                            iHoldDay = 1
                        Case "Semi-Monthly"
                            sHoldMonth = "sm"
                            iHoldDay = 1
                        Case "Bi-weekly"
                            sHoldMonth = "d"
                            iHoldDay = 14
                        Case "End-Date"
                            sHoldMonth = ""
                            iHoldDay = 1
                    End Select
                    dJudge = jArray(i).jDate
                    dHoldJudge = dJudge
                    ' Each order is charged only until the next order takes over, and the last
                    ' order runs to the end date. For example, monthly from 1/1 with the next row
                    ' dated 4/1 yields 1/1, 2/1 and 3/1; the 4/1 charge belongs to the next row.
                    ' This relies on jArray being sorted by date.
                    If i = UBound(jArray) Then
                        dNextDate = dEndDatetoUse
                    Else
                        dNextDate = jArray(i + 1).jDate
                    End If
                    ' Occurrences earlier than the begin date are stepped through but not emitted,
                    ' so the schedule stays anchored on the order's own date.
                    dLastDate = dBeginDatetoUse
                    If dNextDate > dEndDatetoUse Then
                        dNextDate = dEndDatetoUse
                    End If
                    ' Stepping continues to the end date even after passing dNextDate. Only the
                    ' test below limits which dates are emitted.
                    Do Until dHoldJudge > dEndDatetoUse
                        ' Adjustments are also emitted on a date equal to the next row's date, so
                        ' the upper bound is inclusive for them only.
                        If (dLastDate <= dHoldJudge And dHoldJudge < dNextDate) Or (dHoldJudge = dNextDate And iTransType = eJtypes.Adj) Then
                            ReDim Preserve TransArray(UBound(TransArray) + 1)
                            TransArray(UBound(TransArray)).tAmount = jArray(i).jAmount
                            TransArray(UBound(TransArray)).tDate = dHoldJudge
                            If iTransType <> eJtypes.Adj Then
                                TransArray(UBound(TransArray)).tType = sTransMemo
                            Else
                                ' An adjustment's type comes from the row's frequency text plus
                                ' ":A", unless that text is blank.
                                If Trim(jArray(i).jFrequency) = "" Then
                                    TransArray(UBound(TransArray)).tType = sTransMemo
                                Else
                                    TransArray(UBound(TransArray)).tType = jArray(i).jFrequency & ":A"
                                End If
                            End If
                        ElseIf dHoldJudge = dNextDate And iTransType = eJtypes.Adj Then
                            '//  If its an Adjustment do not do anything
                        End If
                        ' The next date is computed as an offset from the first date dJudge, not
                        ' from the previous occurrence, so rounding does not build up from step to
                        ' step.
                        Select Case jArray(i).jFrequency
                            Case "Semi-monthly", "Semi-Monthly"
                                ' The lower-case spelling is accepted here, but the first Select
                                ' matches only "Semi-Monthly".
                                dHoldJudge = CalcSemiMonthlyDate(dHoldJudge, dJudge)
                            Case "Bi-weekly", "Weekly", "Monthly"
                                ' Each step counts from the first date, so a monthly order from
                                ' 1/31 runs 1/31, 2/29, 3/31: a clipped day does not carry on.
                                dHoldJudge = DateAdd(sHoldMonth, DateDiff(sHoldMonth, dJudge, dHoldJudge) + iHoldDay, dJudge)
                            Case Else
                                ' End-Date rows and any other frequency get a single pass. Setting
                                ' the date far past any end date then ends the loop.
                                dHoldJudge = "01/01/2200"
                        End Select
                    Loop
                End If
            Next i
        End If
        ExpandJArrayToTRArray = True
        Call writeLogItem("Exiting ExpandJArrayToTRArray = " & ExpandJArrayToTRArray, False)
        Exit Function
ExpandJArrayToTRArrayError:
        Call writeLogItem("ExpandJArrayToTRArray error - " & Err.Number & " - " & Err.Description, False)
    End Function

    ''' <summary>
    ''' Copies each nonzero payment or adjustment row dated inside the report window into
    ''' TransArray, one transaction per row. It returns True on success; on an error it logs and
    ''' returns False, and rows already appended stay.
    ''' </summary>
    Public Function ExpandPArrayToTRArray(ByRef PArray() As PaymentInfo, ByRef TransArray() As TransactionInfo, ByRef iTransType As Short) As Object
        '//---------------------------------------------------------------
        '//  Subroutine will loop thru each element of the PArray
        '//      Payinfo type user defined array and add the elements
        '//      to the transaction info array which can be reported from
        '//---------------------------------------------------------------
        Dim sTransMemo As String
        Dim i As Integer
        Dim dEndOfHistory As Date
        Dim dPayDate As Date
        Dim dPayAmount As Double
        Call writeLogItem("Entering ExpandPArrayToTRArray", False)
        On Error GoTo ExpandPArrayToTRArrayError
        ExpandPArrayToTRArray = False
        ' dUBound is declared without a type, so it becomes Object; it holds the top index of
        ' PArray.
        Dim dUBound, dLastDate As Object
        dUBound = UBound(PArray)
        If dUBound > 0 Then
            Select Case iTransType
                Case eJtypes.Adj
                    sTransMemo = "Adjustment:A"
                Case eJtypes.Paym
                    sTransMemo = "Payment:P"
            End Select
            ' The end date is read from the form on every call. Unlike the judgment expansion,
            ' this function takes no end date as an argument.
            If IsDate(frmMainForm.ENDINGDATE.Text) Then
                Call writeLogItem("ExpandPArrayToTRArray - using ENDING DATE as upper report limit", False)
                dEndOfHistory = frmMainForm.ENDINGDATE.Text
            Else
                Call writeLogItem("ExpandPArrayToTRArray ending date error - using TODAYS DATE as upper report limit", False)
                dEndOfHistory = Date.Today
            End If
            For i = 1 To dUBound
                If PArray(i).pAmount = 0 Then
                    '//  do not add to Tarray
                Else
                    dPayAmount = PArray(i).pAmount
                    dPayDate = PArray(i).pDate
                    ' The begin date is converted on every row. Non-date text makes CDate fail,
                    ' which sends control to the handler and leaves the result False.
                    dLastDate = CDate(frmMainForm.BEGINNINGDATE.Text)
                    ' Both ends of the window are inclusive here. In the judgment expansion, by
                    ' contrast, the next row's date is excluded.
                    If dLastDate <= dPayDate And dPayDate <= dEndOfHistory Then
                        ReDim Preserve TransArray(UBound(TransArray) + 1)
                        TransArray(UBound(TransArray)).tAmount = PArray(i).pAmount
                        TransArray(UBound(TransArray)).tDate = dPayDate
                        ' Adjustment rows take their type from the row's pType plus ":A". Payments
                        ' use the fixed memo instead.
                        If iTransType = eJtypes.Paym Then
                            TransArray(UBound(TransArray)).tType = sTransMemo
                        Else
                            TransArray(UBound(TransArray)).tType = PArray(i).pType & ":A"
                        End If
                    End If
                End If
            Next i
        End If
        ExpandPArrayToTRArray = True
        Call writeLogItem("Exiting ExpandPArrayToTRArray = " & ExpandPArrayToTRArray, False)
        Exit Function
ExpandPArrayToTRArrayError:
        Call writeLogItem("ExpandPArrayToTRArray error - " & Err.Number & " - " & Err.Description, False)
    End Function

    ''' <summary>
    ''' Builds the full report. It gathers every grid into TRArray, picks the state or TZ template,
    ''' and sizes the Report sheet to one formula row per transaction. It then writes the data,
    ''' applies the saved preferences and defines the ArReport print range.
    ''' </summary>
    Public Sub GenerateReport()
        Dim hRpt As Integer
        Dim iFormula As Object
        Dim vDateTime As Object
        Dim TRArray() As TransactionInfo
        Dim jArray() As JudgmentInfo
        Dim pArray() As PaymentInfo
        Dim FGrid As System.Windows.Forms.Control
        Dim i As Short
        Dim AttorneyFirm As String
        Dim ATTORNEYNAME As String
        Dim StAddress As String
        Dim ADDRESS2 As String
        Dim CityState As String
        Dim PhoneNo As String
        Dim PayApplication As String
        Dim ckShowSplash As Short
        Dim INTERESTFROM As String
        Dim Def_directory As String
        Dim sSHEETLIMITCOL As String
        Dim sDISPLAYRIGHTCOL As String
        Dim sCOL1DIVIDER As String
        Dim sCOL2DIVIDER As String
        Dim sCOL3DIVIDER As String
        Dim sCOL4DIVIDER As String
        Dim ApplySettings As Short
        Dim ApplyHeadings As Short
        Dim ColorToUse As String
        Dim sWksName As String
        Dim sDefName As String
        Dim aRptFormulaColumns() As String
        Dim sIntType As String
        Dim vBaseBalance As Double
        Dim ApplyCreditForward As Short
        Dim ApplyColors As Integer
        Dim iResponse As Integer
        Dim bDed As Boolean = False
        Dim bDental As Boolean = False
        Dim bMedical As Boolean = False
        Dim bCom As Boolean = False
        Dim bBoth As Boolean = False
        Dim sState As String
        sState = frmMainForm.STATE.Text
        Call writeLogItem("Generating Report Start = " & TimeOfDay, False)

        vDateTime = TimeOfDay
        ' Resetting TRArray to slot 0 makes the expand functions append starting at index 1.
        ReDim TRArray(0)
        ' From here on, every failing statement is skipped and report building carries on, so a
        ' bad grid or cell leaves gaps rather than stopping the report.
        On Error Resume Next
        ReDim aRptFormulaColumns(0)
        '//------------------------------------------------
        '//  Loop thru each grid and fill JudgmentInfo array.
        '//------------------------------------------------
        For i = 1 To 7
            Select Case i
                Case 1
                    FGrid = frmMainForm.FlexAlimony
                Case 2
                    FGrid = frmMainForm.flexchildsupport
                Case 3
                    FGrid = frmMainForm.flexMSO
                Case 4
                    FGrid = frmMainForm.FlexAdjustment
                Case 5
                    FGrid = frmMainForm.FlexPayment
                Case 6
                    FGrid = frmMainForm.FlexRegPayment
                Case 7
                    FGrid = frmMainForm.flexDSO
            End Select
            If i = eJtypes.Paym Or i = eJtypes.Adj Then
                Call ReadPGridToArray(FGrid, pArray, i)
                Call SortPArrayData(pArray)
                Call ExpandPArrayToTRArray(pArray, TRArray, i)
            Else
                Call ReadJGridToArray(FGrid, jArray)
                ' In TX, any medical or dental rows switch the report to the TZ layout. Medical
                ' sets bMedical and dental sets bDental, and these decide which TZ columns stay
                ' shown at the end.
                If i = eJtypes.HOS Or i = eJtypes.DOS Then
                    If UBound(jArray) > 0 Then
                        If sState = "TX" Then
                            bCom = True
                            If i = eJtypes.HOS Then
                                bMedical = True
                            Else
                                bDental = True
                            End If
                        End If
                    End If
                End If
                ' Sorting must come before expansion, because each judgment's charges stop at the
                ' date of the following row.
                Call SortJArrayData(jArray)
                Call ExpandJArrayToTRArray(jArray, TRArray, i)
            End If
        Next i
        ' Sort levels are assigned before the interest rate dates are added and again afterwards,
        ' with sorts in between.
        Call AddSortLeveltoTransArray(TRArray)
        '//--------------------------------------------------------
        '//  Retrieve Interest Application
        '//--------------------------------------------------------
        sIntType = ""
        GetInterestApplication(sIntType, sState)
        Call SortTRArrayData(TRArray)
        Call AddRateDateToTransArray(TRArray, sIntType)
        Call AddSortLeveltoTransArray(TRArray)
        ' The TZ layout replaces the state's own worksheet, definition name and formula columns.
        ' Writing the STATE cell points the workbook's state-dependent content at the chosen
        ' layout.
        If bCom Then
            frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedName("STATE")
            frmMainForm.F1Book1.Entry = "TZ"
            sWksName = GetReportSourceWKSName("TZ")
            sDefName = GetRptDefName("TZ")
            Call GetRptFormulaColNames("TZ", aRptFormulaColumns)
        Else
            If sState = "TX" Then
                frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedName("STATE")
                frmMainForm.F1Book1.Entry = "TX"
            End If
            sWksName = GetReportSourceWKSName(sState)
            sDefName = GetRptDefName(sState)
            Call GetRptFormulaColNames(sState, aRptFormulaColumns)
        End If
        Call SortTRArrayData(TRArray)
        Call CheckMonthChangeinTRArray(TRArray)
        '//----------------------------------------------
        '//  Retrieve Divider position info from ther rpt_def table in the DB
        '//----------------------------------------------
        GetRptInfo(sSHEETLIMITCOL, sDISPLAYRIGHTCOL, sCOL1DIVIDER, sCOL2DIVIDER, sCOL3DIVIDER, sCOL4DIVIDER)
        ' The whole used range of the report sheet is cleared so that no rows from an earlier
        ' report remain.
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        With frmMainForm.F1Book1
            Dim vR1, vC1, vR2, vC2 As Integer
            vR1 = 1
            vC1 = 1
            vR2 = .LastRow
            vC2 = .LastCol
            .ClearRange(vR1, vC1, vR2, vC2, VCF150.F1ClearTypeConstants.F1ClearAll)
        End With
        Dim Tzshow, TZsuperShow As Boolean
        Tzshow = True
        TZsuperShow = True
        ' All TZ columns are unhidden here. They are narrowed to bMedical and bDental only after the
        ' data is in place.
        Call SetHiddenTZColumns(Tzshow, TZsuperShow)
        Call debugprintingdeifnednames()
        Application.DoEvents()
        frmMainForm.F1Book1.ClearClipboard()
        ' The state template block named by sDefName is pasted at A1 of the report sheet, with
        ' protection turned off so the paste is allowed.
        frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedName(sDefName)
        frmMainForm.F1Book1.EditCopy()
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        frmMainForm.F1Book1.Selection = "A1"
        frmMainForm.F1Book1.EnableProtection = False
        frmMainForm.F1Book1.EditPaste()
        frmMainForm.F1Book1.ClearClipboard()
        Application.DoEvents()
        '//-----------------------------------------------------
        '//  hide the summary of obligee & obligor judgments
        '//-----------------------------------------------------
        If frmMainForm.Check1.Visible = False Then
            Dim vR1, vC1, vR2, vC2 As Integer
            vR1 = 32
            vR2 = 37
            vC1 = -1
            vC2 = -1
            frmMainForm.F1Book1.ClearRange(vR1, vC1, vR2, vC2, VCF150.F1ClearTypeConstants.F1ClearAll)
        End If
        Application.DoEvents()
        '//------------------------------------------------------
        '//  copy & paste in the last formulas used for judgments
        '//------------------------------------------------------
        frmMainForm.F1Book1.Selection = sWksName & "!A15:" & sSHEETLIMITCOL & "15"
        frmMainForm.F1Book1.EditCopy()
        frmMainForm.F1Book1.EnableProtection = False
        hRpt = UBound(TRArray)
        frmMainForm.F1Book1.Selection = "Report!A15:" & sSHEETLIMITCOL & "15"
        For i = 1 To hRpt - 1
            frmMainForm.F1Book1.EditInsert(VCF150.F1ShiftTypeConstants.F1ShiftRows Or VCF150.F1ShiftTypeConstants.F1FixupAppend)
        Next i
        frmMainForm.F1Book1.ClearClipboard()
        Application.DoEvents()
        '//---------------------------------------------
        '//  Retrieve the Formulas from the * Formulas section
        '//------------------------------------------
        If sWksName = "MOFORMULAS" Then
            frmMainForm.F1Book1.Selection = sWksName & "!G14:" & sSHEETLIMITCOL & "14"
            frmMainForm.F1Book1.EditCopy()
            frmMainForm.F1Book1.Selection = "Report!G14:" & sSHEETLIMITCOL & "14"
            frmMainForm.F1Book1.EditPaste()
            frmMainForm.F1Book1.ClearClipboard()
        Else
            If UBound(aRptFormulaColumns) > 0 Then
                For i = 1 To UBound(aRptFormulaColumns)
                    frmMainForm.F1Book1.Selection = sWksName & "!$" & aRptFormulaColumns(i) & "$14"
                    iFormula = frmMainForm.F1Book1.Formula
                    frmMainForm.F1Book1.Selection = "Report!$" & aRptFormulaColumns(i) & "$14"
                    frmMainForm.F1Book1.Formula = iFormula
                Next i
            End If
        End If
        ' The FIXED layout takes its rate from the form and writes it into the cell named by the
        ' FIXEDRATECELL field.
        If frmMainForm.STATE.Text = "FIXED" Then
            Dim vFixedRate As Object = GetSpecificField("FIXEDRATECELL")
            frmMainForm.F1Book1.Selection = "Report!" & vFixedRate
            frmMainForm.F1Book1.Entry = CDbl(frmMainForm.FIXEDRATE.Text)
        End If
        frmMainForm.F1Book1.DeleteDefinedName("Rate_2")
        frmMainForm.F1Book1.DeleteDefinedName("PAYAPP_2")
        ' Row-14 formulas are copied down to row 13 + hRpt, so one row exists per transaction.
        ' With 3 transactions the range is G14 to row 16.
        frmMainForm.F1Book1.Selection = "Report!$G$14:$" & sSHEETLIMITCOL & "$" & CStr(13 + hRpt)
        frmMainForm.F1Book1.EditCopyDown()
        frmMainForm.F1Book1.ClearClipboard()
        Application.DoEvents()
        ' Protection is turned back on only after all structural edits are done.
        frmMainForm.F1Book1.EnableProtection = True
        '//------------------------------------------
        '//  ReadIn TRARray data & copy to the report
        '//------------------------------------------
        Call copyTransDataToReport(TRArray, sDISPLAYRIGHTCOL)
        '//------------------------------------------------------
        '//  Fill in Balance forward
        '//------------------------------------------------
        vBaseBalance = NZ(frmMainForm.BALANCEFORWARD.Text, 0)
        ' Row 13 sits just above the first transaction row and holds the beginning date.
        frmMainForm.F1Book1.TextRC(13, cDATECOL) = VB6.Format(frmMainForm.BEGINNINGDATE.Text, "m/d/yyyy")
        '//-----------------------------------------------------
        '//  Add in Judgment data
        '//-----------------------------------------------------
        Call AddUnderLyingOrdersToReport()
        '//------------------------------------------------------------
        '//  Set Divider line
        '//------------------------------------------------------------
        Call SetDividerShading(UBound(TRArray) + 9 + 4, sCOL1DIVIDER, sCOL2DIVIDER, sCOL3DIVIDER, sCOL4DIVIDER)
        '//-------------------------------------------------------------
        '//  Retrieve arrear preference settings from registry
        '//-------------------------------------------------------------
        Application.DoEvents()
        ' Preferences are read from the registry under the name returned by Get_sVersion. If the
        ' stored value is not numeric, CShort fails, the line is skipped and ApplySettings stays
        ' 0.
        ApplySettings = CShort(GetSetting(Get_sVersion(), "Preferences", "ApplySettings", "0"))
        If ApplySettings = 1 Then
            Call GetArrearPrefs(Get_sVersion(), AttorneyFirm, ATTORNEYNAME, StAddress, ADDRESS2, CityState, PhoneNo, ckShowSplash, Def_directory, PayApplication, INTERESTFROM, ApplySettings, ApplyHeadings, ApplyColors, ColorToUse, ApplyCreditForward)
            Call ApplyPrefsToCurrentSheet(AttorneyFirm, ATTORNEYNAME, StAddress, ADDRESS2, CityState, PhoneNo, PayApplication, INTERESTFROM, ApplyCreditForward)
        End If
        '//----------------------------------------------------------------------------
        '//  Need to set Credit Fwd value here to insurue zero amounts when adjustment inserted
        '//----------------------------------------------------------------------------
        If GetSetting(Get_sVersion(), "Preferences", "ApplyCreditFwd", "0") = "1" Then
            Call ResetFieldInARBook("CREDITFWD", "1")
        End If
        '//-----------------------------------------------------
        '//  Recalc and build up arrear array info
        '//-----------------------------------------------------
        frmMainForm.F1Book1.Sheet = cREPORTWORKSHEET
        ' Only the TZ layout is narrowed here: medical columns follow bMedical and dental columns
        ' follow bDental.
        If bCom Then
            Call SetHiddenTZColumns(bMedical, bDental)
        End If
        frmMainForm.F1Book1.Recalc()
        Dim pstrTemp As Object
        pstrTemp = "Report!$A$1:$"
        ' The print range runs from A1 to column GF when the user asks for the entire report.
        ' Otherwise it ends at sDISPLAYRIGHTCOL, and the MO test gives the same range either way.
        If frmMainForm.Check1.Visible Then
            iResponse = MsgBox("Print entire report?", vbYesNo + MsgBoxStyle.Question, "Print entire Report?")

            If iResponse = vbYes Then
                If frmMainForm.STATE.Text = "MO" Then
                    pstrTemp = pstrTemp & "GF$" '//GF is the last Col notation in Col Index in MO
                Else
                    pstrTemp = pstrTemp & "GF$" '//GF is the last Col notation
                End If
            Else
                If frmMainForm.STATE.Text = "MO" Then
                    ' sDISPLAYRIGHTCOL holds the last column letter of the short print range.
                    pstrTemp = pstrTemp & sDISPLAYRIGHTCOL & "$"
                Else
                    pstrTemp = pstrTemp & sDISPLAYRIGHTCOL & "$"
                End If
            End If
        Else
            If frmMainForm.STATE.Text = "MO" Then
                pstrTemp = pstrTemp & sDISPLAYRIGHTCOL & "$"
            Else
                pstrTemp = pstrTemp & sDISPLAYRIGHTCOL & "$"
            End If
        End If
        ' The range ends at the sheet's last used row, which is read after the rows were inserted.
        pstrTemp = pstrTemp & frmMainForm.F1Book1.LastRow
        ' The old ArReport name is removed before the new range is assigned under the same name.
        frmMainForm.F1Book1.DeleteDefinedName("ArReport")
        frmMainForm.F1Book1.DefinedName("ArReport") = pstrTemp
        Application.DoEvents()
        frmMainForm.F1Book1.ClearClipboard()
        frmMainForm.Stbook1.ClearClipboard()
        ' The book is recalculated once per transaction row, with DoEvents between passes so the
        ' form stays responsive.
        For i = 1 To hRpt
            frmMainForm.F1Book1.Recalc()
            Application.DoEvents()
        Next i
        ' These suffixed defined names are deleted once the report is built.
        frmMainForm.F1Book1.DeleteDefinedName("INTERESTFORWARD_2")
        frmMainForm.F1Book1.DeleteDefinedName("INTERESTFORWARD_3")
        frmMainForm.F1Book1.DeleteDefinedName("BALANCEFORWARD_2")
        frmMainForm.F1Book1.DeleteDefinedName("INTERESTFROM_2")
        frmMainForm.F1Book1.DeleteDefinedName("INTERESTFROM_3")

        frmMainForm.F1Book1.DeleteDefinedName("STATE_2")
        frmMainForm.F1Book1.DeleteDefinedName("STATE_3")
        frmMainForm.F1Book1.DeleteDefinedName("STATE_4")
        frmMainForm.F1Book1.DeleteDefinedName("STATE_5")
        Call writeLogItem("Generating Report end = " & Now, False)
    End Sub
End Module
