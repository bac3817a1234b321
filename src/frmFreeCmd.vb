Public Class frmFreeCmd

    Public Sub ReceiveData(ByVal str As String)
    End Sub

End Class
