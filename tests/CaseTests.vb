''' <summary>The case, obligation and payment pages, and Generate Payments.</summary>
Public Class CaseTests

    ''' <summary>
    ''' Loading the sample case must fill the text fields and all four grids, and must leave
    ''' gbModified False so that a freshly opened case does not count as an unsaved edit.
    ''' </summary>
    <Fact>
    Public Sub SampleCaseOpensIntoTheFieldsAndGrids()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               Assert.Equal("Sample v. Sample", Main.sNAME.Text)
                               Assert.Equal("KS", Main.STATE.Text)
                               Assert.Equal("1/1/2024", Main.BEGINNINGDATE.Text)
                               ' Column 2 of the obligation grids holds the amount, which is the
                               ' column the entry-box test below edits as "300.00", and column 3
                               ' holds the frequency.
                               Assert.Equal("300", Main.FlexAlimony.Rows(0).Cells(2).Value)
                               Assert.Equal("Semi-monthly", Main.flexchildsupport.Rows(0).Cells(3).Value)
                               ' The sample has four payments and no trailing blank row, so the
                               ' generate test below can expect 4 + 2 = 6 dated rows.
                               Assert.Equal(4, Main.FlexPayment.Rows.Count)
                               Assert.Equal("Credit", Main.FlexAdjustment.Rows(0).Cells(3).Value)
                               Assert.False(gbModified)
                           End Sub)
    End Sub

    ''' <summary>
    ''' ResetFieldInARBook writes a named field into the book and marks the case modified.
    ''' RefreshAllfieldsFromF1Book then copies the book back into the text boxes, so the two calls
    ''' together make a round trip.
    ''' </summary>
    <Fact>
    Public Sub FieldTypedGoesIntoTheBookAndComesBack()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               ResetFieldInARBook("CASENO", "2024-DM-7")
                               ResetFieldInARBook("BALANCEFORWARD", "250")
                               Assert.True(gbModified)
                               RefreshAllfieldsFromF1Book()
                               Assert.Equal("2024-DM-7", Main.CASENO.Text)
                               Assert.Equal("250", Main.BALANCEFORWARD.Text)
                           End Sub)
    End Sub

    ''' <summary>
    ''' Each SetNextAMTab call advances SSTab1 by exactly one page. Leaving page 0 with an empty
    ''' STATE is expected to fill in "KS", while a field that already has a value, such as
    ''' BEGINNINGDATE, stays as it was.
    ''' </summary>
    <Fact>
    Public Sub NextMovesOnAndChoosesADefaultState()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               Main.STATE.Text = ""
                               SetNextAMTab()
                               Assert.Equal(1, Main.SSTab1.SelectedIndex)
                               Assert.Equal("KS", Main.STATE.Text)
                               SetNextAMTab()
                               Assert.Equal(2, Main.SSTab1.SelectedIndex)
                               Assert.Equal("1/1/2024", Main.BEGINNINGDATE.Text)
                           End Sub)
    End Sub

    ''' <summary>
    ''' The cell kind and the install type decide how a cell is edited. Amount cells get the
    ''' GTMaskNum1 overlay, frequency cells edit in the grid itself, and the date overlay is not
    ''' shown under "EVALUATION".
    ''' </summary>
    <Fact>
    Public Sub EntryBoxesEditDatesAndAmountsOnlyInALicensedCopyAndFrequencyInTheGrid()
        OnUi("STANDALONE", Sub()
                               OpenCase()
                               Main.SSTab1.SelectedIndex = 1
                               Main.FlexAlimony.CurrentCell = Main.FlexAlimony.Rows(0).Cells(2)
                               SetEntryBox(Main.FlexAlimony)
                               Assert.True(Main.GTMaskNum1.Visible)
                               ' The tag uses a lowercase "f" and names the grid that the overlay
                               ' writes back to.
                               Assert.Equal("flexAlimony", Main.GTMaskNum1.Tag)
                               Assert.Equal("300.00", Main.GTMaskNum1.Text)
                               Main.GTMaskNum1.Text = "325.00"
                               ' Moving focus off the overlay commits its text to the cell and
                               ' hides the overlay.
                               Main.BEGINNINGDATE.Focus()
                               Assert.Equal("325.00", Main.FlexAlimony.Rows(0).Cells(2).Value)
                               ' The commit changes a value in place and adds no row, so the count
                               ' stays at two.
                               Assert.Equal(2, Main.FlexAlimony.Rows.Count)
                               Assert.False(Main.GTMaskNum1.Visible)
                               Main.FlexAlimony.CurrentCell = Main.FlexAlimony.Rows(0).Cells(3)
                               SetEntryBox(Main.FlexAlimony)
                               Assert.True(Main.FlexAlimony.IsCurrentCellInEditMode)
                               ' Ending the grid edit first keeps the pending frequency edit from
                               ' carrying into the next step.
                               Main.FlexAlimony.EndEdit()
                               ' The install type is switched partway through to show that the
                               ' same date cell loses its overlay in an evaluation copy.
                               gsInstallType = "EVALUATION"
                               Main.FlexAlimony.CurrentCell = Main.FlexAlimony.Rows(0).Cells(1)
                               SetEntryBox(Main.FlexAlimony)
                               Assert.False(Main.GTMaskDate1.Visible)
                           End Sub)
    End Sub

    <Fact>
    Public Sub ClearAndDeleteRowActOnTheCurrentGrid()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               Main.SSTab1.SelectedIndex = 3
                               ' On the report page (3), both row commands are disabled. On the
                               ' payments page (2), both are enabled.
                               Assert.False(Main.MnuClearRow.Enabled Or Main.mnuDelRow.Enabled)
                               Main.SSTab1.SelectedIndex = 2
                               Assert.True(Main.MnuClearRow.Enabled And Main.mnuDelRow.Enabled)
                               ' The menu handlers act on the grid and row named by these globals,
                               ' not on the grid that has focus.
                               gsGridName = "FlexPayment"
                               gsSelRow = 0
                               Main.MnuClearRow.PerformClick()
                               ' Clear blanks the cells of the row but keeps the row, so four rows
                               ' remain.
                               Assert.Equal("", Main.FlexPayment.Rows(0).Cells(1).Value)
                               Assert.Equal(4, Main.FlexPayment.Rows.Count)
                               ' Delete removes row 0, so the 2/20/2024 payment moves up to the
                               ' first row and the count falls to three.
                               Main.mnuDelRow.PerformClick()
                               Assert.Equal(3, Main.FlexPayment.Rows.Count)
                               ' The date is formatted with the invariant culture so the compared
                               ' text does not depend on the machine's date format.
                               Assert.Equal("2/20/2024", CDate(Main.FlexPayment.Rows(0).Cells(1).Value).ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture))
                           End Sub)
    End Sub

    ''' <summary>
    ''' Generate fills the form's own grid. Those rows reach the case only when they are applied,
    ''' and the case's payments are then sorted by date.
    ''' </summary>
    <Fact>
    Public Sub GeneratedPaymentsAreAllAddedToThePaymentsInOrder()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               Using oGenerate As New frmGeneratePayment
                                   oGenerate.Show()
                                   oGenerate.gtnStartDate.Text = "1/10/2024"
                                   oGenerate.gtnEndDate.Text = "3/10/2024"
                                   ' Combo index 2 is the monthly choice, as the comment on the
                                   ' assertion below records.
                                   oGenerate.Combo1.SelectedIndex = 2
                                   oGenerate.gtAmount.Text = "125"
                                   ' Command4(2) generates the rows. The first row is the start
                                   ' date, and steps stop before the end date, so 3/10/2024 is
                                   ' left out.
                                   oGenerate.Command4(2).PerformClick()
                                   ' Monthly from 1/10, up to but not on the end date.
                                   Assert.Equal({#1/10/2024#, #2/10/2024#}, oGenerate.FlexPayment.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CDate(r.Cells(0).Value)))
                                   Assert.Equal("125", oGenerate.FlexPayment.Rows(0).Cells(1).Value)
                                   ' Command4(0) becomes available once generated rows exist.
                                   Assert.True(oGenerate.Command4(0).Enabled)
                                   ' What Apply does once its question is answered Yes.
                                   PopulateJGridfromAnotherGrid(Main.FlexPayment, oGenerate.FlexPayment)
                                   SortPaymentTabGrids()
                                   ' An entry with no date adds no row, and the next fills the first.
                                   Dim aSkipped(2) As modArMstr_Generic.TransactionInfo
                                   aSkipped(2).tDate = "4/1/2024" : aSkipped(2).tAmount = "60"
                                   PopulateJGridfromArray(oGenerate.FlexPayment, aSkipped)
                                   Assert.Equal("60", oGenerate.FlexPayment.Rows(0).Cells(1).Value)
                                   ' Command4(3) empties the grid down to a single row, which
                                   ' turns Apply off again.
                                   oGenerate.Command4(3).PerformClick()
                                   Assert.Equal(1, oGenerate.FlexPayment.Rows.Count)
                                   Assert.False(oGenerate.Command4(0).Enabled)
                               End Using
                               ' Four sample payments plus two generated ones give six dates.
                               ' Because SortPaymentTabGrids ran, they must already be in
                               ' ascending order.
                               Dim aDates As List(Of Date) = Main.FlexPayment.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDate(r.Cells(1).Value)).ToList()
                               Assert.Equal(6, aDates.Count)
                               Assert.Contains(#1/10/2024#, aDates)
                               Assert.Equal(aDates.OrderBy(Function(d) d).ToList(), aDates)
                           End Sub)
    End Sub

    <Fact>
    Public Sub OptionsAreSavedAndShownAgain()
        OnUi("EVALUATION", Sub()
                               OpenCase()
                               ' The form is taken from My.Forms, so each read returns the live
                               ' default instance or a new one if the old one is gone.
                               Dim oOptions As frmOptions = AM.My.MyProject.Forms.frmOptions
                               oOptions.Show()
                               oOptions.ATTORNEYNAME.Text = "A. Lawyer"
                               oOptions.chkAltColors.Checked = True
                               ' OK stores the attorney both as the "Attorney" preference and in
                               ' the case field ATTORNEYNAME.
                               oOptions.cmdOK.PerformClick()
                               Assert.Equal("A. Lawyer", Pref("Attorney"))
                               Assert.Equal("A. Lawyer", GetSpecificField("ATTORNEYNAME"))
                               ' The form is fetched and shown again so the checks read what the
                               ' form loads, not what the test typed.
                               oOptions = AM.My.MyProject.Forms.frmOptions
                               oOptions.Show()
                               Assert.Equal("A. Lawyer", oOptions.ATTORNEYNAME.Text)
                               Assert.True(oOptions.chkAltColors.Checked)
                               ' Cancel closes the form without saving again.
                               oOptions.cmdCancel.PerformClick()
                           End Sub)
    End Sub
End Class
