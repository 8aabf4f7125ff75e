Option Strict Off
Option Explicit On
''' <summary>
''' Reads the program's settings from the same store GetSetting uses.
''' </summary>
Module BSREgSettings
    Public Function GetBSSetting(ByVal sAppName As String, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
        GetBSSetting = GetSetting(sAppName, sSection, sKey, sDefault)
    End Function

    ''' <summary>The folder of the rules workbook, ending in a separator.</summary>
    Public Function GetAppPath() As String
        Dim sVersion As String = CSC_Utilities.Get_sVersion()
        GetAppPath = GetBSSetting(sVersion, "Preferences", "App_Path", "C:\Program Files\Alvotra\" & sVersion & "\")
        If Not GetAppPath.EndsWith("\") And Not GetAppPath.EndsWith("/") Then GetAppPath = GetAppPath & System.IO.Path.DirectorySeparatorChar
    End Function
End Module
