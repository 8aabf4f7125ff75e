Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Licence and setup helpers sharing module-level state. gsFullVersionYear and gbThinClient are
''' read here but set elsewhere.
''' </summary>
Module InitRegSettings
	
	' GBL_SERIAL   : Mortgage Master software's Serial   Registration Settings.
	'
	
	' Holds only the version year, such as "2005"

	' Keep Version number as global for this software (no need to pass version to every function)
	Public gsFullVersionYear As String
	
	Public giSuccess As Boolean
	Public gbGenDebugFile As Boolean
	Public gbThinClient As Boolean
	Private a_BSInfo As New BSInfo26.BSInstallInfo

	' Need CP number (4 chars)
	' Version Number (4 chars)
	' Cert level ( 5 chars)
	' Extension = .INS
	Public Function GetCertContents(ByRef bCheckFloppy As Boolean, ByRef sMediaLocation As String) As Object
        Dim iCount As Integer
        Dim sCertInfo As String
        Dim sCertPath As String
        Dim iCertFile As Short

        ' The certificate file name is CERT, then the version year, then .INS, so
        ' gsFullVersionYear must be set before this runs.
        sCertInfo = gsFullVersionYear

        ' sMediaLocation is used as a prefix with no separator added, so it must end with a
        ' backslash.
        If bCheckFloppy Then
            'it has now been passed in from the posload routine of frmmdiMain
            sCertPath = sMediaLocation & "cert" & sCertInfo & ".ins"
        Else
            ' GetAppPath's result is joined directly to the file name, so it must end with a
            ' separator.
            sCertPath = BSREgSettings.GetAppPath()
            sCertPath = sCertPath & "CERT" & sCertInfo & ".INS"
        End If
        '***************************************************************
        ' Check the floppy drive for a certificate if the check flag is set to true

        If Not File.Exists(sCertPath) Then
            ' An empty string means no certificate file was found at the chosen path.
            GetCertContents = ""
        Else
            ' File Exists... Load info into variable.
            ' All Files are stored on disk as unencrypted strings.
            iCertFile = FreeFile()
            FileOpen(iCertFile, (sCertPath), OpenMode.Binary, OpenAccess.Read)
            ' Presetting four characters makes each Binary-mode FileGet read four bytes, and the
            ' third argument is the byte position. The value left after the read at position 1 is
            ' bytes 1 to 4 of the file.
            sCertInfo = "0000"
            FileGet(iCertFile, sCertInfo, 5)
            FileGet(iCertFile, sCertInfo, 1)
            FileClose((iCertFile))
            '****************************************************************
            ' Now Convert the sCertInfo to GBL_CERT
            GetCertContents = ""
            ' Only codes 48 to 122 ('0' to 'z') are kept. Blanks, nulls and control bytes are
            ' dropped, so the result can be shorter than four characters: '12 4' gives '124'.
            For iCount = 1 To Len(sCertInfo)
                If Asc(Mid(sCertInfo, iCount, 1)) > 47 And Asc(Mid(sCertInfo, iCount, 1)) < 123 Then
                    GetCertContents = GetCertContents & Mid(sCertInfo, iCount, 1)
                End If
            Next iCount
        End If
	End Function

    '
	' Save location of file preferences
	Sub save_File_Loc_prefs(ByRef Def_file_locs As String, ByRef App_path As String)
		
		Dim sVersionText, sFullVersionText As String
		
		sVersionText = CSC_Utilities.Get_sVersion
		sFullVersionText = CSC_Utilities.Get_sFullVersionName("")

        ' SaveSetting writes under HKEY_CURRENT_USER\Software\VB and VBA Program
        ' Settings\<version>\Preferences. That is the key get_Reg_Install_date opens, so both must
        ' use the same Get_sVersion value.
        SaveSetting(sVersionText, "Preferences", "Def_file_locs", Def_file_locs)
		
	End Sub
	
	
	
	' Read the install date from the current user's registry settings for this version
	Public Sub get_Reg_Install_date(ByRef sInstallDate As String)
        'UPGRADE_NOTE: lREturn was upgraded to lReturn_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim lReturn_Renamed As Integer
        'UPGRADE_NOTE: hKey was upgraded to hKey_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim hKey_Renamed As Integer
        Dim sSubKey, sValueName, sData As String
        Dim lType, lDataBufSize As Integer
        Dim sVersion As String = CSC_Utilities.Get_sVersion()
        Dim hBSRregistryHandle As Integer

        '
        CSC_Utilities.writeLogItem("Getting Registry Information", False)
        ' Set registry parameters.  This stuff here should never change.

        sSubKey = "Software\VB and VBA Program Settings\" & sVersion
        Dim ls As Integer = Len(sSubKey)


        ' This is OK for Vista - with prefixing - 
        lReturn_Renamed = RegOpenKeyEx(HKEY_CURRENT_USER, sSubKey, ls, KEY_READ, hKey_Renamed)

        ' If the key cannot be opened, sInstallDate is left exactly as the caller passed it.
        If lReturn_Renamed = 0 Then

            Dim sClassName As String
            Dim lcClassName As Integer
            Dim lc As Integer
            Dim ftLastWriteFileTime As FILETIME
            Dim lcbMaxSubKey As Integer
            Dim lcValues As Integer
            Dim lcbMaxValueNameLen As Integer
            Dim lcbMaxValueLen As Integer
            Dim security As Integer


            sClassName = Space(255)

            lcClassName = Len(sClassName)

            ' The tenth argument receives the largest value data size in bytes, so lcbMaxSubKey
            ' holds the longest value length, not a subkey length. Every other count lands in lc
            ' and is discarded.
            lReturn_Renamed = RegQueryInfoKey(hKey_Renamed, sClassName, lcClassName, 0, lc, lc, lc, lc, lc, lcbMaxSubKey, lc, ftLastWriteFileTime)

            'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC7"'
            sData = Space(lcbMaxSubKey + 1)
            ' The buffer is one character longer than the largest value, so the terminating null
            ' always fits.
            lDataBufSize = Len(sData)

            lReturn_Renamed = RegQueryValueEx(hKey_Renamed, "InstallDate", 0, lType, sData, lDataBufSize)

            ' For a string value, the byte count returned includes the terminating null, which is
            ' dropped here. A 10-character value comes back as 11 and leaves 10 characters.
            sInstallDate = Left(sData, lDataBufSize - 1)

            ' The key is open only inside this block, so the handle is closed here on the success
            ' path.
            RegCloseKey(hKey_Renamed)


        End If
    End Sub

    'Verify the InstallType requested is valid
	' BUT first check that if any info went missing in the registry/file that all still works correctly in case that somehow happened
	Public Sub VerifyRequestedInstallType(ByVal sVersion As String, ByVal sRequestedInstallType As String, ByRef sVerifiedInstallType As String, ByRef lDaysInstalled As Integer)
        Dim lnumdays As Object
        Dim sDateTBStart As String 'contains string to process Time Based date out of registry
        Dim strInstallType As String
        Dim dateModHFDefault As String 'holds hidden front door install date = "Mod Date"
        Dim lTBDaysInstalled As Integer
        Dim sTBStartDate, sLMinstallDate, sModDate As String
        Dim bTBInstallExists As Boolean
        Dim bModDateAvail As Boolean

        Dim iTBNumDays As Integer

        ' Any runtime error, such as CDate failing on an unreadable stored date, jumps to
        ' Verify_Error and yields "E".
        On Error GoTo Verify_Error

        'lets get what is actually there in the registry right now.
        Dim CurrentTypeStr As String = BSREgSettings.GetBSSetting(sVersion, "Preferences", "Installtype", "O")
        ' Only the first character of the stored Installtype takes part in the match.
        strInstallType = Left(CurrentTypeStr, 1)
        'lets  log this 
        CSC_Utilities.writeLogItem("Starting VerifyRequestedInstallType: Requested= " & Trim(sRequestedInstallType) & " - Current= " & Trim(strInstallType), False)

        ' The key is the trimmed requested type followed by the stored character, e.g. requested
        ' "T" over stored "O" gives "TO". A requested type longer than one character matches no
        ' case and ends as "E".
        Select Case (Trim(sRequestedInstallType) & Trim(strInstallType))

            'Eval, Time Based
            'Values requested will depend on what the Production Certificate reader determined when loading the Software
            'for a virgin install.  It will only provide values for the 3 request types(Type added by the end user(Eval, Time,Perm,Net),
            'Time Based and Perm will not really be relavent, but problems with Eval have popped up in the past.  The correct value to load
            'would be a value for each.  So then when Eval is selected on the next load the correct value will be used to start evaluating.
            'Values to be set:
            '       InstallDate(Evaluation): Current Date? If something bad has happened we may not want this to be current date every time.
            '                                One way would be to add a few days to today's date.  Otherwise the end user gets a whole
            '                                new eval period.  Of course if the user is trying to fudge the date, they will eventually
            '                                realize that continuing to do this will eventually run out.  So old or current date works
            '                                either way
            '
            '       HiddenInstallDate: Current Date I think.  With no HF you should think everything is okay.
            '
            '       InstallType: We're covered with the passed value, of course this may not be exactly what it should be, still can't totally
            '                    check this weakness.
            '       HiddenInstallType: Last valid happens to be used for this valid(to detect a problem) so we should be good there.
            '                          If something in real bad mojo happened it woldn't matter, the end user is in real trouble anyway.

        Case "EE", "ET", "ES", "EN", "EO"


            ' An evaluation request is always accepted, whatever type is stored.
            sVerifiedInstallType = sRequestedInstallType

            'Switch to Eval from a Virgin product.
            'The Only time this should happen is when a TB or Perm product is no longer valid.
            'Values to be set: I think we should putValues in the registry indicating that a FirstTimeLoad can't really occur
            '                  on an Eval Path.  But it should not be a value that does not belong.
            '       InstallDate(Evaluation): Leave the Current Value.
            '       HiddenInstallDate: Leave the Current Value unless,
            '                          if the registry value does not exist,
            '                          or
            '                          if it does not contain the proper value for this time of Switch "12/27/1999 HF.  Should we add
            '                          This for this type of Switch?
            '
            '                          I think the appropriate behavior should be to restore the Value if it exists and put this value
            '                          in for the date if it does not.  So an Eval over time based may result in 12/27/1999 for the HF
            '                          Once again I don't know if this should ever be done.

            'Values for changing to TB or Perm from Eval.

            'Values to be set: No direct control over Eval values in this situation.
            '       InstallDate(Evaluation):  The Eval InstallDate is the main check.  Can be Current Date.
            '                            It should not allow a newer or older value to be the current.
            '
            '       HiddenInstallDate: is the TB or Perm Date.


        Case "SE", "ST", "SS", "SN", "SO", "NE", "NT", "NS", "NN", "NO"

            ' Standalone and network requests are accepted over the stored types listed here.
            ' Stored "T", "F" or "C" falls to Case Else.
            sVerifiedInstallType = sRequestedInstallType


        Case "TO"
            'Switch to Eval from Time Based   *****Check 'bNeedNewHF routine to make sure there is an HF when loading Time Based*****
            'Should see if the registry entries make sense.  And if they don't then we're dead.

            'Values to be set: Take all Values in the registry here for TB and determine if the are correct
            '       InstallDate(Evaluation): This is the TB start date.  it should not be allowed to go earlier than
            '                              the HF date which is an hour less than the TB start date.
            'This is not restrictive eniough.  or the LM HF is not set.  Which indicates this this is the companies third or third and
            'one half year of TB software. And they have passed it from the Viginal in the Lobby onto Individual Machine to be
            'set-up in year one or two.
            '       HiddenInstallDate: This is the InstallDate - 1 hour.  This is in my setup program where I get this.

            bTBInstallExists = a_BSInfo.getHiddenInstallDate(sVersion, sTBStartDate, sDateTBStart, dateModHFDefault, "YOUR_SERVICE_TOKEN")

            ' With no hidden install record, the local-machine install date decides. None at all
            ' allows a first time-based install; an existing one forces evaluation.
            If Not bTBInstallExists Then
                ' get the LM date
                bTBInstallExists = a_BSInfo.get_Reg_LM_Install_date(sTBStartDate, sVersion, sModDate, "YOUR_SERVICE_TOKEN")
                If Not bTBInstallExists Then

                    sVerifiedInstallType = "T"
                Else
                    'there is an LMinstalldate so wants to go to eval.
                    'allow him if the LM date has already been set
                    sVerifiedInstallType = "E"
                    CSC_Utilities.writeLogItem("Changing installType to EVAL -No HF exists but LM installdate already on machine", False)
                End If

            Else 'there is a HF = hidden front door and a valid date for it (date is "Mod Date"
                ' Security check
                If DateDiff("d", CDate(dateModHFDefault), CDate("12/27/1999")) <> 0 Then
                    ' A hidden record whose date differs from the fixed check date forces
                    ' evaluation.
                    sVerifiedInstallType = "E"
                    CSC_Utilities.writeLogItem("Changing installType to EVAL -HF exists but HF date not correct", False)
                Else  ' @least the Hf is there and has the correct date on it, so now if the get serial number has a TB date that is  
                    'too far in the past they cannot reset it again.
                    ' get number of days since initial install (things should be relative to install not HF date
                    lTBDaysInstalled = DateDiff("d", CDate(sTBStartDate), Today)
                    ' This is if the date goes into the future (shouldn't happen)
                    If lTBDaysInstalled > 2 Or lTBDaysInstalled < 0 Then
                        ' Days since the time-based start must be 0 to 2. Today gives 0 and "T",
                        ' three days ago gives 3 and "F", and a future start gives a negative
                        ' count and "F".
                        sVerifiedInstallType = "F"
                        CSC_Utilities.writeLogItem("Changing installType to BOGUS -HF exists and has correct date but days installed > limit", False)
                    Else
                        sVerifiedInstallType = "T"
                        CSC_Utilities.writeLogItem("Changing installType to TIMEBASED- HF exists and has correct date and days are within limit", False)
                    End If
                End If
            End If

        Case "TN"
            sVerifiedInstallType = "E"
            CSC_Utilities.writeLogItem("Changing installType to EVAL ", False)
            '    Switch to Eval from Network.
            '    Should see if the registry entries make sense.   And if they don't then we're dead.
            '       Values to be set: All this stuff should be there and your in a network situation you should be seeing some recognizable
            '       InstallDate(Evaluation): does not matter what value it is as long as it has a value
            '       HiddenInstallDate: does not matter what value it is as long as it has a value

        Case "TS"
            ' Switch to Eval from Standalone
            ' Should see if the registry entries make sense.   And if they don't then we're dead.
            sVerifiedInstallType = "E"
            CSC_Utilities.writeLogItem("Changing installType to EVAL ", False)
            '       Values to be set: All this stuff should be there and your in a Standalone situation you should be seeing some recognizable
            '       InstallDate(Evaluation): does not matter what value it is as long as it has a value
            '       HiddenInstallDate: The Standalone Date

        Case "TE"

            sVerifiedInstallType = "E"
            CSC_Utilities.writeLogItem("Changing installType to EVAL ", False)
            '
        Case "TT"
            'We are in a Time Based to Time Based situation, meaning we are running thru the code and are NOT attempting
            'to determine if the Time Based period has or has not expired.
            'this is code for time costrained - already passed setup
            Dim sFullInstallName As Object = CSC_Utilities.getFullInstallName(sVersion)
            ' make sure that you are still valid and therefore not expired
            bTBInstallExists = a_BSInfo.CheckTValid(sVersion, lDaysInstalled, sModDate, "YOUR_SERVICE_TOKEN")
            ' A failed CheckTValid demotes a stored time-based install to evaluation.
            If Not bTBInstallExists Then

                sVerifiedInstallType = "E"

                'log the bomb
                CSC_Utilities.writeLogItem("Changing installType to EVAL -CheckTValid = false", False)

            ElseIf lDaysInstalled <= 2 Then

                sVerifiedInstallType = "F"
                CSC_Utilities.writeLogItem("Changing installType to BOGUS -  CheckTValid = True - daysinstalled = " & lDaysInstalled, False)
            Else
                'Have a valid Timebased version with a valid HF date and it less then 2 days old so it is still valid
                ' and therefore allow this machine to running this based on the registry info
                sVerifiedInstallType = "E"
                'log the bomb
                CSC_Utilities.writeLogItem("Changing installType to EVAL -  CheckTValid = True - daysinstalled = " & lDaysInstalled, False)
            End If
            '

        Case Else

            ' Only get here on an invaild input 'should not happen'
            sVerifiedInstallType = "E"
            ' Pairs not listed, such as "TF", "TC" or any "C" request, end here as evaluation.
            CSC_Utilities.writeLogItem("Changing installType to EVAL -invalid requested type", False)
        End Select
        CSC_Utilities.writeLogItem("VerifyRequestedInstallType - sVerifiedInstallType = " & sVerifiedInstallType)
        ' Exit Sub keeps the normal path out of the error handler below.
        Exit Sub

