''' <summary>The rules the report rests on: semi-monthly dates, expanding orders into transactions,
''' the sorts, NZ and the state names.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Each row gives the current date, the date the order began and the semi-monthly date expected
    ''' after it. For example, 3/5 with a 3/5 start expects 3/19, fourteen days later. 3/19 expects
    ''' 4/5, back on the start day of the next month. A 1/30 start in 2023 steps from 2/16 to 2/28.
    ''' A 3/20 start steps to 4/6.
    ''' </summary>
    <Theory>
    <InlineData("3/5/2024", "3/5/2024", "3/19/2024")>
    <InlineData("3/19/2024", "3/5/2024", "4/5/2024")>
    <InlineData("3/20/2024", "3/20/2024", "4/6/2024")>
    <InlineData("3/6/2024", "3/20/2024", "3/20/2024")>
    <InlineData("1/30/2024", "1/30/2024", "2/16/2024")>
    <InlineData("2/16/2023", "1/30/2023", "2/28/2023")>
    <InlineData("12/19/2023", "12/5/2023", "1/5/2024")>
    Public Sub SemiMonthlyDatesComeTwiceAMonth(ByVal sCurrent As String, ByVal sBegin As String, ByVal sExpected As String)
        ' The strings are parsed once, before the loop, so both passes hand CalcSemiMonthlyDate
        ' the same Date values and only the culture in effect inside it changes.
        Dim dCurrent As Date = CDate(sCurrent), dBegin As Date = CDate(sBegin), dExpected As Date = CDate(sExpected)
        ' The thread's own culture is kept so the Finally can put it back after each pass.
        ' Otherwise later tests would run under en-GB.
        Dim oCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' A day-first culture gives the same dates.
        For Each sCulture As String In {"en-US", "en-GB"}
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(sCulture)
            Try
                Assert.Equal(dExpected, CalcSemiMonthlyDate(dCurrent, dBegin))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = oCulture
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Row i goes to slot i and slot 0 stays empty, so three rows give slots 0 to 3. The code under
    ''' test is fed and read from index 1, as the Skip(1) calls show. Each row holds the date, the
    ''' amount and the frequency, in that order.
    ''' </summary>
    Private Shared Function Judgments(ByVal ParamArray aRows()() As String) As modArMstr_Generic.JudgmentInfo()
        Dim aResult(aRows.Length) As modArMstr_Generic.JudgmentInfo
        For i As Integer = 1 To aRows.Length
            aResult(i).jDate = aRows(i - 1)(0)
            aResult(i).jAmount = aRows(i - 1)(1)
            aResult(i).jFrequency = aRows(i - 1)(2)
        Next
        Return aResult
    End Function

    <Fact>
    Public Sub EachOrderRunsUntilTheNextOneStartsOrTheReportEnds()
        OnUi("EVALUATION", Sub()
                               Dim aTrans(0) As modArMstr_Generic.TransactionInfo
                               ' A monthly order of 100 from 1/1, then one of 0 from 3/1, then one
                               ' of 150 from 4/1, reported from 1/1 to 5/15. The expected result
                               ' is 1/1 and 2/1 at 100, nothing for March, and 4/1 and 5/1 at 150.
                               ' The zero order stops the first order and adds no entries, and 6/1
                               ' falls past the end.
                               Dim aOrders = Judgments({"1/1/2024", "100", "Monthly"}, {"3/1/2024", "0", "Monthly"}, {"4/1/2024", "150", "Monthly"})
                               Assert.True(ExpandJArrayToTRArray(aOrders, aTrans, 2, #5/15/2024#, #1/1/2024#))
                               Assert.Equal({#1/1/2024#, #2/1/2024#, #4/1/2024#, #5/1/2024#}, aTrans.Skip(1).Select(Function(t) CDate(t.tDate)))
                               Assert.Equal({"100", "100", "150", "150"}, aTrans.Skip(1).Select(Function(t) t.tAmount))
                               Assert.True(aTrans.Skip(1).All(Function(t) t.tType = "Child Support:S"))
                               ' The array is cut back to one empty slot so the next expansion's
                               ' results are read alone.
                               ReDim aTrans(0)
                               ' The weekly order began on 12/20/2023, but the first date expected
                               ' is 1/3, so weeks before the 1/1 report start are left out. Two
                               ' entries fall on 1/10, when the Other order begins. The last of
                               ' them is typed Other:A.
                               aOrders = Judgments({"12/20/2023", "50", "Weekly"}, {"1/10/2024", "75", "Other"})
                               ExpandJArrayToTRArray(aOrders, aTrans, 4, #5/15/2024#, #1/1/2024#)
                               Assert.Equal({#1/3/2024#, #1/10/2024#, #1/10/2024#}, aTrans.Skip(1).Select(Function(t) CDate(t.tDate)))
                               Assert.Equal({"Other:A"}, aTrans.Skip(3).Select(Function(t) t.tType))
                               ' Semi-monthly in either spelling comes twice a month.
                               ReDim aTrans(0)
                               ' From 1/5 until 2/15 this gives 1/5, 1/19 and 2/5; 2/19 would be
                               ' past the end.
                               ExpandJArrayToTRArray(Judgments({"1/5/2024", "10", "Semi-Monthly"}), aTrans, 2, #2/15/2024#, #1/1/2024#)
                               Assert.Equal({#1/5/2024#, #1/19/2024#, #2/5/2024#}, aTrans.Skip(1).Select(Function(t) CDate(t.tDate)))
                           End Sub)
    End Sub

    <Fact>
    Public Sub SortsOrderByDateAndSameDayEntriesByKind()
        ' The orders arrive out of date order. Afterwards slots 1 to 3 hold amounts 1, 2 and 3,
        ' and slot 1 carries Weekly. So whole records move, keyed on jDate.
        Dim aOrders = Judgments({"3/1/2024", "3", "Monthly"}, {"1/1/2024", "1", "Weekly"}, {"2/1/2024", "2", "Monthly"})
        SortJArrayData(aOrders)
        Assert.Equal({"1", "2", "3"}, aOrders.Skip(1).Select(Function(j) j.jAmount))
        Assert.Equal("Weekly", aOrders(1).jFrequency)
        ' Three entries share 2/1. Once AddSortLeveltoTransArray has set their levels, the sort
        ' puts them as Rate Change, Maintenance, Payment, behind the 1/1 Child Support.
        Dim aTrans(4) As modArMstr_Generic.TransactionInfo
        aTrans(1).tDate = "2/1/2024" : aTrans(1).tType = "Payment:P"
        aTrans(2).tDate = "1/1/2024" : aTrans(2).tType = "Child Support:S"
        aTrans(3).tDate = "2/1/2024" : aTrans(3).tType = "Maintenance:M"
        aTrans(4).tDate = "2/1/2024" : aTrans(4).tType = "Rate Change:C"
        AddSortLeveltoTransArray(aTrans)
        SortTRArrayData(aTrans)
        Assert.Equal({"Child Support:S", "Rate Change:C", "Maintenance:M", "Payment:P"}, aTrans.Skip(1).Select(Function(t) t.tType))
        ' A run that begins at the array's first slot is sorted from there.
        Dim aFromZero(2) As modArMstr_Generic.TransactionInfo
        ' Slot 0 takes part here: levels 9 and 2 on 1/1 swap so that level 2 comes first. Rate
        ' Change keeps last place despite level 1, because its date is later.
        aFromZero(0).tDate = "1/1/2024" : aFromZero(0).tType = "Payment:P" : aFromZero(0).tSortLevel = 9
        aFromZero(1).tDate = "1/1/2024" : aFromZero(1).tType = "Child Support:S" : aFromZero(1).tSortLevel = 2
        aFromZero(2).tDate = "2/1/2024" : aFromZero(2).tType = "Rate Change:C" : aFromZero(2).tSortLevel = 1
        SortTRArrayData(aFromZero)
        Assert.Equal({"Child Support:S", "Payment:P", "Rate Change:C"}, aFromZero.Select(Function(t) t.tType))
        ' A sort that fails returns False instead of retrying forever.
        Dim aNone() As modArMstr_Generic.JudgmentInfo = Nothing
        Assert.False(SortJArrayData(aNone))
    End Sub

    <Fact>
    Public Sub NZGivesTheDefaultForNothingAndForOne()
        ' Nothing and "1" both give the default. Every other value shown, "2" included, passes
        ' through unchanged.
        Assert.Equal("d", NZ(Nothing, "d"))
        Assert.Equal("d", NZ("1", "d"))
        Assert.Equal("abc", NZ("abc", "d"))
        Assert.Equal("2", NZ("2", "d"))
    End Sub

    <Fact>
    Public Sub StateNamesFallBackToZero()
        ' Lower-case "ks" is not matched and gets "ZERO" back.
        Assert.Equal("Washington DC", GetFullStateName("DC"))
        Assert.Equal("Fixed", GetFullStateName("FIXED"))
        Assert.Equal("ZERO", GetFullStateName("ks"))
    End Sub
End Class
