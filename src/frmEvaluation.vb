Option Strict Off
Option Explicit On
''' <summary>
''' Greets an evaluation user at start (lblGreeting) and says goodbye at exit (lblSalutation).
''' </summary>
Friend Class frmEvaluation
	Inherits System.Windows.Forms.Form

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub
End Class
