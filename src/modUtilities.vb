Option Strict Off
Option Explicit On
Imports System.IO
Namespace Global.GARVANEX_Utilities
    ''' <summary>
    ''' Shared utilities: the version names under which the settings are kept, the log file and the
    ''' case-file check. CSC_Utilities is this module's other name (a project-level alias import).
    ''' </summary>
    Public Module modUtilities
        Public gsVersion As String = ""
        Public gsInstallType As String = ""
        Public glGenLogFile As Boolean
        Public gbTemp As Boolean
        Public gRepaintOff As Boolean

        ' The two-digit licence year; with gsVersion it makes the settings name, e.g. "AM26".
        Private Const cLICENSEYEAR As String = "26"

        Public Function Get_sVersion() As String
            Get_sVersion = gsVersion & cLICENSEYEAR
        End Function

        ''' <summary>The product's full name, e.g. "AM 2026", also returned through sFullName.</summary>
        Public Function Get_sFullVersionName(ByRef sFullName As String) As String
            sFullName = gsVersion & " 20" & cLICENSEYEAR
            Get_sFullVersionName = sFullName
        End Function

        ''' <summary>The log file, in the system's temporary folder, named after the version.</summary>
        Public Function LogFileName() As String
            LogFileName = Path.Combine(Path.GetTempPath(), Get_sVersion() & ".log")
        End Function

        ''' <summary>Adds a timed line to the log while logging is on; bStartNew empties it first.</summary>
        Public Sub writeLogItem(ByVal sText As String, Optional ByVal bStartNew As Boolean = False)
            If Not glGenLogFile Then Exit Sub
            Try
                Using oLog As New StreamWriter(LogFileName(), Not bStartNew)
                    oLog.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sText)
                End Using
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>Writes every stored preference of this version to the log.</summary>
        Public Sub WriteRegistrytoLog()
            Dim aSettings(,) As String = GetAllSettings(Get_sVersion(), "Preferences")
            If aSettings Is Nothing Then Exit Sub
            For i As Integer = 0 To aSettings.GetUpperBound(0)
                writeLogItem("Registry: " & aSettings(i, 0) & " = " & aSettings(i, 1))
            Next
        End Sub

        ''' <summary>A case file can be opened when it is named, exists and has the extension gsVersion &amp; "8".</summary>
        Public Function ok_to_get_file(ByVal sFileName As String) As Boolean
            ok_to_get_file = Trim(sFileName) <> "" AndAlso File.Exists(sFileName) AndAlso
                String.Equals(Path.GetExtension(sFileName), "." & gsVersion & "8", StringComparison.OrdinalIgnoreCase)
        End Function

        Public Function getFullInstallName(ByVal sVersion As String) As String
            getFullInstallName = Get_sFullVersionName("") & " - " & gsInstallType
        End Function

        ''' <summary>A drive serial number is usable when one was read and it is not zero.</summary>
        Public Function ChkDrvSerNum(ByVal sSerNum As String) As Boolean
            ChkDrvSerNum = Trim(sSerNum) <> "" AndAlso Trim(sSerNum) <> "0"
        End Function
    End Module
End Namespace
