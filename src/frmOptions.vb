Option Strict Off
Option Explicit On
''' <summary>
''' The arrears preferences: loaded with SetArrearPrefs; OK saves them with SvArrearPrefs and puts
''' them on the current sheet.
''' </summary>
Friend Class frmOptions
	Inherits System.Windows.Forms.Form

	Private Sub PlaceField(ByVal sCaption As String, ByVal oField As Control, ByVal sName As String, ByVal iTop As Integer)
		' A new label is created on each call, and both label and field are added to Controls. The
		' field sits 14 pixels below its label.
		Dim oLabel As New Label()
		oLabel.Text = sCaption
		oLabel.Location = New Point(8, iTop)
		oLabel.Size = New Size(260, 14)
		oField.Name = sName
		oField.Location = New Point(8, iTop + 14)
		oField.Size = New Size(260, 20)
		Me.Controls.Add(oLabel)
		Me.Controls.Add(oField)
	End Sub

	Private Sub PlaceCheck(ByVal sCaption As String, ByVal oCheck As CheckBox, ByVal sName As String, ByVal iTop As Integer)
		oCheck.Text = sCaption
		oCheck.Name = sName
		' Check boxes sit at x 284, to the right of the fields, which span 8 to 268.
		oCheck.Location = New Point(284, iTop)
		oCheck.Size = New Size(168, 28)
		Me.Controls.Add(oCheck)
	End Sub

	Private Sub frmOptions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetArrearPrefs()
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' Settings are saved before being put on the sheet. Cancel closes without either step.
		SvArrearPrefs()
		SetARPrefsToCurrentSheet()
		Me.Close()
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

	Private Sub cmdChangeColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChangeColor.Click
		' The button's BackColor holds the chosen color. Cancelling the dialog leaves it
		' unchanged.
		ColorDialog1.Color = cmdChangeColor.BackColor
		If ColorDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then cmdChangeColor.BackColor = ColorDialog1.Color
	End Sub
End Class
