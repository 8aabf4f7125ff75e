Imports GARVANEX_Utilities.modUtilities
Imports SftMaskLib70
Imports ComctlLib
Imports GARVANEX_Utilities
Imports Microsoft.VisualBasic.Compatibility

Partial Module modArMstr_Generic



    ''' <summary>
    ''' Make the AR style change for Tab 3 for the judgment spread
    ''' </summary>
    ''' <param name="MSFlexgrid">The grid on which we are working</param>
    Public Sub SetEntryBoxTAB2(ByRef MSFlexgrid As Windows.Forms.DataGridView)
        Dim iLeft As Integer, iTop As Integer

        ' Any error is logged and execution resumes at the next statement. An entry box can
        ' therefore still be shown even if one of the sizing or positioning steps failed.
        On Error GoTo L1

        GARVANEX_Utilities.writeLogItem("Entering SetEntryBox", False)

        'sort out the code and change programming


        iLeft = 0 : iTop = 0

        'only do something if the row selected is >= 0
        If MSFlexgrid.CurrentCell.RowIndex < 0 Then Exit Sub

        Dim ComboArrears As System.Windows.Forms.ComboBox
        Dim sCellContents As String
        Dim iExtraWidth As Integer
        Dim ComboRunning As System.Windows.Forms.ComboBox

        ' The adjustment and payment grids use Combo2 as the arrears combo and a mask that accepts
        ' negative amounts. All other grids swap the combos and allow positive amounts only.
        If MSFlexgrid.Name = "FlexAdjustment" Or MSFlexgrid.Name = "FlexPayment" Then
            ComboArrears = frmMainForm.Combo2
            ComboRunning = frmMainForm.Combo1
            frmMainForm.GTMaskNum2.Mask = "$-6.2"
        Else
            ComboArrears = frmMainForm.Combo1
            ComboRunning = frmMainForm.Combo2
            frmMainForm.GTMaskNum2.Mask = "$6.2"
        End If

        ' In the evaluation install the date and amount columns get no entry box. Columns 3 and 0
        ' are still handled below.
        If MSFlexgrid.CurrentCell.ColumnIndex = 1 And GARVANEX_Utilities.gsInstallType <> "EVALUATION" Then  'date cell
            frmMainForm.GTMaskNum2.Visible = False
            frmMainForm.GTMaskNum2.Tag = ""
            frmMainForm.Combo1.Visible = False
            frmMainForm.Combo2.Visible = False
            'with the changes being made I use the same control for all cells
            'so I will position them regardless of which column I am in.
            'Before I would not position combo boxes here because of the fact
            'that the combo box was only positioned in a specific column to be used
            'and all other times remained invisible.
            frmMainForm.GTMaskDate2.Height = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Height
            If MSFlexgrid.Name = "FlexPayment" Then
                iExtraWidth = SystemInformation.VerticalScrollBarWidth
                frmMainForm.GTMaskDate2.Width = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Width
            Else
                frmMainForm.GTMaskDate2.Width = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Width
            End If

            'Position it in correct location.
            GetCellLocation(MSFlexgrid, iLeft, iTop)

            'new settings
            frmMainForm.GTMaskDate2.Left = iLeft
            frmMainForm.GTMaskDate2.Top = iTop
            frmMainForm.GTMaskDate2.Font = New System.Drawing.Font("Arial", 10)


            'fill it with the data from the cell
            sCellContents = CType(MSFlexgrid.CurrentCell.Value, String)
            ' A blank or non-date cell is replaced by today's date as month/day/year without
            ' leading zeros.
            If IsDate(NZ(sCellContents, "")) Then
                frmMainForm.GTMaskDate2.Text = sCellContents
            Else
                frmMainForm.GTMaskDate2.Text = CStr(Month(Now)) & "/" & CStr(Microsoft.VisualBasic.DateAndTime.Day(Now)) & "/" & CStr(Year(Now))
            End If

            'add the flexgrid name to the entry box tag
            frmMainForm.GTMaskDate2.Tag = MSFlexgrid.Name

            'make it visible, focus on it
            frmMainForm.GTMaskDate2.Visible = True
            frmMainForm.GTMaskDate2.Focus()
            frmMainForm.GTMaskDate2.BringToFront()
            frmMainForm.GTMaskDate2.SelStart = 0
            ' The extra 1 makes the selection cover the whole displayed text.
            frmMainForm.GTMaskDate2.SelLength = Len(frmMainForm.GTMaskDate2.TextDisplay) + 1

        ElseIf MSFlexgrid.CurrentCell.ColumnIndex = 2 And GARVANEX_Utilities.gsInstallType <> "EVALUATION" Then
            'this is the amount cell.  We care about presenting a VALID number here
            'Usually, there is a number in the cell. I will leave the settings as is
            'but make sure a number is moved into the cell.  It is set to ZERO (0)
            frmMainForm.GTMaskDate2.Visible = False
            frmMainForm.GTMaskDate2.Tag = ""
            frmMainForm.Combo1.Visible = False
            frmMainForm.Combo2.Visible = False
            'Got the EntryBox and the ComboArrears all previously
            'set.
            frmMainForm.GTMaskNum2.Height = MSFlexgrid.Rows(MSFlexgrid.CurrentCell.RowIndex).Height

            'sets the width of the border of the entry box
            'only when the width of column 1 is not -1
            If MSFlexgrid.Columns(1).Width <> -1 Then
                frmMainForm.GTMaskNum2.Width = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Width
            End If

            GetCellLocation(MSFlexgrid, iLeft, iTop)
            frmMainForm.GTMaskNum2.Left = iLeft
            frmMainForm.GTMaskNum2.Top = iTop
            frmMainForm.GTMaskNum2.Font = New System.Drawing.Font("Arial", 10)
            'fill it with the data from the cell
            If Not IsNumeric(MSFlexgrid.CurrentCell.Value) Then
                ' The non-numeric value is overwritten in the grid cell itself. This guarantees
                ' the CDbl below cannot fail on text.
                MSFlexgrid.CurrentCell.Value = "0"
            End If

            ' The value is shown with two decimals, for example 5 becomes "5.00" and 0.5 becomes
            ' "0.50".
            frmMainForm.GTMaskNum2.Text = VB6.Format(CDbl(MSFlexgrid.CurrentCell.Value), "#0.00")
            System.Windows.Forms.Application.DoEvents()
            frmMainForm.GTMaskNum2.Alignment = SftMaskAlignConstants.SftMaskAlignCenter

            frmMainForm.GTMaskNum2.Tag = MSFlexgrid.Name

            frmMainForm.GTMaskNum2.Visible = True


            frmMainForm.GTMaskNum2.Focus()
            frmMainForm.GTMaskNum2.BringToFront()
            frmMainForm.GTMaskNum2.SelStart = 1
            frmMainForm.GTMaskNum2.SelLength = Len(frmMainForm.GTMaskNum2.TextDisplay)
        ElseIf MSFlexgrid.CurrentCell.ColumnIndex = 3 Then
            'We have the combo box for this and it is in the flexgrid, therefore
            'this will stay as is.
            MSFlexgrid.BeginEdit(True)
        ElseIf MSFlexgrid.CurrentCell.ColumnIndex = 0 Then
            'The entry box available in the flexgrid.
            frmMainForm.GTMaskDate2.Visible = False
            frmMainForm.GTMaskDate2.Tag = ""
            frmMainForm.GTMaskNum2.Visible = False
            frmMainForm.GTMaskNum2.Tag = ""
            frmMainForm.Combo1.Visible = False
            frmMainForm.Combo2.Visible = False
        End If


        Exit Sub

