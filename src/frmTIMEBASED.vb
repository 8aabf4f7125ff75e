Option Strict Off
Option Explicit On
''' <summary>
''' Start dialog of an evaluation or time-based copy: continue, enter a registration code, or exit
''' (gbCloseTheAPP).
''' </summary>
Friend Class frmTIMEBASED
	Inherits System.Windows.Forms.Form

	Private Sub cmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
		Me.Close()
	End Sub

	Private Sub cmdRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegister.Click
		Using oEntry As New frmRegCodeEntry
			oEntry.ShowDialog(Me)
		End Using
	End Sub

	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		gbCloseTheAPP = True
		Me.Close()
	End Sub
End Class