' Any error ends as evaluation and is logged with its number and text.
Verify_Error:
        ' PROBABLY invalid entry (return value so pass an E)
        sVerifiedInstallType = "E"
        CSC_Utilities.writeLogItem("VerifyRequestedInstallType - ERROR - " & Err.Number & " - desc=" & Err.Description)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Codes other than E, T, S, N and C, including "O" and "F", match no case and return Nothing.
    ''' </summary>
    Public Function GetTextOfInstallType(ByVal sInstalltype As String) As String

        Select Case (sInstalltype)
            Case "E"

                GetTextOfInstallType = "EVALUATION"

            Case "T"

                GetTextOfInstallType = "TIMEBASED"

            Case "S"

                GetTextOfInstallType = "STANDALONE"

            Case "N"

                ' N has two display names; gbThinClient picks between them.
                If gbThinClient Then
                    GetTextOfInstallType = "THINCLIENT"
                Else
                    GetTextOfInstallType = "NETWORK"
                End If

            Case "C"

                GetTextOfInstallType = "CASEBASED"

        End Select

    End Function

    '
    ' Function to create new password
    Public Function genPass() As String
        ' This algorithm is also coded into the companion DLL
        genPass = VB6.Format(Today, "ddyyyymm") & Left(VB6.Format(Today, "dddd"), 3)

    End Function
	
	
	'********************
	' CHeck command line input.
	' This routine will take a char array containing the Command Line and will spit it into three seperate args
	'    only dealing with 3 right now
	'   sany additional args are ignored
	Public Function ParseCommandLine(ByVal cCmdLine As String, ByRef iNumArgs As Short, ByRef sArg1 As String, ByRef sArg2 As String, ByRef sArg3 As String) As Boolean
        ' Splits cCmdLine on spaces and tabs into at most three arguments. Quotes get no special
        ' treatment, and iNumArgs counts the tokens started.
        Dim cChar_Renamed As Object
        Dim iCount, iArgOn, iLen As Integer
        Dim bArgInProgress As Boolean

        sArg1 = ""
        sArg2 = ""
        sArg3 = ""
        iNumArgs = 0
        bArgInProgress = False
        iArgOn = 1
        iLen = Len(cCmdLine)

        For iCount = 1 To iLen Step 1
            cChar_Renamed = Mid(cCmdLine, iCount, 1)
            If cChar_Renamed <> " " And cChar_Renamed <> vbTab Then
                If Not bArgInProgress Then
                    If iNumArgs = 3 Then
                        Exit For
                    End If
                    iNumArgs = CShort(iNumArgs + 1)
                    bArgInProgress = True
                End If
                If iArgOn = 1 Then
                    sArg1 = sArg1 & cChar_Renamed
                ElseIf iArgOn = 2 Then
                    sArg2 = sArg2 & cChar_Renamed
                Else
                    sArg3 = sArg3 & cChar_Renamed
                End If
            ElseIf bArgInProgress Then
                bArgInProgress = False
                ' The blank that ends an argument moves to the next slot; other blanks are
                ' skipped. So 'a b' and ' a  b' both fill sArg1 and sArg2.
                If iArgOn = 1 Then
                    iArgOn = 2
                ElseIf iArgOn = 2 Then
                    iArgOn = 3
                Else
                    ' A blank after the third argument ends the scan. So 'a b c d' never reads d.
                    Exit For
                End If
            End If
        Next iCount
        ' Always returns True; the count and the strings carry the result.
        ParseCommandLine = True

    End Function

    ' Check the registry for Acrobat Reader and Adobe Acrobat and return the executable path
	Public Function findAcroBat(ByRef sEXEpath As String) As Boolean

		'UPGRADE_NOTE: vLocalString was upgraded to vLocalString_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim vLocalString_Renamed As Object
        ' Probes 28 registry keys in a fixed order and takes the first that opens: Reader 4.0 to
        ' 10.0, then Acrobat 4.0 to 10.0 under HKEY_CURRENT_USER, then the same list under
        ' HKEY_LOCAL_MACHINE. Returns True only when the executable exists in the folder read from
        ' that key.
        Dim i As Integer
        Dim sVersion As String
        'UPGRADE_NOTE: lReturn was upgraded to lReturn_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim lReturn_Renamed As Integer
        'UPGRADE_NOTE: hKey was upgraded to hKey_Renamed. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
        Dim hKey_Renamed As Integer

        Dim sAcrobatEXE As String
        Dim sSubKey, sValueName, sData As String
        Dim lType, lDataBufSize As Integer
        ' Always execute this function
        Dim skeyRoot As Integer
        Dim lSubkeyLen As Integer
        Dim bAcrobat As Boolean = False
        On Error GoTo NoAcrobat
        sVersion = CSC_Utilities.Get_sVersion
        CSC_Utilities.writeLogItem("Getting Acrobat Information", False)

        For i = 1 To 28

            Select Case i

                ' Check HKEY_CURRENT_USER for Acrobat EXE

                Case 1
                    ' skeyRoot and sAcrobatEXE are set only in cases 1, 8, 15 and 22 and carry
                    ' over to the cases after them, so the case order must stay as it is.
                    skeyRoot = HKEY_CURRENT_USER ' Adobe Acrobat 4 reader
                    sAcrobatEXE = "AcroRd32.exe"
                    sSubKey = "Software\Adobe\Acrobat Reader\4.0\Installpath"
                Case 2
                    sSubKey = "Software\Adobe\Acrobat Reader\5.0\Installpath"
                Case 3
                    sSubKey = "Software\Adobe\Acrobat Reader\6.0\Installpath"
                Case 4
                    sSubKey = "Software\Adobe\Acrobat Reader\7.0\Installpath"
                Case 5
                    sSubKey = "Software\Adobe\Acrobat Reader\8.0\Installpath"
                Case 6
                    sSubKey = "Software\Adobe\Acrobat Reader\9.0\Installpath"
                Case 7
                    sSubKey = "Software\Adobe\Acrobat Reader\10.0\Installpath"
                Case 8
                    sAcrobatEXE = "Acrobat.exe"
                    sSubKey = "Software\Adobe\Adobe Acrobat\4.0\Installpath"
                        
                Case 9
                    sSubKey = "Software\Adobe\Adobe Acrobat\5.0\Installpath"
                Case 10
                    sSubKey = "Software\Adobe\Adobe Acrobat\6.0\InstallPath"
                Case 11
                    sSubKey = "Software\Adobe\Adobe Acrobat\7.0\Installpath"
                Case 12
                    sSubKey = "Software\Adobe\Adobe Acrobat\8.0\Installpath"
                Case 13
                    sSubKey = "Software\Adobe\Adobe Acrobat\9.0\Installpath"
                Case 14
                    sSubKey = "Software\Adobe\Adobe Acrobat\10.0\Installpath"
                Case 15
					' Adobe PDF READER V4 in HKEY_LOCAL_MACHINE
                    skeyRoot = HKEY_LOCAL_MACHINE
                    sAcrobatEXE = "AcroRd32.exe"
                    sSubKey = "Software\Adobe\Acrobat Reader\4.0\Installpath"
                Case 16
                    sSubKey = "Software\Adobe\Acrobat Reader\5.0\Installpath"
				Case 17
                    sSubKey = "Software\Adobe\Acrobat Reader\6.0\Installpath"
                Case 18
                    sSubKey = "Software\Adobe\Acrobat Reader\7.0\Installpath"
                Case 19
                    sSubKey = "Software\Adobe\Acrobat Reader\8.0\Installpath"
                Case 20
                    sSubKey = "Software\Adobe\Acrobat Reader\9.0\Installpath"
                Case 21
                    sSubKey = "Software\Adobe\Acrobat Reader\10.0\Installpath"
                Case 22
                    sAcrobatEXE = "Acrobat.exe"
                    sSubKey = "Software\Adobe\Adobe Acrobat\4.0\Installpath"
                Case 23
                    sSubKey = "Software\Adobe\Adobe Acrobat\5.0\Installpath"
                Case 24
                    sSubKey = "Software\Adobe\Adobe Acrobat\6.0\Installpath"
                Case 25
                    sSubKey = "Software\Adobe\Adobe Acrobat\7.0\Installpath"
                Case 26
                    sSubKey = "Software\Adobe\Adobe Acrobat\8.0\Installpath"
                Case 27
                    sSubKey = "Software\Adobe\Adobe Acrobat\9.0\Installpath"
                Case 28
                    sSubKey = "Software\Adobe\Adobe Acrobat\10.0\Installpath"
            End Select
            'Open key and get value back
            lSubkeyLen = Len(sSubKey)
            lReturn_Renamed = RegOpenKeyEx(skeyRoot, sSubKey, lSubkeyLen, KEY_READ, hKey_Renamed)
            '
            If lReturn_Renamed = 0 Then
                ' The first key that opens wins. Within a hive an older version is found before a
                ' newer one, and a key with no matching executable still ends the search.
                Exit For
            End If
            If i = 28 Then
                ' After the 28th failure there is nothing to read. The handler clears sEXEpath and
                ' returns False.
                GoTo NoAcrobat
            End If
        Next

        Dim sClassName As String
        Dim lcClassName As Integer
        Dim lc As Integer
        Dim ftLastWriteFileTime As FILETIME
        Dim lcbMaxSubKey As Integer
        Dim lcValues As Integer
        Dim lcbMaxValueNameLen As Integer
        Dim lcbMaxValueLen As Integer
        Dim security As Integer


        sClassName = Space(255)

        lcClassName = Len(sClassName)

        ' As in get_Reg_Install_date, lcbMaxSubKey receives the largest value data size, not a
        ' subkey length.
        lReturn_Renamed = RegQueryInfoKey(hKey_Renamed, sClassName, lcClassName, 0, lc, lc, lc, lc, lc, lcbMaxSubKey, lc, ftLastWriteFileTime)

        'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC7"'
        sData = Space(lcbMaxSubKey + 1)
        lDataBufSize = Len(sData)

        ' An empty value name reads the key's default value, which holds the install folder.
        lReturn_Renamed = RegQueryValueEx(hKey_Renamed, "", 0, lType, sData, lDataBufSize)

        ' Drops the terminating null counted in lDataBufSize.
        vLocalString_Renamed = Left(sData, lDataBufSize - 1)
        sEXEpath = vLocalString_Renamed

        ' If the folder exists but the executable is not in it, the result is False and sEXEpath
        ' keeps the bare folder.
        If File.Exists(sEXEpath & "\" & sAcrobatEXE) Then
            bAcrobat = True
            sEXEpath = sEXEpath & "\" & sAcrobatEXE
        Else
            bAcrobat = False
        End If
        CSC_Utilities.writeLogItem("Acrobat: " & vLocalString_Renamed, False)

        findAcroBat = bAcrobat
        Exit Function
NoAcrobat:
        sEXEpath = ""
        CSC_Utilities.writeLogItem("Acrobat: " & vLocalString_Renamed, False)
        CSC_Utilities.writeLogItem("Acrobat Error: " & Err.Number & " - " & Err.Description, False)
        findAcroBat = bAcrobat
    End Function


	
    
    ''' <summary>
    ''' The A aliases are the ANSI entry points, so strings pass as single-byte text and buffer
    ''' sizes in characters equal sizes in bytes.
    ''' </summary>
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Private Const HKEY_CURRENT_USER As Integer = CInt(&H80000001)
    Private Const HKEY_LOCAL_MACHINE As Integer = CInt(&H80000002)
    Private Const SYNCHRONIZE As Integer = &H100000

    Private Const READ_CONTROL As Integer = &H20000
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_NOTIFY As Integer = &H10
    Private Const STANDARD_RIGHTS_READ As Integer = (READ_CONTROL)
    ''' <summary>
    ''' READ_CONTROL 0x20000 Or 0x1 Or 0x8 Or 0x10 gives 0x20019. SYNCHRONIZE is not among those
    ''' bits, so the mask removes nothing.
    ''' </summary>
    Private Const KEY_READ As Integer = ((STANDARD_RIGHTS_READ Or &H1 Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY) And (Not SYNCHRONIZE))

	' typedef struct _FILETIME
	'        DWORD dwLowDateTime ;
	'        DWORD dwHighDateTime ;
	'} FILETIME ;
	
	' typedef FILETIME * LPFILETIME ;
	'*****************************
	Private Declare Function RegQueryInfoKey Lib "advapi32.dll" Alias "RegQueryInfoKeyA" (ByVal hKey As Integer, ByVal lpClass As String, ByRef lpcbClass As Integer, ByVal lpReserved As Integer, ByRef lpcSubKeys As Integer, ByRef lpcbMaxSubKeyLen As Integer, ByRef lpcbMaxClassLen As Integer, ByRef lpcValues As Integer, ByRef lpcbMaxValueNameLen As Integer, ByRef lpcbMaxValueLen As Integer, ByRef lpcbSecurityDescriptor As Integer, ByRef lpftLastWriteTime As FILETIME) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    ''' <summary>
    ''' Two 32-bit halves in Win32 order, 8 bytes in all, matching the last-write time
    ''' RegQueryInfoKey fills.
    ''' </summary>
    Private Structure FILETIME
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure
	
    ''' <summary>
    ''' Install type codes are single characters; VerifyRequestedInstallType matches requested and
    ''' stored codes as a two-character pair.
    ''' </summary>
    Public Const cEVALTYPE As String = "E"
    Public Const cTIMEBASEDTYPE As String = "T"
    Public Const cSTANDALONETYPE As String = "S"
    Public Const cNETTYPE As String = "N"
    Public Const cVIRGINTYPE As String = "O"
    Public Const cBOGUSTYPE As String = "F"
    Public Const cCASEBASED As String = "C"
    Private Const REG_PRODUCT_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    Private Const cTBDAYLIMIT As Integer = 2
    ''' <summary>
    ''' Sets the version year, the thin-client flag and gsInstallType: the certificate's request
    ''' (none asks for an evaluation) as VerifyRequestedInstallType allows it.
    ''' </summary>
    Public Sub DetermineRegistrationStatus()
        Dim sVersion As String = CSC_Utilities.Get_sVersion()
        Dim sRequested As String
        Dim sVerified As String = ""
        Dim lDaysInstalled As Integer
        gsFullVersionYear = "20" & Right(sVersion, 2)
        gbThinClient = BSREgSettings.GetBSSetting(sVersion, "Preferences", "InstallType", "STANDALONE") = "THINCLIENT"
        sRequested = GetCertContents(False, "")
        If sRequested = "" Then sRequested = cEVALTYPE
        VerifyRequestedInstallType(sVersion, sRequested, sVerified, lDaysInstalled)
        CSC_Utilities.gsInstallType = GetTextOfInstallType(sVerified)
        If CSC_Utilities.gsInstallType = "" Then CSC_Utilities.gsInstallType = "EVALUATION"
        CSC_Utilities.writeLogItem("DetermineRegistrationStatus - gsInstallType = " & CSC_Utilities.gsInstallType, False)
    End Sub

    ''' <summary>
    ''' An evaluation passes with KillFile 0; a licensed type passes only with the licence library's
    ''' grant, and otherwise fails with KillFile left as the caller set it.
    ''' </summary>
    Public Function chkInstallCert(ByRef KillFile As Integer, ByRef dLastAllowedUpdate As Date) As Boolean
        dLastAllowedUpdate = New Date(CInt(gsFullVersionYear), 12, 31)
        If CSC_Utilities.gsInstallType = "EVALUATION" Then
            KillFile = 0
            chkInstallCert = True
        ElseIf a_BSInfo.CheckCertificate(CSC_Utilities.Get_sVersion(), CSC_Utilities.gsInstallType) Then
            KillFile = 1
            chkInstallCert = True
        Else
            chkInstallCert = False
        End If
    End Function

    Public Sub SetEvaluationInstallation(ByVal sVersion As String)
        SaveSetting(sVersion, "Preferences", "InstallType", "EVALUATION")
        CSC_Utilities.gsInstallType = "EVALUATION"
    End Sub

    ''' <summary>
    ''' The first command-line argument names a case file; when there is one it is opened in place of
    ''' the default case.
    ''' </summary>
    Public Sub getCommandLine(ByRef sFileName As String, ByRef bTRAININGver As Boolean)
        Dim iNumArgs As Short
        Dim sArg2 As String = ""
        Dim sArg3 As String = ""
        ParseCommandLine(Command(), iNumArgs, sFileName, sArg2, sArg3)
        bTRAININGver = sFileName <> ""
    End Sub

    ''' <summary>
    ''' True only when the stored BackDoor preference is today's genPass.
    ''' </summary>
    Public Function IsBackDoor(ByRef sPass As Object) As Boolean
        sPass = GetSetting(CSC_Utilities.Get_sVersion(), "Preferences", "BackDoor", "")
        IsBackDoor = (sPass = genPass())
    End Function
End Module
