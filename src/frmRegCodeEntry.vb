Option Strict Off
Option Explicit On
''' <summary>
''' Takes a registration code to the licence library; a code it does not grant leaves the
''' installation as it is.
''' </summary>
Friend Class frmRegCodeEntry
	Inherits System.Windows.Forms.Form

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If New BSInfo26.BSInstallInfo().RegisterCode(Get_sVersion(), Trim(txtRegCode.Text)) Then
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Else
			MsgBox("The registration code was not accepted.", MsgBoxStyle.Exclamation, "Registration")
			Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		End If
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
End Class
