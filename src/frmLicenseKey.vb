Public Class frmLicenseKey

    Public Function KeyCheck(ByVal key As String) As Boolean
        Return False
    End Function

    Public Function GetHddLabel() As String
        Return ""
    End Function
End Class
