Public Class frmDebug

    Public Sub RenewalTextBox()
    End Sub
End Class
