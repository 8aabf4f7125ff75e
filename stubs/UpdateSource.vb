' Stand-in for the update server (not to be had here): the newest release number is read from a
' local file; with no file named, or none there, there is no update.
Public Module UpdateSource
    Public Function NewestRelease(ByVal sSourceFile As String) As String
        If sSourceFile = "" OrElse Not System.IO.File.Exists(sSourceFile) Then Return ""
        Return System.IO.File.ReadAllText(sSourceFile).Trim()
    End Function
End Module
