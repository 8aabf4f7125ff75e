Option Strict Off
Option Explicit On
''' <summary>
''' First run of a licensed copy: carries the previous version's preferences over and saves the
''' attorney's name, which marks the first run as done, as the name Options and the report use.
''' </summary>
Friend Class frmFirstTime
	Inherits System.Windows.Forms.Form

	Private Sub frmFirstTime_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetPrefsFromOlderVersion(Get_sVersion())
		txtAtrnyName.Text = GetSetting(Get_sVersion(), "Preferences", "Attorney", "")
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		SaveSetting(Get_sVersion(), "Preferences", "AtrnyName", txtAtrnyName.Text)
		SaveSetting(Get_sVersion(), "Preferences", "Attorney", txtAtrnyName.Text)
		SetARPrefsToCurrentSheet()
		Me.Close()
	End Sub
End Class
