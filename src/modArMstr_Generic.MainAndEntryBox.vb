' Starts the application and supports its main sheet. Main checks the installation certificate and
' license, then applies registry preferences and shows the splash, time-based, evaluation and
' first-time dialogs before running frmMainForm. SetDefNameFromFile copies a named value into the
' matching form control and then into the F1Book sheet through ResetFieldInARBook. SetEntryBox
' places a masked date or amount editor over the current cell of one of the form's payment-style
' grids. All of them share frmMainForm, and Main must finish building it before the other routines
' touch its controls.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module modArMstr_Generic
    Public Sub Main()
        Dim sAppPath, sLastAccess As Object
        Dim LastAccessDate As Date
        Dim PayApplication, INTERESTFROM As String
        Dim line As String
        Dim ApplyCreditForward As Short
        Dim ApplyColors As Integer
        Dim ColorToUse As String
        Dim ApplyHeadings, ApplySettings As Short
        Dim AttorneyFirm As String
        Dim ATTORNEYNAME As String
        Dim StAddress, ADDRESS2, CityState, PhoneNo As String
        Dim ckShowSplash As Short
        Dim msg As String
        Dim Def_directory As String
        Dim progdef As String
        Dim sTmp As String
        Dim dLastAllowedUpdate As Date
        Dim ai As Integer
        Dim sSoftNameVersion As String
        Dim sVersion As String
        Dim bFirstTime As Boolean
        Dim bFirstPass As Boolean
        Dim sTitle As String
        Dim sPath As String
        Dim CmdAR As Object
        Dim sHelpFile As String
        Dim bTRAININGver As Boolean
        Dim bEvaluation As Boolean
        Dim sFileName As String
        Dim KillFile As Integer
        Dim CallOS As String


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        CSC_Utilities.gsVersion = "AM"

        ' bFirstPass stops the time-based dialog from being shown again after it has changed the
        ' install type and sent control back to CheckInstall.
        bFirstPass = True

        sVersion = CSC_Utilities.Get_sVersion
        Dim LongVerStr As String = ""
        sSoftNameVersion = CSC_Utilities.Get_sFullVersionName(LongVerStr)


        ' GetSetting returns "1" when the GenLogFile value is missing, so logging is on unless it
        ' has been turned off in the registry.
        If GetSetting(sVersion, "Preferences", "GenLogFile", "1") = "1" Then
            CSC_Utilities.glGenLogFile = True
        Else
            CSC_Utilities.glGenLogFile = False
        End If
        CSC_Utilities.writeLogItem("Application started", True)

        CSC_Utilities.WriteRegistrytoLog()

        sTitle = "Preferences"
        sPath = "NoOneTime"
        CallOS = "1"

        ' This counts as a first run only when the NoOneTime setting reads "1" (its default) and
        ' AtrnyName still returns the placeholder default, meaning no attorney name was ever
        ' saved. bFirstTime later decides whether frmFirstTime is shown.
        If BSREgSettings.GetBSSetting(sVersion, sTitle, sPath, CallOS) = "1" Then
            If GetSetting(sVersion, "Preferences", "AtrnyName", "99gt") = "99gt" Then
                bFirstTime = True
            Else
                bFirstTime = False
            End If
        Else
            bFirstTime = False
        End If

