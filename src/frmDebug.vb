''' <summary>
''' Displays frmMain.TP06(), the previous timer processing time, in a text box on request.
''' </summary>
Public Class frmDebug

    ''' <summary>
    ''' 直前のタイマー処理時間を表示
    ''' </summary>
    Public Sub RenewalTextBox()
        txtTP06.Text = frmMain.TP06()
    End Sub
End Class
