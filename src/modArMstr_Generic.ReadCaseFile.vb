' Loads a saved case from a comma-delimited file into the main form and maps state codes to full
' state names. In each row, the first field is a key. Print header and footer keys go to persisted
' preferences, and case fields go to SetDefNameFromFile. Judgment rows go to six lists and payment
' rows to a seventh. After the read, each list is sorted and copied into its grid on frmMainForm.
' Then RefreshAllfieldsFromF1Book runs. The error handler lets reading continue past bad rows, and
' the caller's flag is derived from whether a reader was ever created.
Imports System.IO

Partial Module modArMstr_Generic

    ''' <summary>
    ''' fname is only read. bDidntOpenFile is the output, and it is True when no reader could be
    ''' created for the file.
    ''' </summary>
    Public Sub getARdatafromfile(ByRef fname As String, ByRef bDidntOpenFile As Boolean)

        Dim nUbound As Short 'childsupport
        Dim mUbound As Short 'mso
        Dim oUbound As Short 'alimony
        Dim arrMSO() As JudgmentInfo
        Dim arrChildSupport() As JudgmentInfo
        Dim strVariableName As String = ""
        Dim strValue As String = ""
        Dim strValue2 As String = ""
        Dim strValue3 As String = ""
        Dim strStateAbbr As String = ""

        Call writeLogItem("Entering getARdatafromfile - fname=" & fname, False)

        Dim currentRow As String()
        ' Whether this is still Nothing decides two things: whether the handler exits or resumes,
        ' and the final value of bDidntOpenFile.
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing


        ' Once the reader exists, every later failing statement, including sort and grid calls, is
        ' logged and then skipped.
        On Error GoTo FileDidntOpen

        ' The flag stays True until the last step, so an early exit from the handler reports the
        ' file as not opened.
        bDidntOpenFile = True
        nUbound = 0
        mUbound = 0

        ' Each list keeps a caption row at index 0, so a list's upper bound equals its number of
        ' data rows. For example, after two MSO rows, mUbound is 2 and arrMSO has three elements.
        ReDim arrMSO(mUbound)
        ReDim arrChildSupport(nUbound)

        Dim pUbound As Short 'adjustments
        Dim qUbound As Short 'regpayment
        Dim rUbound As Short 'payment

        Dim dsoUbound As Short 'dso

        oUbound = 0
        pUbound = 0
        rUbound = 0
        qUbound = 0


        Dim arrDSO() As JudgmentInfo
        Dim arrAlim() As JudgmentInfo
        Dim arrAdj() As JudgmentInfo
        Dim arrReg() As JudgmentInfo
        Dim arrPayments() As PaymentInfo

        dsoUbound = 0

        ReDim arrAlim(oUbound)
        ReDim arrAdj(pUbound)
        ReDim arrReg(qUbound)
        ReDim arrPayments(rUbound)

        ReDim arrDSO(dsoUbound)

        arrChildSupport(0).jDate = "Date"
        arrChildSupport(0).jAmount = "Amount"
        arrChildSupport(0).jFrequency = "Frequency"

        arrMSO(0).jDate = "Date"
        arrMSO(0).jAmount = "Amount"
        arrMSO(0).jFrequency = "Frequency"

        arrDSO(0).jDate = "Date"
        arrDSO(0).jAmount = "Amount"
        arrDSO(0).jFrequency = "Frequency"

        arrAlim(0).jDate = "Date"
        arrAlim(0).jAmount = "Amount"
        arrAlim(0).jFrequency = "Frequency"

        arrAdj(0).jDate = "Date"
        arrAdj(0).jAmount = "Amount"
        arrAdj(0).jFrequency = "Frequency"

        arrReg(0).jDate = "Date"
        arrReg(0).jAmount = "Amount"
        arrReg(0).jFrequency = "Frequency"

        arrPayments(0).pDate = "Date"
        arrPayments(0).pAmount = "Amount"


        ' If the file does not exist, no error is raised and nothing is read. The grids are still
        ' refilled with caption-only lists, which clears them, and the flag ends True.
        If System.IO.File.Exists(fname) Then
            ' Not a Using block: Resume Next cannot go back into one, so a bad row would end the
            ' load there.
            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(fname)
                ' Fields are split on commas only. Quoted fields are handled by the parser.
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")
                While Not MyReader.EndOfData
                    ' A line the reader cannot split leaves no fields, so it is skipped.
                    currentRow = New String() {}
                    currentRow = MyReader.ReadFields()
                    If currentRow.Length > 0 Then
                        ' The first field picks the destination. Keys are matched exactly as
                        ' written in the file.
                        strVariableName = currentRow(0)
                        ' A field missing from a row stays blank rather than keeping the last row's.
                        strValue2 = ""
                        strValue3 = ""
                        Select Case strVariableName
                            Case "FOOTER"
                                ' These values are stored in persisted settings under the name
                                ' returned by Get_sVersion, so they carry over to later sessions
                                ' rather than belonging to this case.
                                strValue = currentRow(1)
                                SaveSetting(Get_sVersion(), "Preferences", "PrintFooter", strValue)
                            Case "HEADER"
                                strValue = currentRow(1)
                                SaveSetting(Get_sVersion(), "Preferences", "PrintHeader", strValue)
                            Case "STATE"
                                ' "TZ" is rewritten to "TX" before it is stored. GetFullStateName
                                ' has no entry for "TZ" and would return "ZERO".
                                If currentRow(1) = "TZ" Then currentRow(1) = "TX"
                                strValue = currentRow(1)
                                Call SetDefNameFromFile(strVariableName, strValue)
                            Case "CASENO", "COUNTY", "TITLE", "sNAME", "BEGINNINGDATE", "BALANCEFORWARD", "FIRM", "ATTORNEYNAME", "STADDRESS", "ADDRESS2", "CITYSTATE", "PHONENO", "ENDINGDATE", "INTERESTFORWARD", "FIXEDRATE"
                                strValue = currentRow(1)
                                ' Only the two date keys are cleaned. A trailing carriage return
                                ' is removed, and any value that still is not a date, such as a
                                ' blank, is replaced with today's date.
                                If strVariableName = "BEGINNINGDATE" Or strVariableName = "ENDINGDATE" Then
                                    strValue = Replace(strValue, Chr(13), "")
                                    If Not IsDate(strValue) Then
                                        strValue = Today
                                    End If
                                End If
                                Call SetDefNameFromFile(strVariableName, strValue)
                            ' Fields 1 to 3 are the date, amount and frequency. The counter is
                            ' raised before ReDim Preserve, so the first ChildSupport row lands at
                            ' index 1, just after the caption row.
                            Case "ChildSupport"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                strValue3 = currentRow(3)
                                nUbound = nUbound + 1
                                ReDim Preserve arrChildSupport(nUbound)
                                arrChildSupport(nUbound).jDate = strValue
                                arrChildSupport(nUbound).jAmount = strValue2
                                arrChildSupport(nUbound).jFrequency = strValue3
                            Case "MSO"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                strValue3 = currentRow(3)
                                mUbound = mUbound + 1
                                ReDim Preserve arrMSO(mUbound)
                                arrMSO(mUbound).jDate = strValue
                                arrMSO(mUbound).jAmount = strValue2
                                arrMSO(mUbound).jFrequency = strValue3
                            Case "DSO"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                strValue3 = currentRow(3)
                                ' DSO rows keep their own counter. Every list grows by exactly one
                                ' element per accepted row.
                                dsoUbound = dsoUbound + 1
                                ReDim Preserve arrDSO(dsoUbound)
                                arrDSO(dsoUbound).jDate = strValue
                                arrDSO(dsoUbound).jAmount = strValue2
                                arrDSO(dsoUbound).jFrequency = strValue3
                            Case "Alimony"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                strValue3 = currentRow(3)
                                oUbound = oUbound + 1
                                ReDim Preserve arrAlim(oUbound)
                                arrAlim(oUbound).jDate = strValue
                                arrAlim(oUbound).jAmount = strValue2
                                arrAlim(oUbound).jFrequency = strValue3
                            ' Both keys feed the same adjustments list and grid.
                            Case "Adjustment", "Other"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                strValue3 = currentRow(3)
                                pUbound = pUbound + 1
                                ReDim Preserve arrAdj(pUbound)
                                arrAdj(pUbound).jDate = strValue
                                arrAdj(pUbound).jAmount = strValue2
                                arrAdj(pUbound).jFrequency = strValue3
                            Case "RegPayment"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                strValue3 = currentRow(3)
                                qUbound = qUbound + 1
                                ReDim Preserve arrReg(qUbound)
                                arrReg(qUbound).jDate = strValue
                                arrReg(qUbound).jAmount = strValue2
                                arrReg(qUbound).jFrequency = strValue3
                            Case "Payment"
                                strValue = currentRow(1)
                                strValue2 = currentRow(2)
                                ' Unlike judgment rows, which are stored exactly as read, a
                                ' payment row is dropped entirely unless its date parses and its
                                ' amount is numeric. Both tests are always evaluated.
                                If IsDate(strValue) And IsNumeric(strValue2) Then
                                    rUbound = rUbound + 1
                                    ReDim Preserve arrPayments(rUbound)
                                    ' Kept payments are stored through the named formats Short
                                    ' Date and Fixed, not as the raw text.
                                    arrPayments(rUbound).pDate = Format(strValue, "SHORT DATE")
                                    arrPayments(rUbound).pAmount = Format(strValue2, "FIXED")
                                End If
                            ' Unrecognised keys are read but have no effect.
                            Case Else
                                strValue = currentRow(1)
                        End Select
                    End If
                End While

            ' This is reached only when the file existed. The reader is left non-Nothing, which is
            ' what later marks the file as opened.
            MyReader.Close()

        End If

        ' The grid is refilled whether or not the sort reports success.
        If SortJArrayData(arrChildSupport) = False Then
        End If
        Call RePopulateJGridfromArray(My.Forms.frmMainForm.flexchildsupport, arrChildSupport)

        If SortJArrayData(arrMSO) = False Then
        End If
        Call RePopulateJGridfromArray(My.Forms.frmMainForm.flexMSO, arrMSO)

        If SortJArrayData(arrDSO) = False Then
        End If
        Call RePopulateJGridfromArray(My.Forms.frmMainForm.flexDSO, arrDSO)

        If SortJArrayData(arrAlim) = False Then
        End If
        Call RePopulateJGridfromArray(My.Forms.frmMainForm.FlexAlimony, arrAlim)

        If SortJArrayData(arrAdj) = False Then
        End If
        Call RePopulateJGridfromArray(My.Forms.frmMainForm.FlexAdjustment, arrAdj)

        If SortJArrayData(arrReg) = False Then
        End If
        Call RePopulateJGridfromArray(My.Forms.frmMainForm.FlexRegPayment, arrReg)

        ' Payments use their own sort and grid routines because their rows hold only a date and an
        ' amount.
        If SortPArrayData(arrPayments) = False Then
        End If
        Call RePopulatePGridfromArray(My.Forms.frmMainForm.FlexPayment, arrPayments)



        ' This runs after all seven grids are filled, so it sees the loaded data.
        Call RefreshAllfieldsFromF1Book()

        ' This line is reached even after errors handled above, because the handler resumes rather
        ' than exiting; only a file the reader was opened on counts as opened.
        bDidntOpenFile = MyReader Is Nothing

        Call writeLogItem("Exiting getARdatafromfile - bDidntOpenFile = " & bDidntOpenFile, False)


        Exit Sub

