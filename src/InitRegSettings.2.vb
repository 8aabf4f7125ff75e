Option Strict Off
Option Explicit On
Partial Module InitRegSettings

    ''' <summary>
    ''' Sets the version year, the thin-client flag and gsInstallType: the certificate's request
    ''' (none asks for an evaluation) as VerifyRequestedInstallType allows it.
    ''' </summary>
    Public Sub DetermineRegistrationStatus()
        Dim sVersion As String = CSC_Utilities.Get_sVersion()
        Dim sRequested As String
        Dim sVerified As String = ""
        Dim lDaysInstalled As Integer
        gsFullVersionYear = "20" & Right(sVersion, 2)
        gbThinClient = BSREgSettings.GetBSSetting(sVersion, "Preferences", "InstallType", "STANDALONE") = "THINCLIENT"
        sRequested = GetCertContents(False, "")
        If sRequested = "" Then sRequested = cEVALTYPE
        VerifyRequestedInstallType(sVersion, sRequested, sVerified, lDaysInstalled)
        CSC_Utilities.gsInstallType = GetTextOfInstallType(sVerified)
        If CSC_Utilities.gsInstallType = "" Then CSC_Utilities.gsInstallType = "EVALUATION"
        CSC_Utilities.writeLogItem("DetermineRegistrationStatus - gsInstallType = " & CSC_Utilities.gsInstallType, False)
    End Sub

    ''' <summary>
    ''' An evaluation passes with KillFile 0; a licensed type passes only with the licence library's
    ''' grant, and otherwise fails with KillFile left as the caller set it.
    ''' </summary>
    Public Function chkInstallCert(ByRef KillFile As Integer, ByRef dLastAllowedUpdate As Date) As Boolean
        dLastAllowedUpdate = New Date(CInt(gsFullVersionYear), 12, 31)
        If CSC_Utilities.gsInstallType = "EVALUATION" Then
            KillFile = 0
            chkInstallCert = True
        ElseIf a_BSInfo.CheckCertificate(CSC_Utilities.Get_sVersion(), CSC_Utilities.gsInstallType) Then
            KillFile = 1
            chkInstallCert = True
        Else
            chkInstallCert = False
        End If
    End Function

    Public Sub SetEvaluationInstallation(ByVal sVersion As String)
        SaveSetting(sVersion, "Preferences", "InstallType", "EVALUATION")
        CSC_Utilities.gsInstallType = "EVALUATION"
    End Sub

    ''' <summary>
    ''' The first command-line argument names a case file; when there is one it is opened in place of
    ''' the default case.
    ''' </summary>
    Public Sub getCommandLine(ByRef sFileName As String, ByRef bTRAININGver As Boolean)
        Dim iNumArgs As Short
        Dim sArg2 As String = ""
        Dim sArg3 As String = ""
        ParseCommandLine(Command(), iNumArgs, sFileName, sArg2, sArg3)
        bTRAININGver = sFileName <> ""
    End Sub

    ''' <summary>
    ''' True only when the stored BackDoor preference is today's genPass.
    ''' </summary>
    Public Function IsBackDoor(ByRef sPass As Object) As Boolean
        sPass = GetSetting(CSC_Utilities.Get_sVersion(), "Preferences", "BackDoor", "")
        IsBackDoor = (sPass = genPass())
    End Function
End Module
