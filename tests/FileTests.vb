''' <summary>Saving a case, opening it again, the recent-files list and a new case.</summary>
Public Class FileTests

    ''' <summary>
    ''' The test runs as "STANDALONE" because saving is turned off in an evaluation copy. The flow
    ''' edits a field and a grid cell, saves, opens the blank case, and then recalls the saved file
    ''' from the recent list.
    ''' </summary>
    <Fact>
    Public Sub SavedCaseOpensAgainWithItsFieldsAndRows()
        OnUi("STANDALONE", Sub()
                               OpenCase()
                               Dim sSaved As String = Path.Combine(CaseDir, "Saved.AM8")
                               ResetFieldInARBook("CASENO", "2024-DM-9")
                               Main.FlexPayment.Rows(0).Cells(2).Value = "555.00"
                               ' saveARFile writes to the path held in the Currentfile setting, so
                               ' the setting is pointed at a new file first. After the save, that
                               ' path is entry 1 of the recent list.
                               SaveSetting("AM26", "FILELIST", "Currentfile", sSaved)
                               saveARFile(True)
                               Assert.False(gbModified)
                               Assert.Equal(sSaved, GetSetting("AM26", "FILELIST", "1", ""))
                               ' Opening the blank Default.AM8 clears the form, which proves that
                               ' the values checked afterwards come from the saved file.
                               OpenCase("Default.AM8")
                               Assert.Equal("", Main.sNAME.Text)
                               ' The blank case has a single empty payment row.
                               Assert.Equal(0, Main.FlexPayment.Rows.Count - 1)
                               ' recallARfile(1) opens entry 1 of the recent list, which is the
                               ' file just saved.
                               recallARfile(1)
                               Assert.Equal("2024-DM-9", Main.CASENO.Text)
                               Assert.Equal("Sample v. Sample", Main.sNAME.Text)
                               Assert.Equal("555.00", Main.FlexPayment.Rows(0).Cells(2).Value)
                               Assert.Equal(4, Main.FlexPayment.Rows.Count)
                               Assert.Equal("Semi-monthly", Main.flexchildsupport.Rows(0).Cells(3).Value)
                           End Sub)
    End Sub

    ''' <summary>
    ''' The test checks two things: a case file with one malformed line still opens with every other
    ''' line, and a missing file reports that it did not open.
    ''' </summary>
    <Fact>
    Public Sub AFaultyLineLosesOnlyItselfAndAMissingFileIsNotOpened()
        OnUi("STANDALONE", Sub()
                               OpenCase()
                               Dim sCase As String = Path.Combine(CaseDir, "Faulty.AM8")
                               ' Three lines are appended to the sample: an MSO line, a payment
                               ' with a stray x after its quoted date, and a well-formed payment.
                               File.WriteAllText(sCase, File.ReadAllText(Path.Combine(CaseDir, "Evaluation.AM8")) &
                                                 """MSO"",""3/1/2024"",""50""" & vbCrLf & """Payment"",""6/2/2024""x,""80.00""" & vbCrLf &
                                                 """Payment"",""6/1/2024"",""70.00""" & vbCrLf)
                               ' The flag starts as True so that the assertion after the call
                               ' shows the load cleared it.
                               Dim bDidntOpen As Boolean = True
                               getARdatafromfile(sCase, bDidntOpen)
                               Assert.False(bDidntOpen)
                               ' 4 sample payments + 1 good payment = 5 rows. The malformed
                               ' payment is the only line dropped.
                               Assert.Equal(5, Main.FlexPayment.Rows.Count)
                               ' The appended MSO line lands in row 1 and leaves column 3 empty.
                               Assert.Equal("", CStr(Main.flexMSO.Rows(1).Cells(3).Value))
                               getARdatafromfile(Path.Combine(CaseDir, "None.AM8"), bDidntOpen)
                               Assert.True(bDidntOpen)
                           End Sub)
    End Sub

    <Fact>
    Public Sub RecentFilesMoveANewNameToTheTopAndKeepEight()
        OnUi("STANDALONE", Sub()
                               ' Nine distinct names are added in order, and then case9 is added
                               ' again. The list keeps eight entries, so case1 falls off and case2
                               ' ends up at position 8.
                               For i As Integer = 1 To 9
                                   ARfilelistmanage("case" & i & ".AM8", Main)
                               Next
                               ARfilelistmanage("case9.AM8", Main)
                               Assert.Equal("case9.AM8", GetSetting("AM26", "FILELIST", "1", ""))
                               Assert.Equal("case2.AM8", GetSetting("AM26", "FILELIST", "8", ""))
                               ' The "&1" prefix gives the first menu entry its access key.
                               Assert.Equal("&1 - case9.AM8", Main.mnufile1(1).Text)
                               ' Available is checked as well as Visible because Visible reads
                               ' False while the menu is not open.
                               Assert.True(Main.mnufile1(8).Available Or Main.mnufile1(8).Visible)
                           End Sub)
    End Sub

    <Fact>
    Public Sub ACaseReopenedOnTheReportPageShowsItsOwnStatesReport()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               ' Evaluation.AM8 becomes recent entry 1, so clicking mnufile1(1)
                               ' reopens it from disk.
                               ARfilelistmanage(Path.Combine(CaseDir, "Evaluation.AM8"), Main)
                               ' The state is changed on screen only. The report built on page 3
                               ' follows the changed state, while the file on disk still holds KS.
                               Main.STATE.Text = "MO"
                               Main.SSTab1.SelectedIndex = 3
                               Assert.Equal("Missouri interest rates have been applied.", Main.F1Book1.get_TextRC(6, 2))
                               Main.mnufile1(1).PerformClick()
                               Assert.Equal("KS", Main.STATE.Text)
                               ' Sheet 7 is selected before the report text is read, as
                               ' BuildReport in the report tests also does.
                               Main.F1Book1.Sheet = 7
                               Assert.Equal("Kansas interest rates have been applied.", Main.F1Book1.get_TextRC(6, 2))
                           End Sub)
    End Sub

    ' Runs the autosave timer for a while; a window that opens stops it and is counted and closed.
    Private Shared Function WindowsWhileAutosaving() As Integer
        ' The count is captured by the handler lambda, which is how the returned value gets filled
        ' in.
        Dim nWindows As Integer
        ' A 10 ms interval lets the timer fire many times within the one-second loop.
        Main.Timer1.Interval = 10
        Answering(Sub(f)
                      nWindows += 1
                      ' The timer is stopped before the window is closed so that no further tick
                      ' can open another window.
                      Main.Timer1.Enabled = False
                      f.Close()
                  End Sub, Sub()
                               Main.Timer1.Enabled = True
                               Dim dEnd As Date = Now.AddSeconds(1)
                               Do While Now < dEnd
                                   ' DoEvents pumps messages so the timer ticks run on this thread
                                   ' while the loop waits.
                                   Application.DoEvents()
                               Loop
                               ' The timer is stopped before returning so that no tick reaches a
                               ' later test.
                               Main.Timer1.Enabled = False
                           End Sub)
        Return nWindows
    End Function

    ''' <summary>
    ''' Opening Default.AM8 leaves no current file, so an autosave with unsaved changes writes
    ''' nothing and leaves gbModified True. Once Currentfile names a path, the same autosave writes
    ''' that file and clears the flag. Neither run may open a window.
    ''' </summary>
    <Fact>
    Public Sub AutosaveResavesOnlyACaseThatHasAFile()
        OnUi("STANDALONE", Sub()
                               OpenCase("Default.AM8")
                               gbModified = True
                               Assert.Equal(0, WindowsWhileAutosaving())
                               Assert.True(gbModified)
                               Dim sSaved As String = Path.Combine(CaseDir, "Autosaved.AM8")
                               SaveSetting("AM26", "FILELIST", "Currentfile", sSaved)
                               Assert.Equal(0, WindowsWhileAutosaving())
                               Assert.False(gbModified)
                               Assert.True(File.Exists(sSaved))
                           End Sub)
    End Sub

    <Fact>
    Public Sub NewCaseOpensTheBlankDefaultCase()
        OnUi("STANDALONE", Sub()
                               OpenCase()
                               SetEvaluationVersion(False)
                               Main.mnuNewFile.PerformClick()
                               Assert.Equal("", Main.sNAME.Text)
                               Assert.Equal("KS", Main.STATE.Text)
                               ' The default "x" makes a missing key fail the check, so the
                               ' assertion requires Currentfile to exist and be empty.
                               Assert.Equal("", GetSetting("AM26", "FILELIST", "Currentfile", "x"))
                           End Sub)
    End Sub
End Class