' The time-based dialog jumps back to this label when it changes the install type, so registration
' and the certificate are checked again under the new type.
CheckInstall:
        DetermineRegistrationStatus()


        KillFile = -1
        sAppPath = ""

        ' chkInstallCert reports its outcome through KillFile, which starts at -1. On failure,
        ' codes 0 and 2 end the program without a message, while -1 and every other code show the
        ' damaged-install message and then end.
        If Not chkInstallCert(KillFile, dLastAllowedUpdate) Then
            Select Case KillFile
                Case -1
                    line = "This installation was incorrectly installed or the installation was somehow damaged." & vbCr
                    line = line & "Reinstall the software from our website www.alvotrasoftware.com to fix the problem." & vbCr & vbCr
                    line = line & "If you have reinstalled the software and still get this message" & vbCr
                    line = line & "contact technical support at alvotrasupport@valdalor-usa.com."
                    CmdAR = MsgBox(line, MsgBoxStyle.MsgBoxHelp + MsgBoxStyle.Critical + MsgBoxStyle.Question, sSoftNameVersion & " - Installation Problem")
                    End
                Case 0
                    End
                Case 2
                    'user elected not to enter valid registration info
                    End
                Case Else
                    line = "This installation was incorrectly installed or the installation was somehow damaged." & vbCr
                    line = line & "Reinstall the software from our website www.alvotrasoftware.com to fix the problem." & vbCr & vbCr
                    line = line & "If you have reinstalled the software and still get this message" & vbCr
                    line = line & "contact technical support at alvotrasupport@valdalor-usa.com."
                    CmdAR = MsgBox(line, MsgBoxStyle.MsgBoxHelp + MsgBoxStyle.Critical + MsgBoxStyle.Question, sSoftNameVersion & " - Installation Problem")
                    End
            End Select
        Else
            ' On success, codes 0 through 6 let start-up continue, and any other code is treated
            ' as a damaged install and ends the program.
            Select Case KillFile
                Case 0
                    'all is OK
                Case 1
                    'all is OK
                Case 2
                    'time based is OK
                Case 3
                    ' Blue
                Case 4
                    ' amber
                Case 5
                Case 6
                Case Else
                    line = "This installation was incorrectly installed or the installation was somehow damaged." & vbCr
                    line = line & "Reinstall the software from our website www.alvotrasoftware.com to fix the problem." & vbCr & vbCr
                    line = line & "If you have reinstalled the software and still get this message" & vbCr
                    line = line & "contact technical support at alvotrasupport@valdalor-usa.com."
                    CmdAR = MsgBox(line, MsgBoxStyle.MsgBoxHelp + MsgBoxStyle.Critical + MsgBoxStyle.Question, sSoftNameVersion & " - Installation Problem")
                    End
            End Select

        End If


        SaveSetting(sVersion, "Preferences", "LastAccess", VB.Today)


        Const sBuild As String = "26"
        Dim ThisYear As Integer
        Dim lastminute As Date
        Dim firstminute As Date
        ' The license year is 2000 plus sBuild. lastminute is the last day of that year and
        ' firstminute is the day after it.
        ThisYear = 2000 + Convert.ToInt32(sBuild)
        lastminute = New Date(ThisYear, 12, 31)
        firstminute = New Date(ThisYear + 1, 1, 1)


        sTitle = "Preferences"
        sPath = "INSTALLTYPE"
        sTmp = "EVALUATION"

        ' Only NETWORK installs are checked here. A run 10 days after lastminute shows the "will
        ' expire" notice. A run 31 days after it shows the expiry notice, switches the install to
        ' evaluation and ends.
        If BSREgSettings.GetBSSetting(sVersion, sTitle, sPath, sTmp) = "NETWORK" Then
            If Now > lastminute Then
                If Now > DateAdd(DateInterval.Day, 30, lastminute) Then
                    MsgBox("The license for this program expired on " & VB6.Format(DateAdd(DateInterval.Day, 30, lastminute), "SHORT DATE") & ".", MsgBoxStyle.Information, "License Expiry")
                    writeLogItem("network license expired - Set to Evaluation: " & sLastAccess, False)
                    SetEvaluationInstallation(sVersion)
                    End

                Else
                    MsgBox("The license for this program will expire on " & VB6.Format(DateAdd(DateInterval.Day, 30, lastminute), "SHORT DATE") & ".", MsgBoxStyle.Information, "License Expiry")
                End If
            End If
        End If


        ai = 1
        ' From here on, any error jumps to EndSub, which logs the area number held in ai. Errors
        ' in the steps above this line do not go to that handler.
        On Error GoTo EndSub
        If gsInstallType = "EVALUATION" Then
            bEvaluation = True
            bTRAININGver = True
            sFileName = GetSetting(sVersion, "Preferences", "Def_file_locs", "C:\program files\Alvotra\support\")
            ' With gsVersion "AM", this builds the name Evaluation.AM8 inside the configured
            ' support folder.
            sFileName = sFileName & "Evaluation." & gsVersion & "8"
            ai = ai + 1
        Else
            bEvaluation = False
            ' For non-evaluation installs, getCommandLine supplies both the file to open and
            ' whether the training path is used.
            getCommandLine(sFileName, bTRAININGver)
            ai = ai + 1
            writeLogItem("Parsed Command line= " & sFileName, False)
        End If


        SetEvaluationVersion(bEvaluation)
        ai = ai + 1
        ' The default of 1 shows the splash for the TimeCountDown(3) wait. Any other stored value
        ' skips it.
        Select Case CShort(GetSetting(sVersion, "Preferences", "ShowSplash", 1))
            Case 1
                writeLogItem("Loading the Splash Screen", False)

                frmSplash.Show()
                Application.DoEvents()

                TimeCountDown(3)

                frmSplash.Close()
                Application.DoEvents()

            Case Else
                writeLogItem("Splash Screen Not Loaded", False)

        End Select
        ai = ai + 1
        ' If the dialog sets gbCloseTheAPP, the program ends. If the dialog leaves the install as
        ' something other than TIMEBASED or EVALUATION, start-up repeats the install checks once
        ' from CheckInstall.
        If (gsInstallType = "TIMEBASED" Or gsInstallType = "EVALUATION") And bFirstPass = True Then
            gbCloseTheAPP = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            frmTIMEBASED.ShowDialog(frmMainForm)

            If gbCloseTheAPP Then
                End
            End If
            If gsInstallType <> "TIMEBASED" And gsInstallType <> "EVALUATION" Then
                bFirstPass = False
                GoTo CheckInstall
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        End If

        System.Windows.Forms.Application.DoEvents()

        ShowFeatureWarning()

        DetermineLastUpdate(False, frmMainForm, False)
        ai = ai + 1
        writeLogItem("Attaching f1book", False)

        'Start by always making sure the f1book is the place holder
        frmMainForm.DisplayF1Book.Attach(frmMainForm.F1Book1.Title)


        get_latest_ABS(frmMainForm)
        ai = ai + 1
        sTitle = Get_sVersion()
        progdef = BSREgSettings.GetBSSetting(sTitle, "Preferences", "App_Path", "C:\program files\alvotra\" & Get_sVersion() & "\") & Get_sVersion() & ".ST8"


        ai = ai + 1

        ' Today is a midnight date, so this warning appears only from the day after firstminute
        ' onward.
        LastAccessDate = Today

        If LastAccessDate > firstminute Then
            msg = "This version of the program is out of date." & vbCr & vbCr
            msg = msg & "A program UPDATE is needed." & vbCr
            msg = msg & "Click OK to continue" & vbCr
            CmdAR = MsgBox(msg, MsgBoxStyle.Exclamation, "WARNING - Outdated Version")
        End If

        frmMainForm.Show()
        Application.DoEvents()
        frmMainForm.Image1.Visible = True
        ' Training and evaluation runs open the file chosen above. All other runs open Default.AM8
        ' from the same support folder.
        If bTRAININGver Then
            OpenARFile(sFileName)
            ai = ai + 1
        Else
            sFileName = GetSetting(sVersion, "Preferences", "Def_file_locs", "C:\program files\Alvotra\support\")
            sFileName = sFileName & "Default." & gsVersion & "8"
            OpenARFile(sFileName)
            ai = ai + 1
        End If

        Application.DoEvents()

        ApplySettings = CShort(GetSetting(sVersion, "Preferences", "ApplySettings", 0))

        ' A blank or invalid beginning date is replaced with today's date, so later date-based
        ' work has a valid value.
        If Not IsDate(frmMainForm.BEGINNINGDATE.Text) Then
            frmMainForm.BEGINNINGDATE.Text = VB.Today
        End If
        ARfilelistmanage("", frmMainForm)
        setARtab()
        writeLogItem("BuildNumber: " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision, False)
        ai = ai + 1
        frmMainForm.sNAME.Focus()
        sTitle = "Preferences"
        sPath = "App_Path"

        sTmp = "C:\program files\Alvotra\" & sVersion & "\"

        sTmp = BSREgSettings.GetBSSetting(sVersion, sTitle, sPath, sTmp)
        ' The help file path is built from the App_Path registry value plus the version name and
        ' "w.chm". For example, version AM gives AMw.chm.
        sHelpFile = sTmp & sVersion & "w.chm"
        ai = ai + 1
        frmMainForm.HelpProvider1.HelpNamespace = sHelpFile
        giAppTab = 2
        ' Evaluation installs always get the evaluation dialog and never the first-time dialog,
        ' even when bFirstTime is set.
        If bEvaluation Then
            Dim oBox1 As New frmEvaluation
            oBox1.ShowDialog()

        Else


            If bFirstTime Then
                frmFirstTime.ShowDialog()

            End If


        End If

        ' Saved preferences are applied to the opened sheet only when ApplySettings was stored as
        ' -1. Adding 101 to ai marks this branch, so an error inside GetArrearPrefs is logged as
        ' area 111.
        If ApplySettings = -1 Then
            ai = ai + 101
            GetArrearPrefs(Get_sVersion(), AttorneyFirm, ATTORNEYNAME, StAddress, ADDRESS2, CityState, PhoneNo, ckShowSplash, Def_directory, PayApplication, INTERESTFROM, ApplySettings, ApplyHeadings, ApplyColors, ColorToUse, ApplyCreditForward)
            ApplyPrefsToCurrentSheet(AttorneyFirm, ATTORNEYNAME, StAddress, ADDRESS2, CityState, PhoneNo, PayApplication, INTERESTFROM, ApplyCreditForward)

        End If

        ' Both modified flags are cleared after loading and after the preferences are applied, so
        ' those start-up changes are not counted as user edits.
        frmMainForm.F1Book1.Modified = 0
        ai = ai + 1
        gbModified = 0
        System.Windows.Forms.Application.DoEvents()
        If gsInstallType = "TIMEBASED" Then
            frmMainForm.mnuTransferLicense.Enabled = False
        End If

        'reset the autosave timer
        SetGlobalAutoSaveVars(sVersion)
        SaveDefaultPrinterInRegistry(sVersion)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Application.Run blocks until the main form closes. The Exit Sub after it keeps normal
        ' flow from falling into the error handler.
        Application.Run(frmMainForm)
        Exit Sub
EndSub:
        writeLogItem("Error in Main at area " & ai & " - Tab = " & frmMainForm.SSTab1.SelectedIndex & " - " & Err.Number & " - " & Err.Description, False)
        ' After logging, start-up goes on with the statement after the one that failed.
        Resume Next

    End Sub

    ''' <summary>
    ''' Sets the F1Book sheet to a protected, form-like view with no gridlines, headings, tabs or
    ''' edit bar. The properties take numeric flags, with 0 for off and 1 for on.
    ''' </summary>
    Public Sub setDefaultVTSSettings()

        frmMainForm.F1Book1.ShowGridLines = 0 'False
        frmMainForm.F1Book1.ShowColHeading = 0 'False
        frmMainForm.F1Book1.ShowRowHeading = 0 ' False
        frmMainForm.F1Book1.ShowTabs = VCF150.F1ShowTabsConstants.F1ShowTabsNone
        frmMainForm.F1Book1.ShowEditBar = 0 'False
        frmMainForm.F1Book1.EnableProtection = 1 ' True

    End Sub

    ''' <summary>
    ''' Looks for the control named vName among the direct children of frmMainForm only, and copies
    ''' Cell1content into it. The sheet is reset with the same value whether or not a matching
    ''' control was found.
    ''' </summary>
    Public Sub SetDefNameFromFile(ByRef vName As String, ByRef Cell1content As String)
        Dim cntrl As System.Windows.Forms.Control

        writeLogItem("Entering SetDefNameFromFile - vName = " & vName & " Cell1content = " & Cell1content, False)


        For Each cntrl In frmMainForm.Controls
            If cntrl.Name = vName Then
                If TypeOf cntrl Is System.Windows.Forms.ComboBox Then
                    cntrl.Text = Cell1content
                    Exit For
                ElseIf TypeOf cntrl Is AxSftMaskLib70.AxSftMask Then
                    ' For the masked control, a date string is parsed with CDate before it is
                    ' assigned back to Text, so the control receives a normalized date rather than
                    ' the raw text.
                    If IsDate(Cell1content) Then
                        cntrl.Text = CDate(Cell1content)
                    Else
                        cntrl.Text = Cell1content
                    End If

                    Exit For
                ElseIf TypeOf cntrl Is System.Windows.Forms.TextBox Then
                    cntrl.Text = Cell1content
                    Exit For
                End If


            End If
        Next cntrl
        'this resets the field in the F1Book
        ResetFieldInARBook(vName, Cell1content)

        If vName = "FIXEDRATE" Then
        End If


    End Sub
    ''' <summary>
    ''' Chooses an editor for the grid's current cell by column. Column 1 gets the masked date
    ''' editor, column 2 the masked amount editor, column 3 the grid's own editing, and column 0
    ''' hides every overlay. In evaluation installs, columns 1 and 2 get no editor at all.
    ''' </summary>
    Public Sub SetEntryBox(ByRef MSFlexgrid As System.Windows.Forms.DataGridView)

        Dim cDescription As String

        Dim iTop As Integer
        Dim iLeft As Integer
        Dim ctrl As System.Windows.Forms.ComboBox
        Dim opctrl As System.Windows.Forms.ComboBox
        Dim CellValue As String
        ' cDescription is later stored in an editor's Tag so that other code can tell which grid
        ' the editor belongs to. A grid name not listed here leaves cDescription empty.
        Select Case MSFlexgrid.Name
            Case "FlexAdjustment"
                cDescription = "flexAdjustment"
            Case "FlexPayment"
                cDescription = "flexPayment"
            Case "flexchildsupport"
                cDescription = "flexChildSupport"
            Case "flexMSO"
                cDescription = "flexMSO"
            Case "FlexAlimony"
                cDescription = "flexAlimony"
            Case "flexDSO"
                cDescription = "flexDSO"
            Case "FlexRegPayment"
                cDescription = "FlexRegPayment"
        End Select

        On Error GoTo EndSub
        writeLogItem("Entering SetEntryBox", False)

        iTop = 0
        iLeft = 0
        ' A negative row index means there is no usable current row, so no editor is placed.
        If MSFlexgrid.CurrentCell.RowIndex < 0 Then
            Exit Sub
        End If

        ' Adjustment and payment grids use the signed mask "$-6.2", which allows negative amounts.
        ' All other grids use the unsigned "$6.2".
        If MSFlexgrid.Name = "FlexAdjustment" Or MSFlexgrid.Name = "FlexPayment" Then
            ctrl = frmMainForm.Combo2
            opctrl = frmMainForm.Combo1
            frmMainForm.GTMaskNum1.Mask = "$-6.2"
        Else
            ctrl = frmMainForm.Combo1
            opctrl = frmMainForm.Combo2
            frmMainForm.GTMaskNum1.Mask = "$6.2"
        End If

        'Category field
        If MSFlexgrid.CurrentCell.ColumnIndex = 1 And gsInstallType <> "EVALUATION" Then
            frmMainForm.GTMaskNum1.Visible = False
            frmMainForm.Combo1.Visible = False
            frmMainForm.Combo2.Visible = False
            ' The date editor is sized to the current cell's display rectangle and moved to the
            ' position that GetCellLocation returns, so it sits directly over the cell.
            frmMainForm.GTMaskDate1.Height = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Height
            frmMainForm.GTMaskDate1.Width = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Width
            GetCellLocation(MSFlexgrid, iLeft, iTop)
            frmMainForm.GTMaskDate1.Left = iLeft
            frmMainForm.GTMaskDate1.Top = iTop
            CellValue = MSFlexgrid.CurrentCell.Value
            If IsDate(NZ(CellValue, "")) Then
                frmMainForm.GTMaskDate1.Text = CellValue
            Else
                ' An empty or non-date cell opens showing today's date as month/day/year without
                ' padding.
                frmMainForm.GTMaskDate1.Text = Month(Now) & "/" & Microsoft.VisualBasic.Day(Now) & "/" & Year(Now)
            End If
            System.Windows.Forms.Application.DoEvents()
            frmMainForm.GTMaskDate1.Tag = cDescription

            frmMainForm.GTMaskDate1.Visible = True
            frmMainForm.GTMaskDate1.Focus()

            frmMainForm.GTMaskDate1.BringToFront()
            frmMainForm.GTMaskDate1.SelStart = 0
            ' The selection covers the whole displayed text, so the first keystroke replaces it.
            frmMainForm.GTMaskDate1.SelLength = Len(frmMainForm.GTMaskDate1.TextDisplay) + 1

            'Amount field
        ElseIf MSFlexgrid.CurrentCell.ColumnIndex = 2 And gsInstallType <> "EVALUATION" Then
            frmMainForm.GTMaskDate1.Visible = False
            frmMainForm.Combo1.Visible = False
            frmMainForm.Combo2.Visible = False
            frmMainForm.GTMaskNum1.Height = MSFlexgrid.Rows(MSFlexgrid.CurrentCell.RowIndex).Height
            If MSFlexgrid.Columns(1).Width <> -1 Then
                frmMainForm.GTMaskNum1.Width = MSFlexgrid.GetCellDisplayRectangle(MSFlexgrid.CurrentCell.ColumnIndex, MSFlexgrid.CurrentCell.RowIndex, False).Width
            End If
            GetCellLocation(MSFlexgrid, iLeft, iTop)
            frmMainForm.GTMaskNum1.Left = iLeft
            frmMainForm.GTMaskNum1.Top = iTop
            ' A non-numeric cell is set to "0" in the grid itself before formatting. For example,
            ' a cell holding "abc" becomes 0, and the editor shows 0.00.
            If Not IsNumeric(MSFlexgrid.CurrentCell.Value) Then
                MSFlexgrid.CurrentCell.Value = "0"
            End If
            frmMainForm.GTMaskNum1.Text = VB6.Format(CDbl(MSFlexgrid.CurrentCell.Value), "#0.00")
            System.Windows.Forms.Application.DoEvents()
            frmMainForm.GTMaskNum1.Tag = cDescription
            frmMainForm.GTMaskNum1.Visible = True
            frmMainForm.GTMaskNum1.Focus()
            frmMainForm.GTMaskNum1.BringToFront()
            ' The selection starts at position 1 rather than 0, so the first display character is
            ' left out of it.
            frmMainForm.GTMaskNum1.SelStart = 1
            frmMainForm.GTMaskNum1.SelLength = Len(frmMainForm.GTMaskNum1.TextDisplay)

        ElseIf MSFlexgrid.CurrentCell.ColumnIndex = 3 Then
            ' Passing True to BeginEdit selects the cell's whole content when editing starts.
            MSFlexgrid.BeginEdit(True)
        ElseIf MSFlexgrid.CurrentCell.ColumnIndex = 0 Then
            ' Clearing both Tags along with hiding the overlays leaves no editor linked to a grid.
            frmMainForm.GTMaskNum1.Tag = ""
            frmMainForm.GTMaskDate1.Tag = ""
            frmMainForm.GTMaskDate1.Visible = False
            frmMainForm.GTMaskNum1.Visible = False
            frmMainForm.Combo1.Visible = False
            frmMainForm.Combo2.Visible = False
        End If

        Exit Sub
EndSub:
        ' CellValue is reused here for the log message. After logging, Resume Next carries on with
        ' the statement after the one that failed.
        CellValue = "SetEntryBox Error - " & Err.Number & " - " & Err.Description
        writeLogItem(CellValue, False)
        Resume Next
    End Sub

End Module
