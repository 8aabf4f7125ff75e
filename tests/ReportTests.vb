''' <summary>The report page: the report GenerateReport builds from the case, its text and
''' underlying orders, zoom, the obligation view, page setup and printing.</summary>
Public Class ReportTests

    ' What the report page's tab does.
    Private Shared Sub BuildReport()
        OpenCase()
        GetStateRateData(Main.STATE.Text)
        GenerateReport()
        AddTextToReport()
        Main.F1Book1.Sheet = 7
    End Sub

    ''' <summary>
    ''' Reads a cell's text from whichever sheet of F1Book1 is currently selected.
    ''' </summary>
    Private Shared Function Cell(ByVal nRow As Integer, ByVal nCol As Integer) As String
        Return Main.F1Book1.get_TextRC(nRow, nCol)
    End Function

    <Fact>
    Public Sub ReportHasARowPerTransactionWithRunningBalanceAndInterest()
        OnUi("EVALUATION", Sub()
                               BuildReport()
                               ' 6 monthly, 12 semi-monthly, 13 bi-weekly, 1 adjustment, 4 payments,
                               ' the rate end of 6/30/2024 and the report end.
                               Dim nRows As Integer = 0
                               ' The transaction rows start at row 14 and continue while column 2
                               ' holds a date. The expected count is 6 + 12 + 13 + 1 + 4 + 2 = 38.
                               Do While IsDate(Cell(14 + nRows, 2))
                                   nRows += 1
                               Loop
                               Assert.Equal(38, nRows)
                               ' Row 13 holds the opening balance that the first transaction row
                               ' builds on.
                               Assert.Equal("1000.00", Cell(13, 7))
                               Dim book As VCF150.F1Book = Main.F1Book1
                               For nRow As Integer = 14 To 13 + nRows
                                   ' Val is used because an empty due or paid cell reads as 0,
                                   ' whereas CDbl would reject it.
                                   Dim dDue As Double = Val(Cell(nRow, 4)), dPaid As Double = Val(Cell(nRow, 5))
                                   ' Each balance equals the previous balance plus the amount due
                                   ' minus the amount paid, checked to two places.
                                   Assert.Equal(CDbl(Cell(nRow - 1, 7)) + dDue - dPaid, CDbl(Cell(nRow, 7)), 2)
                                   Dim dDays As Double = (CDate(Cell(nRow, 2)) - CDate(Cell(nRow - 1, 2))).TotalDays
                                   ' Interest is simple 8.5% per year on the previous balance for
                                   ' the days elapsed. For example, 1000 over 31 days gives 1000 ×
                                   ' 0.085 × 31 / 365 = 7.2192, which rounds to 7.22.
                                   Assert.Equal(Math.Round(CDbl(Cell(nRow - 1, 7)) * 0.085 * dDays / 365, 2), CDbl(Cell(nRow, 9)), 2)
                               Next
                               ' The sample's credit of -100 shows as 100 paid and lowers the balance.
                               Assert.Equal(100.0, Val(Cell(Enumerable.Range(14, nRows).First(Function(r) Cell(r, 3) = "Credit"), 5)))
                               ' In the last row, column 11 is the balance (column 7) plus column
                               ' 10.
                               Assert.Equal(CDbl(Cell(13 + nRows, 7)) + CDbl(Cell(13 + nRows, 10)), CDbl(Cell(13 + nRows, 11)), 2)
                               ' The ArReport name must span columns A to K down to the book's
                               ' last row.
                               Assert.Equal("Report!$A$1:$K$" & Main.F1Book1.LastRow, Main.F1Book1.DefinedName("ArReport"))
                               ' An empty divider column is left unshaded, as a numeric one is.
                               SetDividerShading(20, "", "", "", "")
                           End Sub)
    End Sub

    ''' <summary>
    ''' Leaving page 3 and returning to it rebuilds the report each time. The printed area must end
    ''' on the same row as after the first build, so no leftover rows from a longer build remain.
    ''' </summary>
    <Fact>
    Public Sub ReportRebuiltEndsWhereTheFirstBuildEnded()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               Main.SSTab1.SelectedIndex = 3
                               Dim sArea As String = Main.F1Book1.DefinedName("ArReport")
                               For i As Integer = 1 To 2
                                   Main.SSTab1.SelectedIndex = 0
                                   Main.SSTab1.SelectedIndex = 3
                               Next
                               Assert.Equal(sArea, Main.F1Book1.DefinedName("ArReport"))
                               Assert.Equal(sArea, "Report!$A$1:$K$" & Main.F1Book1.LastRow)
                           End Sub)
    End Sub

    <Fact>
    Public Sub ANonNumericBalanceForwardIsReportedAsTheZeroTheFieldShows()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               ' The bad value is put both in the text box and in the book, so
                               ' neither source can supply a number.
                               Main.BALANCEFORWARD.Text = "abc"
                               ResetFieldInARBook("BALANCEFORWARD", "abc")
                               Main.SSTab1.SelectedIndex = 3
                               Assert.Equal("0", Main.BALANCEFORWARD.Text)
                               Assert.Equal("0.00", Cell(13, 7))
                               ' Rows 13 to 52 of the balance column must not contain a formula
                               ' error.
                               Assert.DoesNotContain("#VALUE!", Enumerable.Range(13, 40).Select(Function(r) Cell(r, 7)))
                           End Sub)
    End Sub

    <Fact>
    Public Sub ReportCarriesTheStatesTextAndTheUnderlyingOrders()
        OnUi("EVALUATION", Sub()
                               BuildReport()
                               Assert.Equal("Kansas interest rates have been applied.", Cell(6, 2))
                               Dim aColumnB As List(Of String) = Enumerable.Range(1, Main.F1Book1.LastRow).Select(Function(r) Cell(r, 2)).ToList()
                               Assert.Contains("Rates change each July 1.", aColumnB)
                               ' Adding 1 turns the list index into a row number, because the
                               ' range starts at row 1.
                               Dim nOrders As Integer = aColumnB.IndexOf("Underlying Orders") + 1
                               Assert.True(nOrders > 0)
                               ' Two rows below the heading, the three order types are listed in
                               ' column 4, with the frequency in column 7 and the amount in column
                               ' 6.
                               Assert.Equal({"Maintenance", "Child Support", "Medical Support"}, {Cell(nOrders + 2, 4), Cell(nOrders + 3, 4), Cell(nOrders + 4, 4)})
                               Assert.Equal({"Monthly", "225"}, {Cell(nOrders + 2, 7), Cell(nOrders + 3, 6)})
                           End Sub)
    End Sub

    <Fact>
    Public Sub ZoomChangesTheViewAndIsKept()
        OnUi("EVALUATION", Sub()
                               BuildReport()
                               Main.DisplayF1Book.ViewScale = 100
                               ' Zooming in multiplies the scale by 1.2 (100 → 120). Zooming out
                               ' multiplies it by 0.8 (120 → 96), not by 1/1.2, so the two steps
                               ' do not return to 100.
                               PlusMagnifyArrearBook()
                               Assert.Equal(120S, Main.DisplayF1Book.ViewScale)
                               MinusMagnifyArrearBook()
                               Assert.Equal(96S, Main.DisplayF1Book.ViewScale)
                               Main.DisplayF1Book.ViewScale = 100
                               ' setReportView reapplies the kept scale of 96 over the reset to
                               ' 100, and it sizes the display to the source book's last row.
                               setReportView("ArReport")
                               Assert.Equal(96S, Main.DisplayF1Book.ViewScale)
                               Assert.Equal(Main.F1Book1.LastRow, Main.DisplayF1Book.MaxRow)
                           End Sub)
    End Sub

    <Fact>
    Public Sub ReportPageShowsTheReportAndTogglesTheObligationView()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               Main.SSTab1.SelectedIndex = 3
                               Assert.True(Main.DisplayF1Book.Visible)
                               Assert.Equal("Report!$A$1:$K$" & Main.F1Book1.LastRow, Main.F1Book1.DefinedName("ArReport"))
                               Main.SNEAKPEEK.Visible = False
                               ' Toolbar button 9 toggles the obligation view. The first call
                               ' shows SNEAKPEEK and presses the button, and the second call hides
                               ' it and releases the button.
                               setARViewObligation(9)
                               Assert.True(Main.SNEAKPEEK.Visible)
                               Assert.Equal(ComctlLib.ValueConstants.tbrPressed, Main.Toolbar1.Buttons(9).Value)
                               setARViewObligation(9)
                               Assert.False(Main.SNEAKPEEK.Visible)
                               Assert.Equal(ComctlLib.ValueConstants.tbrUnpressed, Main.Toolbar1.Buttons(9).Value)
                           End Sub)
    End Sub

    <Fact>
    Public Sub PrintBuildsTheCurrentCasesReportWithThePageSetupsHeaderAndFooter()
        OnUi("STANDALONE", Sub()
                               OpenCase()
                               ' The report is built once, and then the page is left. The payment
                               ' edit that follows must still appear in print, so printing has to
                               ' rebuild the report from the current grid.
                               Main.SSTab1.SelectedIndex = 3
                               Main.SSTab1.SelectedIndex = 0
                               Main.FlexPayment.Rows(0).Cells(2).Value = "555.00"
                               Using oSetup As New frmPageSetup
                                   oSetup.Show()
                                   oSetup.PageHeader(0).Text = "Prepared for the hearing"
                                   oSetup.PageFooter(0).Text = "Page footer text"
                                   oSetup.bOK.PerformClick()
                               End Using
                               ' The old print output is removed so that only this print's lines
                               ' are read.
                               File.Delete(VCF150.F1Book.PrintFile)
                               ' Printing is disabled in an evaluation copy, so the licensed
                               ' commands are turned back on first.
                               SetEvaluationVersion(False)
                               Main.mnuFilePrint.PerformClick()
                               Dim aLines() As String = File.ReadAllLines(VCF150.F1Book.PrintFile)
                               Assert.Equal("Prepared for the hearing", aLines.First())
                               Assert.Equal("Page footer text", aLines.Last())
                               Assert.Contains(aLines, Function(l) l.Contains("Sample v. Sample"))
                               ' A report row is tab-separated: an empty first column, the date,
                               ' the type, an empty amount-due column, and then the paid amount,
                               ' which is printed as "555".
                               Assert.Contains(aLines, Function(l) l.StartsWith(vbTab & "1/20/2024" & vbTab & "Payment" & vbTab & vbTab & "555" & vbTab))
                           End Sub)
    End Sub

    <Fact>
    Public Sub EvaluationTurnsTheLicensedCommandsOff()
        OnUi("EVALUATION", Sub()
                               ' In an evaluation copy, printing, saving, opening, new case and
                               ' page setup are turned off, along with toolbar buttons 4 and 10.
                               ' Buttons 5 and 9 stay on.
                               SetEvaluationVersion(True)
                               Assert.False(Main.mnuFilePrint.Enabled Or Main.mnuFileSave.Enabled Or Main.mnuSaveAs.Enabled Or Main.mnuFileOpen.Enabled Or Main.mnuNewFile.Enabled Or Main.mnuPageSetupDlg.Enabled)
                               Assert.False(Main.Toolbar1.Buttons(4).Enabled Or Main.Toolbar1.Buttons(10).Enabled)
                               Assert.True(Main.Toolbar1.Buttons(5).Enabled And Main.Toolbar1.Buttons(9).Enabled)
                               ' The autosave timer stays off in an evaluation copy and is started
                               ' in a standalone one.
                               SetGlobalAutoSaveVars("AM26")
                               Assert.False(Main.Timer1.Enabled)
                               gsInstallType = "STANDALONE"
                               SetEvaluationVersion(False)
                               Assert.True(Main.mnuFilePrint.Enabled And Main.mnuSaveAs.Enabled And Main.Toolbar1.Buttons(4).Enabled)
                               SetGlobalAutoSaveVars("AM26")
                               Assert.True(Main.Timer1.Enabled)
                               ' The timer is stopped so that it does not tick into later tests.
                               Main.Timer1.Enabled = False
                           End Sub)
    End Sub
End Class
