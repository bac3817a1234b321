Public Class frmFunction

    Public Sub FunctionData(ByVal ssn As frmMain.SendStateNum, ByVal str As String)
    End Sub

End Class