L1:
        Dim ErrorMsg As String

        ErrorMsg = "SetEntryBox Error - " & Err.Number & " - " & Err.Description

        GARVANEX_Utilities.writeLogItem(ErrorMsg, False)
        Resume Next
    End Sub

    ''' <summary>
    ''' Set the variables for an evaluation version
    ''' </summary>
    ''' <param name="bSetEval"></param>
    ''' <remarks>need to have the Evaluation label on the form</remarks>
    Public Sub SetEvaluationVersion(ByRef bSetEval As Boolean)
        ' Each branch sets the same list of controls in opposite directions, so either call leaves
        ' the form consistent. Any control added to one branch must also be added to the other.
        GARVANEX_Utilities.writeLogItem("Entering SetEvaluationVersion", False)

        'these are only options for the real version not the evaluation
        If bSetEval = True Then
            frmMainForm.mnuFilePrint.Enabled = False
            frmMainForm.Toolbar1.Buttons(1).Enabled = False
            frmMainForm.Toolbar1.Buttons(2).Enabled = False
            frmMainForm.Toolbar1.Buttons(3).Enabled = False
            frmMainForm.Toolbar1.Buttons(4).Enabled = False
            frmMainForm.Toolbar1.Buttons(6).Enabled = False
            frmMainForm.Toolbar1.Buttons(7).Enabled = False
            frmMainForm.Toolbar1.Buttons(10).Enabled = False
            frmMainForm.TBeVALUATION.Visible = True

            'these are the menu options for eval version
            frmMainForm.mnuTransferLicense.Visible = False
            frmMainForm.mnuPageSetupDlg.Enabled = False
            frmMainForm.mnuPrinterSetup.Enabled = False
            frmMainForm.mnuNewFile.Enabled = False
            frmMainForm.mnuFileOpen.Enabled = False
            'disable the menu acces for the file save
            frmMainForm.mnuFileSave.Enabled = False
            frmMainForm.mnuSaveAs.Enabled = False

            'we need to disabled the ability to change purchase methods
            'we always do it the same way then.
            frmMainForm.mnuPurchaseMethod(2).Enabled = True
        Else
            'We then make sure that the application is set for the correct version.
            'we need to disable all of this here to make sure that we never have to close
            'and recompile again.
            frmMainForm.mnuFilePrint.Enabled = True
            frmMainForm.Toolbar1.Buttons(1).Enabled = True
            frmMainForm.Toolbar1.Buttons(2).Enabled = True
            frmMainForm.Toolbar1.Buttons(3).Enabled = True
            frmMainForm.Toolbar1.Buttons(4).Enabled = True
            frmMainForm.Toolbar1.Buttons(6).Enabled = True
            frmMainForm.Toolbar1.Buttons(7).Enabled = True
            frmMainForm.Toolbar1.Buttons(10).Enabled = True
            frmMainForm.TBeVALUATION.Visible = False

            'these are the menu options for normal version
            frmMainForm.mnuTransferLicense.Visible = True
            frmMainForm.mnuPageSetupDlg.Enabled = True
            frmMainForm.mnuPrinterSetup.Enabled = True
            frmMainForm.mnuNewFile.Enabled = True
            frmMainForm.mnuFileOpen.Enabled = True
            frmMainForm.mnuFileSave.Enabled = True
            frmMainForm.mnuSaveAs.Enabled = True

            'we need to disabled the ability to change purchase methods
            'we always do it the same way then.
            frmMainForm.mnuPurchaseMethod(2).Enabled = True

        End If
    End Sub

    Public Sub MinusMagnifyArrearBook()
        'get the current magnification from the arrears book
        'if we subtract 20% and it stays between 10% and 400%
        'then subtract.
        Dim Magnification As Short

        'this number is used to tell the macro what magnifacation we are using
        Magnification = frmMainForm.DisplayF1Book.ViewScale - (frmMainForm.DisplayF1Book.ViewScale * 0.2)

        ' Both bounds are exclusive. A scale of 12 therefore cannot shrink, because 10 is not
        ' greater than 10.
        If Magnification > 10 And Magnification < 400 Then
            frmMainForm.DisplayF1Book.ViewScale = frmMainForm.DisplayF1Book.ViewScale - (frmMainForm.DisplayF1Book.ViewScale * 0.2)
        End If
        ' The tag is refreshed even when the scale was left unchanged.
        SetARDisplayViewScaleTag((frmMainForm.DisplayF1Book.ViewScale))
    End Sub

    Public Sub OpenARFile(Optional ByRef FileName As String = "")
        Dim bDidntOpenFile As Boolean, ErrorMsg As String
        Dim g_sVersion As String, g_sFullVersionName As String

        Dim ckShowSplash As Short, AttorneyFirm As String, ATTORNEYNAME As String
        Dim StAddress As String, ADDRESS2 As String, Def_directory As String
        Dim ApplyHeadings As Short, ApplyColors As Integer, ColorToUse As String, INTERESTFROM As String
        Dim PayApplication As String, CityState As String, PhoneNo As String
        Dim Holdfilename As String
        Dim ApplySettings As Short
        Dim ApplyCreditForward As Short

        g_sVersion = GARVANEX_Utilities.Get_sVersion()

        g_sFullVersionName = ""
        g_sFullVersionName = GARVANEX_Utilities.Get_sFullVersionName(g_sFullVersionName)

        If IsNothing(FileName) Or FileName = "" Then
            ' The handler is installed only on the dialog path. When a filename is passed in,
            ' errors in this routine are not trapped here.
            On Error GoTo L1

            'This program does things a bit differently due to the change of file extension
            frmMainForm.CommonDialog1Open.Filter = "All Files (*.*)|*.*|" & GARVANEX_Utilities.gsVersion & "AM8 Files (*." & GARVANEX_Utilities.gsVersion & "8)|*." & GARVANEX_Utilities.gsVersion & "8"
            ' FilterIndex is 1-based, so 2 preselects the version-specific "*.<gsVersion>8" filter
            ' rather than All Files.
            frmMainForm.CommonDialog1Open.FilterIndex = 2


            ' If no saved preference exists, a fixed default folder is used.
            frmMainForm.CommonDialog1Open.InitialDirectory = GetSetting(g_sVersion, "Preferences", "Def_file_locs", "C:\Program files\Alvotra\support\")
            Dim dResult As DialogResult = frmMainForm.CommonDialog1Open.ShowDialog()

            If dResult = DialogResult.OK Then
                'use the dialog box to figure out a file to open
                frmMainForm.CommonDialog1Save.FileName = frmMainForm.CommonDialog1Open.FileName
                GARVANEX_Utilities.gbTemp = False
                Holdfilename = frmMainForm.CommonDialog1Open.FileName
            Else
                'reset the temp gloval value
                GARVANEX_Utilities.gbTemp = True

                'need to re-enable the screen buttons just disabled
                If frmMainForm.SSTab1.SelectedIndex = 1 Then
                    refreshTab()
                End If
                Exit Sub
            End If
        Else
            'sometime, open new is called with a filename to open
            Holdfilename = FileName
        End If

        GARVANEX_Utilities.writeLogItem("OpenARFile - filename being opened is: " & Holdfilename, False)

        'ensure that there is no screen-draw
        GARVANEX_Utilities.gRepaintOff = True

        Application.DoEvents()

        'the file is OK if it is not empty, it has the correct extension
        'and it has the correct database name - The call here to ok_to_get_file
        'will accomplish all that
        If GARVANEX_Utilities.ok_to_get_file(Holdfilename) = True Then
            'now get the information from the file

            'the call now simply flips the contents of
            'the arraymst into the structure used by the old program (prior to having
            'two dimensions)
            getARdatafromfile(Holdfilename, bDidntOpenFile)

            ' A True value from getARdatafromfile leads to the "not opened" message and default
            ' values.
            If bDidntOpenFile Then
                'the file was not opened
                'the default values will be placed in all of the necessary locations
                ErrorMsg = "The file " & Holdfilename & " wasn't opened, therefore " & _
                "the values displayed are DEFAULT values only."
                'make sure that the error message is nice and clear this time
                MsgBox(ErrorMsg, MsgBoxStyle.Exclamation, g_sFullVersionName & "File Not Opened")
                ' Jumping to L0 skips clearing the modified flags, but saved preferences and the
                ' default VTS settings are still applied.
                GoTo L0
            Else


                'here I need to be sure that if this is the default file we don't treat it
                'like you have selected it.
                If UCase(Right(Holdfilename, cCOLFORUNDERLYINGORDERSTEXT)) = "DEFAULT." & GARVANEX_Utilities.gsVersion & "8" Then
                    Holdfilename = ""
                End If
                'Now simply run through a few things to perform the next open file
                SetTabGrids(1)
                SetTabGrids(2)


                ARfilelistmanage(Holdfilename, frmMainForm)

            End If
        Else

            'the file selected is not a valid file
            ErrorMsg = "The file you have selected is not a valid " & g_sFullVersionName & " file." _
            & vbCr & "Filename = " & Holdfilename & _
            vbCr & "The file will not be opened." & vbCr & vbCr _
            & "The values displayed are DEFAULT values."


            MsgBox(ErrorMsg, MsgBoxStyle.Critical, _
            g_sFullVersionName & " - Error - Open Existing File")

            '        unfortunately, the file was not OK, therefore,
            '        when passing in the name of the filename, it is empty
            '        gbtemp is being dealt with in filelistmanage
            Dim Blank As String = ""
            ARfilelistmanage(Blank, frmMainForm)

            'Set our ValidFile = to TRUE because the file was bad.
            'therefore we want to now display the information that is found
            'in our arraymst or in defaultrr
            bDidntOpenFile = True
        End If

        'make sure that the modified flag is set to FALSE here
        frmMainForm.F1Book1.Modified = False
        gbModified = False
L0:
        ' The default of 0 means preferences are applied to the sheet only after the setting has
        ' been saved as 1.
        ApplySettings = GetSetting(g_sVersion, "Preferences", "ApplySettings", 0)
        If ApplySettings = 1 Then 'apply settings to current sheet

            'Here we apply the settings
            'The saved attorney, address, payment application, interest and credit forward settings go into the sheet
            GetArrearPrefs(GARVANEX_Utilities.Get_sVersion(), AttorneyFirm, ATTORNEYNAME, StAddress, ADDRESS2, CityState, PhoneNo, ckShowSplash, Def_directory, PayApplication, INTERESTFROM, ApplySettings, ApplyHeadings, ApplyColors, ColorToUse, ApplyCreditForward)
            ApplyPrefsToCurrentSheet(AttorneyFirm, ATTORNEYNAME, StAddress, ADDRESS2, CityState, PhoneNo, PayApplication, INTERESTFROM, ApplyCreditForward)
        End If

        'reset the VTS settings so we don't get into
        'trouble having a direct edit on one sheet while in protect on another sheet
        setDefaultVTSSettings()
        Exit Sub

' Errors are logged and shown, and the rest of the open sequence is skipped.
L1:
        ErrorMsg = "openARFile Error - " & Err.Number & " - " & Err.Description
        GARVANEX_Utilities.writeLogItem(ErrorMsg, False)
        GARVANEX_Utilities.gRepaintOff = False
        MsgBox(ErrorMsg, MsgBoxStyle.Critical, g_sFullVersionName & " - Error - Open Existing File")
    End Sub

    ''' <summary>
    ''' Magnifiy the active sheet, Arrear TAB
    ''' </summary>
    Public Sub PlusMagnifyArrearBook()

        'get the current magnification from the arrears book
        'if we add 20% and it stays between 10% and 400% then
        'increase it 20%.

        Dim Magnification As Short


        'this number is used to tell the macro what magnification to set it to
        Magnification = frmMainForm.DisplayF1Book.ViewScale + (frmMainForm.DisplayF1Book.ViewScale * 0.2)

        'this is the portion that adjusts the scale for the macro.
        If Magnification > 10 And Magnification < 400 Then
            frmMainForm.DisplayF1Book.ViewScale = frmMainForm.DisplayF1Book.ViewScale + (frmMainForm.DisplayF1Book.ViewScale * 0.2)
        End If

        SetARDisplayViewScaleTag((frmMainForm.DisplayF1Book.ViewScale))

    End Sub

    ''' <summary>
    ''' print the ar page
    ''' </summary>
    ''' <param name="sPrintArea">the defined name of the area to print</param>
    Public Sub PrintARPage(ByRef sPrintArea As String)
        Dim Heading As Object, footer As Object
        Dim Magnification As Integer

        Dim lngFrom As Integer, lngTo As Integer

        'need to count the rows and columns for setting where the page should start
        '/and stop

        'declared here instead of using Global statement

        Dim Result As Object
        Dim ScaleToFit As Object

        Dim ShowPrintDialog As Boolean

        Dim SaveCurrentSheetNum As Integer
        Dim STATEDefinedIsCA As Boolean
        ' A nonzero ShowPrintDialog preference always shows the dialog. Otherwise the dialog
        ' appears only in the state case below.
        If Not (GetSetting(GARVANEX_Utilities.Get_sVersion(), "Preferences", "ShowPrintDialog", 0) = 0) Then
            'sets ShowPrintDialog So it will be True
            ShowPrintDialog = True
        Else
            'Need to save the CUrrent Sheet Number or everything hangs up.
            SaveCurrentSheetNum = frmMainForm.F1Book1.Sheet
            'set our state variable used for AZ
            frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedName("STATE")
            If frmMainForm.F1Book1.Entry = "TZ" Then
                STATEDefinedIsCA = True
            Else
                STATEDefinedIsCA = False
            End If

            'and we need to set this back to make sure we don't have a problem
            frmMainForm.F1Book1.Sheet = SaveCurrentSheetNum
            ' The legal-paper note and the dialog appear only when the form's STATE box reads "TX"
            ' and the STATE cell entry reads "TZ".
            If frmMainForm.STATE.Text = "TX" And STATEDefinedIsCA = True Then
                MsgBox("Note: This report is best printed on" & vbCrLf & "LEGAL size paper (8-1/2"" x 14"")", MsgBoxStyle.Information, "Best Printed Legal")
                'This will tell the code to show the PrintDlg
                ShowPrintDialog = True
            Else
                'This will tell the code to NOT show the Print Dialog
                ShowPrintDialog = False
            End If
        End If

        GARVANEX_Utilities.writeLogItem("Entering PrintARPage", False)

        'make sure that we turn on the off error 3 err involved here if something
        'is broken with the setup, we may not want to print
        On Error Resume Next

        'Setting the Print Titles
        If GetSetting(GARVANEX_Utilities.Get_sVersion(), "Preferences", "ApplyHeadings", 1) = "1" Then
            'Clear the Print titles that may exist
            frmMainForm.F1Book1.Selection = "A7:iv11"
            frmMainForm.F1Book1.SetPrintTitlesFromSelection()
        End If

        'first, determine where you will start and stop print
        'not passing in anything now - FROMPAge is integer apparently, not double
        Dim sPagesVar As Object
        Dim PercentVar As Double
        'set the Print Area
        sPagesVar = frmMainForm.F1Book1.DefinedName(sPrintArea)
        frmMainForm.F1Book1.Selection = CStr(sPagesVar)
        frmMainForm.F1Book1.SetPrintAreaFromSelection()

        frmMainForm.F1Book1.PrintLandscape = True
        setARDefPrintSettings(sPrintArea)
        'now update print settings for this page
        Heading = GetSetting(GARVANEX_Utilities.Get_sVersion(), "Preferences", "PrintHeader", "")
        ' The header and footer are assigned after setARDefPrintSettings, so the saved preferences
        ' replace any header or footer set there.
        footer = GetSetting(GARVANEX_Utilities.Get_sVersion(), "Preferences", "PrintFooter", "")

        'apparently only rows, not columns, can be outside of the scaled section on
        'the printer.

        PercentVar = (frmMainForm.F1Book1.SelEndRow / 40)

        frmMainForm.F1Book1.PrintHeader = Heading
        frmMainForm.F1Book1.PrintFooter = footer

        Application.DoEvents()
        ' This adds one page per 40 rows, plus one. For example, SelEndRow 95 gives Int(2.375)+1 =
        ' 3, and SelEndRow 40 gives 2.
        Magnification = Int(PercentVar) + 1

        'can adjust parameters 3 and 4 for the Columns and Rows to Fit On
        'scale to fit is 1 page wide by 1 page high
        lngFrom = Magnification
        lngTo = 1
        ScaleToFit = True

        ' Fit-to-page is turned on, with the row-based count as the third argument and 1 as the
        ' fourth.
        frmMainForm.F1Book1.SetPrintScale(400, ScaleToFit, lngFrom, lngTo)
        If ShowPrintDialog = True Then
            'Bring up the Printer Dialog Box for the THX report
            frmMainForm.F1Book1.FilePrintSetupDlg()
            Result = MsgBox("Continue printing?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Continue?")
        Else
            Result = MsgBoxResult.Yes
        End If

        ' Without the dialog, Result is preset to Yes, so printing always proceeds.
        If Result = MsgBoxResult.Yes Then
            frmMainForm.F1Book1.FilePrint(False)
        End If
    End Sub

    ''' <summary>
    ''' The result is returned only through jArray. Index 0 is the header, and kept rows fill 1 to n
    ''' with no gaps. The function itself always returns Nothing.
    ''' </summary>
    Public Function ReadJGridToArray(ByRef Flexgrid As System.Windows.Forms.DataGridView, ByRef jArray As JudgmentInfo()) As Object

        'function will read the contents of the Flexgrid passed in, into
        'the judgment array structure (defined in this module)
        'This array is then used to write the contents of memory into the
        'judication array in the file
        'this routine should work for the judgment and concession arrays (objects)

        '==> the first entry is a header entry, therefore, the array will
        'become 1 bigger than the of entries in the flexgrid.

        Dim i As Integer
        Dim lastarraycnt As Integer
        Dim rowcnt As Integer

        'OK first thing is to Dim the structure that will hold the info
        ReDim jArray(0)

        GARVANEX_Utilities.writeLogItem("Entering ReadJGridToArray", False)


        'move data from the passed in object into a local one
        '==============================================================================================
        'the first entry in all arrays is the header
        '==============================================================================================
        jArray(0).jDate = "Date"
        jArray(0).jAmount = "Amount"
        ' Only the adjustment grid gets "Adj Type" as the third header. Every other grid gets
        ' "Frequency".
        If Flexgrid.Name = "FlexAdjustment" Then
            jArray(0).jFrequency = "Adj Type"
        Else
            jArray(0).jFrequency = "Frequency"
        End If
        rowcnt = 1

        'here I have a bearing and I know the Rowcount.  I use this to loop
        'the rows and columns.
        'readjgridtoarray - reads all of the values from the grid(s) into the array
        If Flexgrid.Rows.Count > 0 Then
            Dim Rows As Integer = Flexgrid.Rows.Count - 1
            For i = 0 To Rows
                Dim sDateReader As String
                Dim sAmountReader As String
                Dim sFrequencyReader As String
                Try
                    ' An empty cell has a Nothing value, so ToString throws and the Catch supplies
                    ' a default. A missing date becomes "", a missing amount "0", and a missing
                    ' frequency "Weekly".
                    sDateReader = Flexgrid.Rows(i).Cells(1).Value.ToString
                Catch exDateReader As Exception
                    sDateReader = ""
                End Try

                Try
                    sAmountReader = Flexgrid.Rows(i).Cells(2).Value.ToString
                Catch exAmountReader As Exception
                    sAmountReader = "0"
                End Try

                Try
                    sFrequencyReader = Flexgrid.Rows(i).Cells(3).Value.ToString
                Catch exFrequencyReader As Exception
                    sFrequencyReader = "Weekly"
                End Try

                ' Because the defaults are non-blank, only whitespace-only text fails this test.
                ' Missing amounts and frequencies are kept with their defaults.
                If Trim(sDateReader) <> "" And Trim(sAmountReader) <> "" And Trim(sFrequencyReader) <> "" Then
                    'only process records with data in first entry
                    'shouldn't get "/  /"
                    If Trim(sDateReader) = "/  /" Then sDateReader = ""

                    'if the date is blank, skip the row. If the Date is not in
                    'the expected format, skip the row.
                    If Not IsDate(sDateReader) Then
                        ' Skipped rows do not advance rowcnt, so the array stays contiguous.
                        Continue For
                    End If

                    ' The array grows by one element per kept row, and Preserve keeps the header
                    ' and earlier rows.
                    ReDim Preserve jArray(rowcnt)

                    'read grid data Into local variables
                    jArray(rowcnt).jDate = Replace(sDateReader, vbCr, "")
                    jArray(rowcnt).jAmount = Replace(sAmountReader, vbCr, "")
                    jArray(rowcnt).jFrequency = sFrequencyReader

                    rowcnt = rowcnt + 1
                End If
            Next i

            lastarraycnt = rowcnt - 1
            For i = 1 To lastarraycnt
                'nothing to do here
            Next i
        End If

        Return Nothing

    End Function

End Module
