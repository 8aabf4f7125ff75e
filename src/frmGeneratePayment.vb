' Turns a start date, end date, amount and frequency into a preview list of payment transactions,
' then copies that list into the main form's payment grid on request. Generate checks the inputs
' and builds a two-entry schedule: a start entry with the amount and frequency, and an end entry.
' It expands that schedule into transactions and shows them in FlexPayment. Apply is enabled only
' while a generated preview is in the grid. The Leave handlers warn about reversed dates as the
' user types.
Option Strict Off
Option Explicit On
Friend Class frmGeneratePayment
	Inherits System.Windows.Forms.Form
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		' Command4 is a control array, and the index picks the action: 0 applies, 1 closes, 2
		' generates and 3 clears.
		Dim Index As Integer = Command4.GetIndex(eventSender)
		Dim JudgmentArray() As JudgmentInfo
		Dim transArray() As TransactionInfo
		Dim resp As MsgBoxResult
		Select Case Index
			Case 0
				resp = MsgBox("Applying this list will add these as individual transactions." & vbCrLf & "This cannot be undone, you can only delete them individually once you apply." & vbCrLf & "OK to Apply?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "OK to Apply?")
				If resp <> MsgBoxResult.Yes Then Exit Sub
                ' Copies the preview rows into the main form's grid. DoEvents lets the UI process
                ' pending messages before the main grids are re-sorted.
                PopulateJGridfromAnotherGrid((My.Forms.frmMainForm.FlexPayment), (Me.FlexPayment))
                System.Windows.Forms.Application.DoEvents()
				
                SortPaymentTabGrids()
                Me.FlexPayment.Rows.Clear()
				' Once the preview is cleared, Apply stays disabled until Generate fills the grid
				' again, so the same list is not added twice.
				Me.Command4(0).Enabled = False
			Case 1
				Me.Close()
			Case 2
                If Trim(gtnEndDate.TextDisplayNoLiterals) = "" Then
                    MsgBox("Invalid End Date.", MsgBoxStyle.Exclamation, "Date error")
                    Me.gtnEndDate.Focus()
                    Exit Sub
                End If
				
                If Trim(gtnStartDate.TextDisplayNoLiterals) = "" Then
                    MsgBox("Invalid Start Date.", MsgBoxStyle.Exclamation, "Date error")
                    Me.gtnStartDate.Focus()
                    Exit Sub
                End If
				
                ' Equal start and end dates are rejected here, even though the Leave handlers
                ' allow them.
                If Not IsDate(Me.gtnStartDate.TextDisplay) OrElse Not IsDate(Me.gtnEndDate.TextDisplay) OrElse Me.Combo1.SelectedIndex = -1 OrElse CDate(gtnStartDate.TextDisplay) >= CDate(gtnEndDate.TextDisplay) Then
                    ' If both dates parse and are in order, the failure can only be a missing
                    ' frequency, so the message reflects that.
                    If IsDate(Me.gtnStartDate.TextDisplay) AndAlso IsDate(Me.gtnEndDate.TextDisplay) AndAlso CDate(gtnStartDate.TextDisplay) < CDate(gtnEndDate.TextDisplay) Then
                        MsgBox("Date is invalid or Start Date, End Date, and Frequency must be entered", MsgBoxStyle.Exclamation, "Field blank")
                    Else
                        MsgBox("Date is invalid or Start Date must be before End Date", MsgBoxStyle.Exclamation, "Date error")
                    End If
                    Exit Sub
                End If
				
                If Not IsNumeric(gtAmount.TextDisplay) OrElse CDbl(gtAmount.TextDisplay) <= 0 Then
                    MsgBox("The amount must be entered and greater than zero!", MsgBoxStyle.Exclamation, "Amount Invalid")
                    Me.gtAmount.Focus()
                    Exit Sub
                End If
				
				' ReDim (2) gives slots 0 to 2, and only slots 1 and 2 are filled. Example: start
				' 1/1, amount 100, Monthly, then an End-Date entry with amount 0.
				ReDim JudgmentArray(2)
                JudgmentArray(1).jDate = gtnStartDate.TextDisplay
                JudgmentArray(1).jAmount = gtAmount.TextDisplay
                JudgmentArray(1).jFrequency = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemString(Combo1, Combo1.SelectedIndex)
                JudgmentArray(2).jDate = gtnEndDate.TextDisplay
                JudgmentArray(2).jAmount = 0
                JudgmentArray(2).jFrequency = "End-Date"
				
				' The transaction array starts with a single slot, which the expansion call fills
				' and grows.
				ReDim transArray(0)
                ExpandJArrayToTRArray(JudgmentArray, transArray, eJtypes.Paym, CDate(gtnEndDate.TextDisplay))
				
                PopulateJGridfromArray(Me.FlexPayment, transArray)
				
				Me.Command4(0).Enabled = True
			Case 3
				Me.FlexPayment.Rows.Clear()
				Me.Command4(0).Enabled = False
		End Select
	End Sub
	
	
	Private Sub gtnStartDate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gtnStartDate.Leave
		
		If IsDate(Me.gtnEndDate.TextDisplay) Then
			' Warns only when both dates parse and the end is strictly earlier than the start.
			If IsDate(Me.gtnStartDate.TextDisplay) AndAlso CDate(gtnEndDate.TextDisplay) < CDate(gtnStartDate.TextDisplay) Then
				MsgBox("Start Date must be before end date!", MsgBoxStyle.Exclamation)
                Me.gtnStartDate.Focus()
            End If
		End If
		
	End Sub
	
	Private Sub gtnEndDate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gtnEndDate.Leave
		
		If IsDate(Me.gtnStartDate.TextDisplay) And IsDate(Me.gtnEndDate.TextDisplay) Then
			' DateDiff(end, start) is positive when the start is later than the end. For example,
			' start 3/10 and end 3/5 gives 5, which triggers the warning.
			If DateDiff(DateInterval.Day, CDate(gtnEndDate.TextDisplay), CDate(gtnStartDate.TextDisplay)) > 0 Then
				MsgBox("End Date must be after start date!", MsgBoxStyle.Exclamation)
                Me.gtnEndDate.Focus()
            End If
		End If
		
	End Sub
	
	Private Sub frmGeneratePayment_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
	End Sub
End Class
