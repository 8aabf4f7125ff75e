Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module modArMstr_Generic
    Public gbUpdateCheck As Boolean
    Public gbCloseTheAPP As Boolean
    Public giAppTab As Integer
    Public gbAUTOSAVE As Boolean

    ''' <summary>
    ''' The kinds of grid GenerateReport reads, in its order; they match the c* constants.
    ''' </summary>
    Public Enum eJtypes
        Alim = 1
        CS = 2
        HOS = 3
        Adj = 4
        Paym = 5
        RegPay = 6
        DOS = 7
    End Enum

    ''' <summary>
    ''' Window styles ShellEx passes on, with the values ShellExecute takes.
    ''' </summary>
    Public Enum EShellShowConstants
        essSW_HIDE = 0
        essSW_SHOWNORMAL = 1
        essSW_SHOWMINIMIZED = 2
        essSW_MAXIMIZE = 3
    End Enum

    Public Const cPURCHASEPAGE As String = "https://vendor.example/purchase2026.asp"
    Public Const cDOWNLOADPAGE As String = "https://vendor.example/updates.asp"

    ''' <summary>
    ''' Opens a document or web address with the program the system gives it. Returns a
    ''' ShellExecute-style code: above 32 when it started, 2 (file not found) when it did not.
    ''' </summary>
    Public Function ShellEx(ByVal sFile As String, Optional ByVal eShowCmd As EShellShowConstants = EShellShowConstants.essSW_SHOWNORMAL, Optional ByVal sParameters As String = "", Optional ByVal sDefaultDir As String = "", Optional ByVal sOperation As String = "open", Optional ByVal lOwner As Integer = 0) As Integer
        writeLogItem("ShellEx " & sOperation & " " & sFile, False)
        Try
            Dim oStart As New ProcessStartInfo(sFile, sParameters)
            oStart.UseShellExecute = True
            oStart.Verb = sOperation
            oStart.WorkingDirectory = sDefaultDir
            If eShowCmd = EShellShowConstants.essSW_MAXIMIZE Then oStart.WindowStyle = ProcessWindowStyle.Maximized
            Process.Start(oStart)
            ShellEx = 33
        Catch ex As Exception
            writeLogItem("ShellEx error - " & ex.Message, False)
            ShellEx = 2
        End Try
    End Function

    ''' <summary>
    ''' Tells the user the installation type and the day the licence ends, 31 December of the
    ''' licence year.
    ''' </summary>
    Public Sub ShowFeatureWarning()
        Dim oWarning As New frmExpirationWarning
        oWarning.Label1.Text = Get_sFullVersionName("")
        oWarning.Label2.Text = "Installation type: " & gsInstallType
        oWarning.Label3.Text = "This license ends on " & VB6.Format(New Date(2000 + CInt(Right(Get_sVersion(), 2)), 12, 31), "Long Date") & "."
        oWarning.Label4.Text = "Renew your subscription to keep using the program after that day."
        oWarning.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks the update source for the newest release; when it is newer than this one, asks the user
    ''' (unless told not to remind) and, on Yes, offers to save the case and opens the download page.
    ''' </summary>
    Public Sub DetermineLastUpdate(ByVal bAskAlways As Boolean, ByRef frmOwner As System.Windows.Forms.Form, ByVal bTellIfCurrent As Boolean)
        Dim sVersion As String = Get_sVersion()
        Dim oNewest As Version = Nothing
        writeLogItem("Entering DetermineLastUpdate", False)
        If Not bAskAlways And GetSetting(sVersion, "Preferences", "AskForUpdate", "0") = "1" Then Exit Sub
        If Not Version.TryParse(UpdateSource.NewestRelease(GetSetting(sVersion, "Preferences", "UpdateSource", "")), oNewest) OrElse oNewest <= My.Application.Info.Version Then
            If bTellIfCurrent Then MsgBox("Your software is up to date.", MsgBoxStyle.Information, "Updates")
            Exit Sub
        End If
        gbUpdateCheck = False
        Dim oAsk As New frmAskForUpdate
        oAsk.ShowDialog(frmOwner)
        If gbUpdateCheck Then
            SaveForARChkUpdate()
            ShellEx(cDOWNLOADPAGE, EShellShowConstants.essSW_MAXIMIZE)
        End If
    End Sub

    ''' <summary>
    ''' Autosave (a licensed feature) runs every AutoSaveMin minutes while AutoSave is on.
    ''' </summary>
    Public Sub SetGlobalAutoSaveVars(ByVal sVersion As String)
        frmMainForm.Timer1.Interval = Math.Max(1, CInt(GetSetting(sVersion, "Preferences", "AutoSaveMin", "10"))) * 60000
        gbAUTOSAVE = GetSetting(sVersion, "Preferences", "AutoSave", "1") = "1" And gsInstallType <> "EVALUATION"
        SetautoSaveTimer()
    End Sub

    Public Sub SaveDefaultPrinterInRegistry(ByVal sVersion As String)
        Try
            SaveSetting(sVersion, "Preferences", "DefaultPrinter", New System.Drawing.Printing.PrinterSettings().PrinterName)
        Catch ex As Exception
            writeLogItem("SaveDefaultPrinterInRegistry - " & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Printing goes to the spreadsheet's printer, which nothing here changes, so the saved default
    ''' only needs recording.
    ''' </summary>
    Public Sub SetDefaultPrinterFromRegistry(ByVal sVersion As String)
        writeLogItem("Default printer: " & GetSetting(sVersion, "Preferences", "DefaultPrinter", ""), False)
    End Sub

    ''' <summary>
    ''' Every main-form field, wherever it sits, takes the value of the book's defined name of the
    ''' same name.
    ''' </summary>
    Public Sub RefreshAllfieldsFromF1Book()
        RefreshFieldsIn(frmMainForm)
    End Sub

    Private Sub RefreshFieldsIn(ByVal oParent As Control)
        Dim vValue As Object
        For Each oControl As Control In oParent.Controls
            If (TypeOf oControl Is TextBox Or TypeOf oControl Is ComboBox) AndAlso frmMainForm.F1Book1.DefinedName(oControl.Name) <> "" Then
                vValue = GetSpecificField(oControl.Name)
                If Not IsDBNull(vValue) Then oControl.Text = vValue
            ElseIf oControl.HasChildren Then
                RefreshFieldsIn(oControl)
            End If
        Next
    End Sub
End Module
