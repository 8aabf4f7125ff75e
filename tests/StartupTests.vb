''' <summary>Start-up and licence: the installation type, the certificate check, the start
''' dialogs and the update question.</summary>
Public Class StartupTests

    <Fact>
    Public Sub WithoutCertificateTheCopyIsAnEvaluationAndPasses()
        ' The install type is left empty so that DetermineRegistrationStatus must set it from what
        ' it finds, here no certificate.
        OnUi("", Sub()
                     ' nKill starts at -1 so the test can tell that chkInstallCert wrote 0 to it.
                     ' dLast receives the last day of the licence, 31 December 2026.
                     Dim nKill As Integer = -1
                     Dim dLast As Date
                     DetermineRegistrationStatus()
                     Assert.Equal("EVALUATION", gsInstallType)
                     Assert.True(chkInstallCert(nKill, dLast))
                     Assert.Equal(0, nKill)
                     Assert.Equal(New Date(2026, 12, 31), dLast)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ALicensedCertificateIsRefusedWithoutTheLicenceLibrarysGrant()
        OnUi("", Sub()
                     ' With this certificate file in CaseDir, DetermineRegistrationStatus reports
                     ' STANDALONE. chkInstallCert then returns False and leaves nKill at -1. The
                     ' Finally removes the file so that later tests again run without a
                     ' certificate.
                     Dim sCert As String = Path.Combine(CaseDir, "CERT2026.INS")
                     File.WriteAllText(sCert, "S" & vbNullChar & "  2026LEVEL")
                     Try
                         Dim nKill As Integer = -1
                         DetermineRegistrationStatus()
                         Assert.Equal("STANDALONE", gsInstallType)
                         Assert.False(chkInstallCert(nKill, Nothing))
                         Assert.Equal(-1, nKill)
                     Finally
                         File.Delete(sCert)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub CertificateKeepsOnlyItsFirstFourPrintableCharacters()
        OnUi("", Sub()
                     Dim sCert As String = Path.Combine(CaseDir, "cert2026.ins")
                     File.WriteAllText(sCert, "1" & vbNullChar & " 4" & "2026LEVEL")
                     ' The year is set to match the 2026 in the file's name before GetCertContents
                     ' looks in the folder.
                     gsFullVersionYear = "2026"
                     Try
                         ' Of the first four characters, "1", NUL, space and "4", only "1" and "4"
                         ' come back, and nothing of the "2026LEVEL" after them. A folder without
                         ' the file gives "".
                         Assert.Equal("14", GetCertContents(True, CaseDir & Path.DirectorySeparatorChar))
                         Assert.Equal("", GetCertContents(True, Path.Combine(CaseDir, "none") & Path.DirectorySeparatorChar))
                     Finally
                         File.Delete(sCert)
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' Each row gives the requested type, the stored Installtype setting and the type expected once
    ''' it is verified. E stays E, and S stays S against O but falls to E against F. T stays T
    ''' against O but falls to E against TIMEBASED or NETWORK.
    ''' </summary>
    <Theory>
    <InlineData("E", "S", "E")>
    <InlineData("S", "O", "S")>
    <InlineData("S", "F", "E")>
    <InlineData("T", "O", "T")>
    <InlineData("T", "TIMEBASED", "E")>
    <InlineData("T", "NETWORK", "E")>
    Public Sub RequestedInstallTypeIsVerifiedAgainstTheStoredOne(ByVal sRequested As String, ByVal sStored As String, ByVal sExpected As String)
        OnUi("", Sub()
                     Dim sVerified As String = ""
                     ' The setting is written on the forms' thread just before the call and
                     ' deleted after the check, so the next row starts without it.
                     SaveSetting("AM26", "Preferences", "Installtype", sStored)
                     VerifyRequestedInstallType("AM26", sRequested, sVerified, 0)
                     Assert.Equal(sExpected, sVerified)
                     DeleteSetting("AM26", "Preferences", "Installtype")
                 End Sub)
    End Sub

    <Fact>
    Public Sub CommandLineSplitsIntoAtMostThreeArguments()
        Dim n As Short
        Dim a1 As String = "", a2 As String = "", a3 As String = ""
        ' The count comes back in n and the arguments in a1 to a3. Leading and repeated spaces are
        ' skipped, so " a  b" gives 2. A fourth word, "d", is dropped and the count stays 3.
        ParseCommandLine("case.AM8 /T", n, a1, a2, a3)
        Assert.Equal({"2", "case.AM8", "/T", ""}, {CStr(n), a1, a2, a3})
        ParseCommandLine(" a  b", n, a1, a2, a3)
        Assert.Equal({"2", "a", "b", ""}, {CStr(n), a1, a2, a3})
        ParseCommandLine("a b c d", n, a1, a2, a3)
        Assert.Equal({"3", "a", "b", "c"}, {CStr(n), a1, a2, a3})
    End Sub

    <Fact>
    Public Sub BackDoorOpensOnlyWithTodaysPass()
        OnUi("EVALUATION", Sub()
                               ' IsBackDoor accepts the stored BackDoor setting only when it
                               ' equals what genPass returns. A wrong value such as "guess" is
                               ' refused.
                               SaveSetting("AM26", "Preferences", "BackDoor", genPass())
                               Assert.True(IsBackDoor(Nothing))
                               SaveSetting("AM26", "Preferences", "BackDoor", "guess")
                               Assert.False(IsBackDoor(Nothing))
                           End Sub)
    End Sub

    <Fact>
    Public Sub TimeBasedDialogContinuesOrClosesTheProgram()
        OnUi("EVALUATION", Sub()
                               ' The flag is cleared first so that the Continue case can show it
                               ' is left False. Continue hides the dialog, and Exit sets
                               ' gbCloseTheAPP.
                               gbCloseTheAPP = False
                               Using oDialog As New frmTIMEBASED
                                   oDialog.Show()
                                   oDialog.cmdContinue.PerformClick()
                                   Assert.False(gbCloseTheAPP)
                                   Assert.False(oDialog.Visible)
                               End Using
                               Using oDialog As New frmTIMEBASED
                                   oDialog.Show()
                                   oDialog.cmdExit.PerformClick()
                                   Assert.True(gbCloseTheAPP)
                               End Using
                           End Sub)
    End Sub

    <Fact>
    Public Sub ExpirationWarningNamesTheTypeAndTheLicencesEnd()
        OnUi("EVALUATION", Sub()
                               Dim sLabels As String = ""
                               ' The warning window is handled once. Its labels are taken before
                               ' any press, then the purchase button is pressed and Continue
                               ' closes the window so ShowFeatureWarning can return. The purchase
                               ' press is checked through the log line "ShellEx open" plus the
                               ' purchase page.
                               Answering(Sub(f)
                                             sLabels = Labels(f)
                                             Press(f, "Click to purchase a renewal license subscription")
                                             Press(f, "Continue")
                                         End Sub, Sub() ShowFeatureWarning())
                               Assert.Contains("EVALUATION", sLabels)
                               Assert.Contains("31 December 2026", sLabels)
                               Assert.Contains("ShellEx open " & cPURCHASEPAGE, File.ReadAllText(LogFileName()))
                           End Sub)
    End Sub

    <Fact>
    Public Sub NewerReleaseIsOfferedAndTheAnswerKept()
        OnUi("EVALUATION", Sub()
                               ' The update source is a local file holding "99.0", with
                               ' AskForUpdate at "0". That draws exactly one question, and Yes
                               ' opens the download page and sets gbUpdateCheck. Rewriting the
                               ' file to "1.0" means no question is asked.
                               Dim sSource As String = Path.Combine(CaseDir, "newest.txt")
                               File.WriteAllText(sSource, "99.0")
                               SaveSetting("AM26", "Preferences", "UpdateSource", sSource)
                               SaveSetting("AM26", "Preferences", "AskForUpdate", "0")
                               Dim nAsked As Integer
                               Answering(Sub(f)
                                             nAsked += 1
                                             Press(f, "Yes")
                                         End Sub, Sub() DetermineLastUpdate(False, Main, False))
                               Assert.Equal(1, nAsked)
                               Assert.True(gbUpdateCheck)
                               Assert.Equal("0", Pref("AskForUpdate"))
                               Assert.Contains("ShellEx open " & cDOWNLOADPAGE, File.ReadAllText(LogFileName()))
                               File.WriteAllText(sSource, "1.0")
                               nAsked = 0
                               Answering(Sub(f) nAsked += 1, Sub() DetermineLastUpdate(False, Main, False))
                               Assert.Equal(0, nAsked)
                           End Sub)
    End Sub

    <Fact>
    Public Sub FirstRunCarriesOlderPreferencesOverAndSavesTheAttorney()
        OnUi("STANDALONE", Sub()
                               ' OpenCase loads the rules workbook and Evaluation.AM8 before the
                               ' first-run dialog. The AM25 settings stand for an older year's
                               ' preferences. Its Def_file_locs is given the current value, so
                               ' anything carried over still points at CaseDir.
                               OpenCase()
                               SaveSetting("AM25", "Preferences", "Firm", "Older Firm LLP")
                               SaveSetting("AM25", "Preferences", "Def_file_locs", Pref("Def_file_locs"))
                               Using oFirst As New frmFirstTime
                                   oFirst.Show()
                                   oFirst.txtAtrnyName.Text = "J. Counsel"
                                   ' OK carries Firm over from AM25 and saves the typed name as
                                   ' AtrnyName. The checks below then find that name in the
                                   ' options dialog and on the report sheet.
                                   oFirst.cmdOK.PerformClick()
                               End Using
                               Assert.Equal("Older Firm LLP", Pref("Firm"))
                               Assert.Equal("J. Counsel", Pref("AtrnyName"))
                               Dim oOptions As frmOptions = AM.My.MyProject.Forms.frmOptions
                               oOptions.Show()
                               Assert.Equal("J. Counsel", oOptions.ATTORNEYNAME.Text)
                               oOptions.cmdCancel.PerformClick()
                               Assert.Equal("Older Firm LLP", GetSpecificField("FIRM"))
                               Main.SSTab1.SelectedIndex = 3
                               ' "Prepared by:" is sought in row 2, columns 1 to 11, and the
                               ' attorney's name is expected in the next cell. First throws if the
                               ' label is absent.
                               Dim nPreparedBy As Integer = Enumerable.Range(1, 11).First(Function(c) Main.F1Book1.get_TextRC(2, c) = "Prepared by:")
                               Assert.Equal("J. Counsel", Main.F1Book1.get_TextRC(2, nPreparedBy + 1))
                           End Sub)
    End Sub
End Class