FileDidntOpen:

        ' The key of the row being processed is logged, which points to the failing row.
        Call writeLogItem("getARdatafromfile error = " & Err.Number & " - " & Err.Description & " - vname = " & strVariableName, False)
        ' A file that could not be opened is not read at all, and the flag stays set.
        If MyReader Is Nothing Then Exit Sub

        ' Execution continues at the statement after the failure. For example, a ChildSupport row
        ' with only a date and an amount fails when field 3 is read. The handler then resumes at
        ' the counter increment, and the row is stored with a blank frequency.
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns the full name for a two-letter state code, plus "Washington DC" for "DC". "FIXED"
    ''' maps to "Fixed", and any other input, including an empty string, yields "ZERO". The result
    ''' is typed Object, but every branch returns a string.
    ''' </summary>
    Public Function GetFullStateName(sStateAbr As String) As Object
        Select Case sStateAbr
            Case "AK"
                Return "Alaska"
            Case "AL"
                Return "Alabama"
            Case "AR"
                Return "Arkansas"
            Case "AZ"
                Return "Arizona"
            Case "CA"
                Return "California"
            Case "CO"
                Return "Colorado"
            Case "CT"
                Return "Connecticut"
            Case "DC"
                Return "Washington DC"
            Case "DE"
                Return "Delaware"
            Case "FL"
                Return "Florida"
            Case "GA"
                Return "Georgia"
            Case "HI"
                Return "Hawaii"
            Case "IA"
                Return "Iowa"
            Case "ID"
                Return "Idaho"
            Case "IL"
                Return "Illinois"
            Case "IN"
                Return "Indiana"
            Case "KS"
                Return "Kansas"
            Case "KY"
                Return "Kentucky"
            Case "LA"
                Return "Louisiana"
            Case "MA"
                Return "Massachusetts"
            Case "MD"
                Return "Maryland"
            Case "ME"
                Return "Maine"
            Case "MI"
                Return "Michigan"
            Case "MN"
                Return "Minnesota"
            Case "MO"
                Return "Missouri"
            Case "MS"
                Return "Mississippi"
            Case "MT"
                Return "Montana"
            Case "NC"
                Return "North Carolina"
            Case "ND"
                Return "North Dakota"
            Case "NE"
                Return "Nebraska"
            Case "NH"
                Return "New Hampshire"
            Case "NJ"
                Return "New Jersey"
            Case "NM"
                Return "New Mexico"
            Case "NV"
                Return "Nevada"
            Case "NY"
                Return "New York"
            Case "OH"
                Return "Ohio"
            Case "OK"
                Return "Oklahoma"
            Case "OR"
                Return "Oregon"
            Case "PA"
                Return "Pennsylvania"
            Case "RI"
                Return "Rhode Island"
            Case "SC"
                Return "South Carolina"
            Case "SD"
                Return "South Dakota"
            Case "TN"
                Return "Tennessee"
            Case "TX"
                Return "Texas"
            Case "UT"
                Return "Utah"
            Case "VA"
                Return "Virginia"
            Case "VT"
                Return "Vermont"
            Case "WA"
                Return "Washington"
            Case "WI"
                Return "Wisconsin"
            Case "WV"
                Return "West Virginia"
            Case "WY"
                Return "Wyoming"
            ' This entry is not a state. It lets a fixed-rate marker pass through the same lookup.
            Case "FIXED"
                Return "Fixed"
            ' Unknown codes get a fixed sentinel rather than an empty string or an error.
            Case Else
                Return "ZERO"
        End Select
    End Function
End Module
