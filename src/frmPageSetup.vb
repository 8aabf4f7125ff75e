' Lets the user edit a print header and footer that persist between runs: Load reads both from the
' "Preferences" section under the name returned by Get_sVersion, OK writes them back and closes,
' and Cancel closes without saving.
Option Strict Off
Option Explicit On
Friend Class frmPageSetup
    Inherits System.Windows.Forms.Form
    '**************************************************************************************
    '   frmPageSetup         (frmPageSetup.frm)
    '**************************************************************************************
    '   Description     :   Sets page header and page footer for all reports of ArrearsMaster.
    '**************************************************************************************

    Private Sub bCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bCancel.Click

        ' Nothing is written here, so edits made on the form are discarded.
        Me.Close()

    End Sub

    Private Sub bOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bOK.Click

        ' Only element 0 of each array is saved, under the same name and keys Load reads, so the
        ' values round-trip.
        SaveSetting(Get_sVersion(), "Preferences", "PrintHeader", PageHeader(0).Text)
        SaveSetting(Get_sVersion(), "Preferences", "PrintFooter", PageFooter(0).Text)
        Me.Close()
    End Sub

    Private Sub frmPageSetup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Missing keys default to an empty string, so the first run shows blank boxes.
        PageHeader(0).Text = GetSetting(Get_sVersion(), "Preferences", "PrintHeader", "")
        PageFooter(0).Text = GetSetting(Get_sVersion(), "Preferences", "PrintFooter", "")

    End Sub

End Class
