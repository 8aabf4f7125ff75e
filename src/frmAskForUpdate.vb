' Asks whether to check for updates: each button sets the shared gbUpdateCheck flag and closes the
' form, and any close saves the checkbox state, with a reminder when it is checked.
Option Strict Off
Option Explicit On

Friend Class frmAskForUpdate
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Closing runs frmAskForUpdate_FormClosed, so the checkbox is saved after the flag is set.
        gbUpdateCheck = True
        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        gbUpdateCheck = False
        Me.Close()
    End Sub

    Private Sub frmAskForUpdate_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmAskForUpdate_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This also runs when the form closes without a button, leaving gbUpdateCheck unchanged.
        Call SaveSetting(Get_sVersion, "Preferences", "AskForUpdate", Me.Check1.CheckState)
        If Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked Then MsgBox("Reminder: You chose to NOT be notified if updates are available.", vbQuestion, "Updates")
    End Sub
End Class
