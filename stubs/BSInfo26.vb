' Stand-in for the BSInfo26 licence library (a licence service, not to be had here). It always
' refuses: no hidden or local-machine install date is found, no time-based licence is valid, no
' drive serial number is read, and no certificate, registration code or transfer is granted.
Namespace BSInfo26
    Public Class BSInstallInfo

        Public Function getHiddenInstallDate(ByVal sVersion As String, ByRef sTBStartDate As String, ByRef sDateTBStart As String, ByRef dateModHFDefault As String, ByVal sToken As String) As Boolean
            Return False
        End Function

        Public Function get_Reg_LM_Install_date(ByRef sTBStartDate As String, ByVal sVersion As String, ByRef sModDate As String, ByVal sToken As String) As Boolean
            Return False
        End Function

        Public Function CheckTValid(ByVal sVersion As String, ByRef lDaysInstalled As Integer, ByRef sModDate As String, ByVal sToken As String) As Boolean
            Return False
        End Function

        Public Function DrvSerNum(ByVal sDrive As String) As String
            Return ""
        End Function

        Public Function CheckCertificate(ByVal sVersion As String, ByVal sInstallType As String) As Boolean
            Return False
        End Function

        Public Function RegisterCode(ByVal sVersion As String, ByVal sCode As String) As Boolean
            Return False
        End Function

        Public Function TransferLicense(ByVal sVersion As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
