' Moves rows between the form's DataGridView grids and arrays of PaymentInfo and JudgmentInfo
' records, sorts those arrays by date, and writes them back. It also reopens files from the
' recent-file list, advances the wizard tabs, and frames named report views in the spreadsheet
' display. Each grid is sorted in three steps: read it into an array, sort the array, then
' repopulate the grid. ReadPGridToArray leaves slot 0 unused, and RePopulateJGridfromArray reads
' from index 1. Advancing from the obligations tab sorts its grids first, so row 0 of each holds
' its earliest date for the beginning-date check.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.VisualBasic.FileIO
Imports VCF150
Imports System.IO
Imports System.ComponentModel
Imports AxSftMaskLib70

Partial Module modArMstr_Generic

    ''' <summary>
    ''' Copies qualifying grid rows into PArray and sets each record's type according to nType. The
    ''' array is rebuilt from scratch on every call.
    ''' </summary>
    Function ReadPGridToArray(ByRef Flexgrid As DataGridView, ByRef PArray() As PaymentInfo, ByRef nType As Short) As Object
        Dim i As Integer
        Dim nIncremen As Object

        'Store FlexGrid into an Array
        ReDim PArray(0)
        writeLogItem("Entering ReadPGridToArray", False)
        ' Slot 0 is never filled, so records start at index 1 and nIncremen always points at the
        ' next free slot. After n qualifying rows, UBound(PArray) is n, or 0 when no row
        ' qualifies.
        nIncremen = 1
        With Flexgrid
            For i = 0 To .Rows.Count - 1

                ' A row with a blank date or a blank amount is skipped entirely, so it leaves no
                ' gap in the array.
                If ((Trim(.Rows(i).Cells(1).Value) <> "") And (Trim(.Rows(i).Cells(2).Value) <> "")) And (Trim(.Rows(i).Cells(2).Value) <> "") Then

                    ' A mask-only date "/  /" is blanked in the grid itself and then stored as an
                    ' empty date. RePopulatePGridfromArray later drops such a record because it
                    ' fails IsDate.
                    If Trim(.Rows(i).Cells(1).Value) = "/  /" Then .Rows(i).Cells(1).Value = ""

                    ReDim Preserve PArray(nIncremen)
                    'Add valus to the array
                    PArray(nIncremen).pDate = .Rows(i).Cells(1).Value
                    PArray(nIncremen).pAmount = .Rows(i).Cells(2).Value
                    ' For adjustments the type comes from column 3, payments get the fixed text
                    ' "Payment", and any other nType gets an empty type.
                    If nType = cAdjustment Then
                        PArray(nIncremen).pType = .Rows(i).Cells(3).Value
                    ElseIf nType = cPayment Then
                        PArray(nIncremen).pType = "Payment"
                    Else
                        PArray(nIncremen).pType = ""
                    End If
                    nIncremen = nIncremen + 1
                End If

            Next i
        End With
    End Function

    ''' <summary>
    ''' Loads the file stored in recent-file slot iFNum. It first offers to save unsaved changes,
    ''' then registers the loaded file in the file list and refreshes the tab.
    ''' </summary>
    Sub recallARfile(ByRef iFNum As Short)

        Dim USERFILELIST As String
        Dim sText As String
        Dim upd As Boolean
        Dim bDidntOpenFile As Boolean
        Dim xx As Short

        Dim sCurrentFilename As String
        Dim sVersion As String = Get_sVersion
        Dim sFullVersionname As String = Get_sFullVersionName("")
        writeLogItem("Entering recallARfile", False)

        'check the file number of the menu item chosen
        If iFNum < 1 Or iFNum > 8 Then
            ' Only slots 1 to 8 are accepted; any other number shows an error and returns without
            ' touching the current data.
            sText = "Incorrect file number. Unable to open selected file"
            xx = MsgBox(sText, MsgBoxStyle.Exclamation, sFullVersionname + "File open error")
            Exit Sub
        End If

        ' Reads the slot's path from the FILELIST section under the version key; the default is
        ' empty when the slot was never set.
        USERFILELIST = GetSetting(Get_sVersion, "FILELIST", CStr(iFNum), "")

        If ok_to_get_file(USERFILELIST) = True Then
            ' The save prompt appears only when there are unsaved changes and the install is not
            ' an evaluation copy. Otherwise the chosen file is loaded directly and unsaved edits
            ' are discarded.
            If (gbModified = True And gsInstallType <> "EVALUATION") Then
                sCurrentFilename = GetSetting(sVersion, "FILELIST", "Currentfile", "")

                Dim ifound As Boolean
                ifound = File.Exists(sCurrentFilename)

                ' If no current file exists on disk, the data has never been saved, so Yes calls
                ' saveARFile with False. When the file exists, the other branch passes True.
                If ifound = False Or sCurrentFilename = "" Then

                    xx = MsgBox("The currentfile has not been saved. Do you wish to save it now?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, sFullVersionname + "File not saved")
                    If (xx = vbYes) Then
                        upd = False
                        saveARFile(upd)
                        getARdatafromfile(USERFILELIST, bDidntOpenFile)
                        If bDidntOpenFile = False Then
                            ARfilelistmanage(USERFILELIST, frmMainForm)

                        End If
                    ElseIf (xx = vbNo) Then
                        getARdatafromfile(USERFILELIST, bDidntOpenFile)
                        If bDidntOpenFile = False Then
                            ARfilelistmanage(USERFILELIST, frmMainForm)

                        End If
                    ElseIf (xx = vbCancel) Then
                        ' Cancel keeps the current data and leaves gbModified set, because it
                        ' returns before the reset below.
                        refreshTab()
                        Exit Sub

                    End If

                Else
                    xx = MsgBox("The current file has been modified. Do you wish to save it now?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, sFullVersionname + "Save File")
                    If (xx = vbYes) Then
                        upd = True
                        saveARFile(upd)

                        getARdatafromfile(USERFILELIST, bDidntOpenFile)
                        If bDidntOpenFile = False Then
                            ARfilelistmanage(USERFILELIST, frmMainForm)

                        End If


                    ElseIf (xx = vbNo) Then
                        getARdatafromfile(USERFILELIST, bDidntOpenFile)
                        If bDidntOpenFile = False Then
                            ARfilelistmanage(USERFILELIST, frmMainForm)

                        End If

                    ElseIf (xx = vbCancel) Then
                        refreshTab()
                        Exit Sub

                    End If

                End If
            Else
                getARdatafromfile(USERFILELIST, bDidntOpenFile)
                If bDidntOpenFile = False Then
                    ARfilelistmanage(USERFILELIST, frmMainForm)

                End If
            End If
            ' Reached after Yes, No or the no-prompt path, even when getARdatafromfile reported
            ' that it did not open the file.
            gbModified = False
        Else
            xx = MsgBox(USERFILELIST & vbCr & "File does not Exist. Unable to open file", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, sFullVersionname + "Open file")
        End If

        refreshTab()

    End Sub

    ''' <summary>
    ''' Clears the grid and rebuilds it from jArray(1) upward, writing date, amount and frequency
    ''' into columns 1 to 3. Element 0 is never shown, and an array whose UBound is 0 leaves the
    ''' grid empty.
    ''' </summary>
    Sub RePopulateJGridfromArray(ByRef Flexgrid As DataGridView, ByRef jArray() As JudgmentInfo)
        ' =====================================================
        ' Purpose: Extract Data from the Array and pu it into Grid
        ' =====================================================

        Dim x As Integer
        Dim i As Integer
        Dim nArrSize As Integer

        writeLogItem("Entering RePopulateJGridfromArray", False)
        nArrSize = Flexgrid.Rows.Count
        Flexgrid.Rows.Clear()

        If (UBound(jArray) = 0) Then
            i = 1
        Else
            i = UBound(jArray)
        End If

        If (nArrSize > 2) Then
            If (nArrSize > UBound(jArray) + 1) Then
                For x = nArrSize - 1 To i + 1 Step -1
                Next x
            End If
        End If

        If UBound(jArray) > 0 Then
            For x = 1 To UBound(jArray)
                Flexgrid.Rows.Add()
                ' Element x goes to row x - 1; for example, jArray(1) fills row 0.
                Flexgrid.Rows(x - 1).Cells(1).Value = jArray(x).jDate
                Flexgrid.Rows(x - 1).Cells(2).Value = jArray(x).jAmount
                Flexgrid.Rows(x - 1).Cells(3).Value = jArray(x).jFrequency
            Next x
        Else
        End If


    End Sub

    ''' <summary>
    ''' Clears the grid and writes back only records whose date parses and whose amount is numeric,
    ''' packing them into consecutive rows through nRowCount. The type field is not written back.
    ''' Unlike the J version it scans from index 0, so slot 0 appears only if it holds a valid date
    ''' and amount.
    ''' </summary>
    Sub RePopulatePGridfromArray(ByRef Flexgrid As DataGridView, ByRef PArray() As PaymentInfo)
        ' =====================================================
        ' Purpose: Extract Data from the Array and pu it into Grid
        ' =====================================================

        Dim nArrSize As Object
        Dim y As Integer
        Dim i As Object
        Dim nRowCount As Integer

        writeLogItem("Entering RePopulatePGridfromArray", False)
        nArrSize = Flexgrid.Rows.Count
        Flexgrid.Rows.Clear()

        If (UBound(PArray) = 0) Then
            i = 1
        Else
            i = UBound(PArray)
        End If

        ' With UBound 0, meaning no records were read, the grid stays empty.
        If (UBound(PArray) > 0) Then
            nRowCount = 0
            For y = 0 To UBound(PArray)
                If IsDate(PArray(y).pDate) And IsNumeric(PArray(y).pAmount) Then
                    'Payments
                    nRowCount = nRowCount + 1
                    Flexgrid.Rows.Add()
                    Flexgrid.Rows(nRowCount - 1).Cells(1).Value = PArray(y).pDate
                    Flexgrid.Rows(nRowCount - 1).Cells(2).Value = PArray(y).pAmount

                End If
            Next y
        Else
        End If
    End Sub

    ''' <summary>
    ''' Returns "Maintenance" when the MAINTORALIMONY field is "M" and "Alimony" otherwise.
    ''' StateName is used only in the log line.
    ''' </summary>
    Function GetMaintAlimLabel(ByRef StateName As String) As Object
        ' =====================================================================================
        'Modification history:
        '07/24/2006 - Fix Missing value for MAINTORALIMONY field bug #627
        ' =====================================================================================
        Dim sValue As Object

        On Error GoTo BadMaint
        sValue = "Maintenance"
        writeLogItem("Entering GetMaintAlimLabel - statename = " & StateName, False)
        If GetSpecificField("MAINTORALIMONY") = "M" Then
            GetMaintAlimLabel = "Maintenance"
        Else
            GetMaintAlimLabel = "Alimony"
        End If

        Exit Function
' Any error during the lookup falls back to "Maintenance".
BadMaint:
        GetMaintAlimLabel = CStr(sValue)

    End Function


    ''' <summary>
    ''' Moves the main tab control forward one step. Leaving tab 1 also sorts the obligation grids
    ''' and checks the report's beginning date against the earliest obligation date.
    ''' </summary>
    Public Sub SetNextAMTab()

        Dim hearingdate As Date
        Dim Edate As Date
        Dim JEDate As Date

        writeLogItem("Entering SetNextAMTab", False)
        Select Case frmMainForm.SSTab1.SelectedIndex
            Case 0
                frmMainForm.SSTab1.SelectedIndex = 1
                ' A blank state defaults to "KS" when moving to tab 1.
                If frmMainForm.STATE.Text = "" Then
                    frmMainForm.STATE.Text = "KS"
                End If

            Case 1
                If IsDate(frmMainForm.BEGINNINGDATE.Text) = False Then
                    frmMainForm.BEGINNINGDATE.Text = CStr(Today)
                End If


                ' Sorting first puts the earliest valid date of each obligation grid in row 0,
                ' which the comparison below reads.
                SortObligationTabGrids()
                Application.DoEvents()


                ' The date check runs only when both the alimony and child support grids have
                ' rows; if either is empty, the tab advances without it.
                If (frmMainForm.FlexAlimony.Rows.Count = 0 Or frmMainForm.flexchildsupport.Rows.Count = 0) Then
                Else

                    If frmMainForm.FlexAlimony.Rows.Count > 0 Then
                        If IsDate(frmMainForm.FlexAlimony.Rows(0).Cells(1).Value) Then
                            JEDate = frmMainForm.FlexAlimony.Rows(0).Cells(1).Value
                        Else
                            ' An unparseable first date falls back to today.
                            JEDate = VB6.Format(Today, "mm/dd/yyyy")
                        End If
                    Else
                        JEDate = CDate("")
                    End If

                    If frmMainForm.flexchildsupport.Rows.Count > 0 Then
                        If IsDate(frmMainForm.flexchildsupport.Rows(0).Cells(1).Value) Then
                            Edate = frmMainForm.flexchildsupport.Rows(0).Cells(1).Value
                        Else
                            Edate = VB6.Format(Today, "mm/dd/yyyy")
                        End If
                    Else
                        Edate = CDate("")
                    End If

                    ' hearingdate becomes the earlier of the two first dates. For example, alimony
                    ' 03/01/2020 and child support 01/15/2020 give Compare(01/15, 03/01) < 0, so
                    ' hearingdate is 01/15/2020.
                    If (DateTime.Compare(Edate, JEDate) > 0) Then

                        hearingdate = JEDate
                    Else
                        hearingdate = Edate

                    End If

                    If ((IsDate(Edate) = True) And (IsDate(JEDate) = True)) Then
                        ' If the earliest obligation date precedes the beginning date (for example
                        ' 01/15/2020 against 02/01/2020), the user is offered to move the
                        ' beginning date back.
                        If (DateTime.Compare(hearingdate, CDate(frmMainForm.BEGINNINGDATE.Text)) < 0) Then
                            Dim SVariable As Object
                            Dim MsgText As String
                            MsgText = "Beginning Date for Report is after earliest date of support obligation" & vbCr
                            MsgText = MsgText & "Do you want to set the Beginning date equal to earliest obligation date?" & vbCr
                            MsgText = MsgText & "(to ensure all obligations are on the report)"
                            SVariable = MsgBox(MsgText, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Obligation Date")
                            If (SVariable = MsgBoxResult.Yes) Then

                                frmMainForm.BEGINNINGDATE.Text = CStr(hearingdate)

                            End If
                            ' MOBeginDateCheck runs whichever answer is given.
                            MOBeginDateCheck()
                        End If
                    Else
                        hearingdate = CDate(frmMainForm.BEGINNINGDATE.Text)

                    End If

                End If


                frmMainForm.SSTab1.SelectedIndex = 2

                Application.DoEvents()

            Case 2

                frmMainForm.SSTab1.SelectedIndex = 3

        End Select

    End Sub

    ''' <summary>
    ''' Shows the named range ViewName in DisplayF1Book, limiting the visible area to that range and
    ''' applying the view's saved zoom.
    ''' </summary>
    Sub setReportView(ByRef ViewName As String)


        Dim sVersion As Object
        writeLogItem("Entering setReportView= " & ViewName, False)
        sVersion = Get_sVersion

        With frmMainForm
            .DisplayF1Book.ShowTabs = 0
            .DisplayF1Book.ShowEditBar = False
            .DisplayF1Book.Repaint = False
            ' The defined name is looked up in F1Book1 and applied as DisplayF1Book's selection,
            ' whose first range supplies the bounds below.
            .DisplayF1Book.Selection = .F1Book1.DefinedName(ViewName)
            With .DisplayF1Book.SelectionEx(0)
                ' The bounds are first set to rows 1 to 600 and columns 1 to 50, then narrowed to
                ' the selection's start and end cells, so only the named range is displayed.
                frmMainForm.DisplayF1Book.MinCol = 1
                frmMainForm.DisplayF1Book.MinRow = 1
                frmMainForm.DisplayF1Book.MaxRow = 600
                frmMainForm.DisplayF1Book.MaxCol = 50
                frmMainForm.DisplayF1Book.MinCol = .StartCol
                frmMainForm.DisplayF1Book.MinRow = .StartRow
                frmMainForm.DisplayF1Book.MaxRow = .EndRow
                frmMainForm.DisplayF1Book.MaxCol = .EndCol
                frmMainForm.DisplayF1Book.SetActiveCell(frmMainForm.DisplayF1Book.MinRow, frmMainForm.DisplayF1Book.MinCol)
                frmMainForm.DisplayF1Book.ShowActiveCell()
                frmMainForm.DisplayF1Book.SetSelection(frmMainForm.DisplayF1Book.MinRow, frmMainForm.DisplayF1Book.MinCol, frmMainForm.DisplayF1Book.MaxRow, frmMainForm.DisplayF1Book.MaxCol)
                frmMainForm.DisplayF1Book.SetActiveCell(frmMainForm.DisplayF1Book.MinRow, frmMainForm.DisplayF1Book.MinCol)
            End With

            Dim ScaleVar As String
            ' Each view has its own "<ViewName>Scale" preference. "None" means no saved scale, so
            ' the current ViewScale is kept.
            ScaleVar = GetSetting(sVersion, "Preferences", ViewName & "Scale", "None")
            If ScaleVar = "None" Then
                ScaleVar = CStr(.DisplayF1Book.ViewScale)
            Else
                .DisplayF1Book.ViewScale = CShort(ScaleVar)
            End If

            .DisplayF1Book.ShowRowHeading = False
            .DisplayF1Book.ShowGridLines = False
            .DisplayF1Book.ShowColHeading = False
            .DisplayF1Book.ScrollToLastRC = False
            .DisplayF1Book.EnableProtection = True 'hide field information
            .DisplayF1Book.Repaint = True
            ' Drawing was suspended with Repaint False while the settings changed; the selection
            ' is reset to the top-left cell once repainting resumes.
            .DisplayF1Book.Selection = "$a$1"

        End With
    End Sub

    ''' <summary>
    ''' Sorts the alimony, child support, MSO and DSO grids by date. Each grid uses its own array
    ''' because each repopulate reads that array back.
    ''' </summary>
    Sub SortObligationTabGrids()
        writeLogItem("Entering SortObligationTabGrids", False)
        Dim JArray() As JudgmentInfo
        Dim jalArray() As JudgmentInfo
        Dim MSOArray() As JudgmentInfo
        Dim DSOArray() As JudgmentInfo

        ' Fix TIR 731 - Sorted by grid dates

        'Sort Alimony

        ReadJGridToArray(frmMainForm.FlexAlimony, JArray)
        ' A False result, meaning the sort hit an error, is ignored; the grid is repopulated in
        ' whatever order the array holds.
        If SortJArrayData(JArray) = False Then

        End If
        RePopulateJGridfromArray(frmMainForm.FlexAlimony, JArray)

        'Sort child
        ReadJGridToArray(frmMainForm.flexchildsupport, jalArray)
        If SortJArrayData(jalArray) = False Then

        End If
        RePopulateJGridfromArray(frmMainForm.flexchildsupport, jalArray)
        '***mso
        ReadJGridToArray(frmMainForm.flexMSO, MSOArray)
        If SortJArrayData(MSOArray) = False Then

        End If
        RePopulateJGridfromArray(frmMainForm.flexMSO, MSOArray)
        '***dso
        ReadJGridToArray(frmMainForm.flexDSO, DSOArray)
        If SortJArrayData(DSOArray) = False Then

        End If
        RePopulateJGridfromArray(frmMainForm.flexDSO, DSOArray)

        SetTabGrids(1)

    End Sub

    ''' <summary>
    ''' Sorts the payment, adjustment and regular payment grids by date, then calls SetTabGrids for
    ''' tab 2.
    ''' </summary>
    Sub SortPaymentTabGrids()
        Dim APArray() As PaymentInfo
        Dim AdjArray() As JudgmentInfo
        Dim RPArray() As JudgmentInfo

        writeLogItem("Entering SortPaymentTabGrids", False)

        ' Payments go through the PaymentInfo path with cPayment, so their type is "Payment".
        ' Adjustments and regular payments go through the JudgmentInfo path instead.
        ReadPGridToArray(frmMainForm.FlexPayment, APArray, cPayment)
        If SortPArrayData(APArray) = False Then

        End If

        ' Payment rows whose date fails IsDate, such as a cleared "/  /" entry, are dropped from
        ' the grid here.
        RePopulatePGridfromArray(frmMainForm.FlexPayment, APArray)

        ReadJGridToArray(frmMainForm.FlexAdjustment, AdjArray)
        If SortJArrayData(AdjArray) = False Then

        End If
        RePopulateJGridfromArray(frmMainForm.FlexAdjustment, AdjArray)

        ReadJGridToArray(frmMainForm.FlexRegPayment, RPArray)
        If SortJArrayData(RPArray) = False Then

        End If
        RePopulateJGridfromArray(frmMainForm.FlexRegPayment, RPArray)
        SetTabGrids(2)
    End Sub

    ''' <summary>
    ''' Bubble-sorts the records into ascending date order, moving date, amount and frequency
    ''' together. It returns True on success and False after logging an error.
    ''' </summary>
    Function SortJArrayData(ByRef jArray() As JudgmentInfo) As Object
        Dim TempHold As String
        Dim stime, temp, ttimespan As Object
        Dim x, i As Integer
        Dim TempStr, tempfreq As String

        On Error GoTo Outasort
        writeLogItem("Entering SortJArrayData", False)
        'initialize the default value

        SortJArrayData = False

        stime = TimeOfDay
        ' Sorting needs at least three elements. With slot 0 unused, that means at least two
        ' records.
        If (UBound(jArray) > LBound(jArray) + 1) Then
            For x = UBound(jArray) To LBound(jArray) + 1 Step -1
                For i = LBound(jArray) + 1 To x
                    ' A pair is compared only when both dates parse, so an element with an invalid
                    ' or empty date never moves from its index.
                    If IsDate(jArray(i).jDate) = True And IsDate(jArray(i - 1).jDate) = True Then
                        ' Example: [empty, 03/01, 01/01]. With x = 2, the pair at 0 and 1 is
                        ' skipped, and 03/01 > 01/01 swaps indexes 1 and 2, giving [empty, 01/01,
                        ' 03/01].
                        If (CDate(jArray(i - 1).jDate) > CDate(jArray(i).jDate)) Then
                            'need to swap the values at x-1 and x
                            TempHold = jArray(i - 1).jDate
                            TempStr = jArray(i - 1).jAmount
                            tempfreq = jArray(i - 1).jFrequency
                            jArray(i - 1).jDate = jArray(i).jDate
                            jArray(i - 1).jAmount = jArray(i).jAmount
                            jArray(i - 1).jFrequency = jArray(i).jFrequency
                            'now write them to where they need to go
                            jArray(i).jDate = TempHold

                            jArray(i).jAmount = TempStr
                            jArray(i).jFrequency = tempfreq

                        End If
                    End If
                Next i
            Next x
        End If
        temp = TimeOfDay
        ttimespan = temp - stime
        SortJArrayData = True
        Exit Function
' After logging, the function returns with the False value set at the start.
Outasort:
        writeLogItem("SortJArrayData error = " & Err.Number & " - " & Err.Description, False)
        ' After logging, the sort stops and returns False.
        Exit Function

    End Function


    ''' <summary>
    ''' Performs the same date bubble sort as SortJArrayData for payment records, moving date,
    ''' amount and type together.
    ''' </summary>
    Function SortPArrayData(ByRef PArray() As PaymentInfo) As Object
        Dim TempHold As String
        Dim x, i As Integer
        Dim TempStr, tempstr2 As String

        On Error GoTo Outasort
        writeLogItem("Entering SortPArrayData", False)
        'initialize the default value

        SortPArrayData = False

        Dim stopwatch As Date = Now()
        Dim stopwatchToTime As TimeSpan
        Dim stopwatchTo As Date

        For x = 0 To UBound(PArray)
        Next

        If (UBound(PArray) > LBound(PArray) + 1) Then
            ' The outer loop runs down to LBound, but that last pass has an empty inner range, so
            ' the resulting order matches SortJArrayData's.
            For x = UBound(PArray) To LBound(PArray) Step -1
                For i = LBound(PArray) + 1 To x
                    If IsDate(PArray(i).pDate) = True And IsDate(PArray(i - 1).pDate) = True Then
                        If (CDate(PArray(i - 1).pDate) > CDate(PArray(i).pDate)) Then
                            'need to swap the values at x-1 and x
                            TempHold = PArray(i - 1).pDate
                            TempStr = PArray(i - 1).pAmount
                            tempstr2 = PArray(i - 1).pType
                            PArray(i - 1).pDate = PArray(i).pDate
                            PArray(i - 1).pAmount = PArray(i).pAmount
                            PArray(i - 1).pType = PArray(i).pType
                            'now write them to where they need to go
                            PArray(i).pDate = TempHold
                            PArray(i).pAmount = TempStr
                            PArray(i).pType = tempstr2
                        End If
                    End If
                Next i
            Next x
        End If

        stopwatchTo = Now()

        stopwatchToTime = stopwatchTo - stopwatch

        SortPArrayData = True
        Exit Function
' The error is logged and the return value stays False as set above.
Outasort:
        writeLogItem("SortpArrayData error = " & Err.Number & " - " & Err.Description, False)

    End Function
End Module
