' Writes workbook data to an already open file as comma-delimited records, and asks whether to
' save pending changes. SaveDefNameData selects each defined name on the main form's grid and
' writes one name/value line for every unlocked cell. The judgment and payment writers each add
' one line per array element, tagged with the caller's type string. SaveForARChkUpdate asks before
' saving when gbModified is set and clears the flag afterwards.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module modArMstr_Generic
	
	Public Sub SaveDefNameData(ByRef filenum As Short)
        ' Errors never stop the loop; each iteration relies on Err being cleared before the
        ' selection is moved.
        On Error Resume Next
		Dim i As Short
        Dim tv As Object
        Dim tn As Object
        Dim F1Lock As Boolean
        Dim F1sLock As Boolean
		WriteLogItem("Entering SaveDefNameData - filenum = " & CStr(filenum), False)
        ' Turned off while the loop moves the selection. With Resume Next, it is turned back on at
        ' the end even if a step fails.
        frmMainForm.F1Book1.DoSelChange = False
		
		For i = 1 To CInt(frmMainForm.F1Book1.DefinedNameCount)
			Err.Clear()
			frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedNameByIndex(CShort(i))
			
			'determine if any part of the range is locked (1 = locked)
			'if the first part is locked, the rest is assumed to be locked (if not don't save anything)
			' A name that cannot be selected is skipped, as a locked one is.
			If Err.Number = 0 Then frmMainForm.F1Book1.GetProtection(F1Lock, F1sLock) Else F1Lock = True
			If Not F1Lock Then
				tv = frmMainForm.F1Book1.Entry
				' Line breaks are removed so that a multi-line cell still gives a single value on
				' one record line.
				tv = VB.Replace(CStr(tv), vbCrLf, "")
				If IsNothing(tv) Then
					tv = ""
				End If
				tn = frmMainForm.F1Book1.DefinedNameByIndex(CShort(i))
                If tn = "BEGINNINGDATE" Or tn = "PRINTHEADINGS" Or tn = "ALTERNATECOLORS" Then
                End If
                If tn = "STATE" Then
                    ' Example: a STATE cell holding TZ is written as the record "STATE","TX".
                    If tv = "TZ" Then
                        tv = "TX"
                    End If
                End If
				' WriteLine quotes string values and separates them with commas, so each name
				' gives one line of the form "NAME","value".
				WriteLine(filenum, tn, tv)
			Else
			End If
		Next 
		frmMainForm.F1Book1.DoSelChange = True
	End Sub
	Public Sub SaveForARChkUpdate()
		Dim tLock As Boolean
		Dim tmpString As String
		Dim VName As String
        Dim tType As Object

		WriteLogItem("Entering SaveForARChkUpdate", False)

        VName = Get_sVersion()
        Dim newstring As String = ""
        tmpString = Get_sFullVersionName(newstring)
        frmMainForm.F1Book1.ClearClipboard()
		' Both answers clear gbModified, so the question is not asked again until the workbook
		' changes again.
		If gbModified Then
			Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, tmpString)
				Case MsgBoxResult.Yes
					tType = GetSetting(VName, "FILELIST", "Currentfile", "")
                    ' Example: if the Currentfile setting is empty, SaveARFile(False) is called;
                    ' any stored name gives SaveARFile(True).
                    If tType = "" Then
                        tLock = False
                    Else
                        tLock = True
                    End If
                    SaveARFile(tLock)
					gbModified = False
				Case MsgBoxResult.No
					gbModified = False
			End Select
		End If
	End Sub
	Public Sub debugprintingdeifnednames()
        On Error Resume Next
		Dim i As Short
        Dim tv As Object
        Dim tn As Object
        Dim F1Lock As Boolean
        Dim F1sLock As Boolean
		' Follows the same select-and-check steps as SaveDefNameData but writes nothing, so the
		' cell values are only read.
		frmMainForm.F1Book1.DoSelChange = False
		
		For i = 1 To CInt(frmMainForm.F1Book1.DefinedNameCount)
			frmMainForm.F1Book1.Selection = frmMainForm.F1Book1.DefinedNameByIndex(CShort(i))
			
			'determine if any part of the range is locked (1 = locked)
			'if the first part is locked, the rest is assumed to be locked (if not don't save anything)
			frmMainForm.F1Book1.GetProtection(F1Lock, F1sLock)
			If Not F1Lock Then
				tv = frmMainForm.F1Book1.Entry
				tn = frmMainForm.F1Book1.DefinedNameByIndex(CShort(i))
			Else
			End If
		Next 
		frmMainForm.F1Book1.DoSelChange = True
	End Sub
	Public Sub SaveJArrayToFile(ByRef jArray() As JudgmentInfo, ByRef filenum As Short, ByRef lType As String)
		Dim i As Short

		WriteLogItem("Entering SaveJArrayToFile - lType = " & lType, False)

		' Elements start at index 1, so element 0 is never written. An array whose upper bound is
		' below 1 gives no lines. A Nothing array raises an error to the caller, because this
		' routine has no error handler.
		For i = 1 To CShort(UBound(jArray))
			' Each line holds the type tag, then the date, amount and frequency. A reader must
			' expect these fields in this order.
			WriteLine(filenum, lType, jArray(i).jDate, jArray(i).jAmount, jArray(i).jFrequency)
		Next 
	End Sub
	Public Sub SavePArrayToFile(ByRef PArray() As PaymentInfo, ByRef filenum As Short, ByRef lType As String)
		Dim i As Short

		WriteLogItem("Entering SavePArrayToFile - lType = " & lType, False)

        ' Writes only when index 1 exists. Each line holds the type tag, then the date and amount,
        ' with no frequency field.
        If UBound(PArray) >= 1 Then
            For i = 1 To CShort(UBound(PArray))
                WriteLine(filenum, lType, PArray(i).pDate, PArray(i).pAmount)
            Next
        End If
	End Sub
	
	''' <summary>
	''' These routines have empty bodies, so calling them has no effect.
	''' </summary>
	Public Sub set0tabs()
	End Sub
	Public Sub set1tabs()
	End Sub
	Public Sub set2tabs()
	End Sub
	Public Sub set3tabs()
	End Sub
	Public Sub set4tabs()
	End Sub
	Public Sub set5tabs()
	End Sub
	Public Sub set6tabs()
	End Sub
	
	Public Sub removeallchildren()
	End Sub
End Module
