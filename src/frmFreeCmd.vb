''' <summary>
''' On Enter with non-blank text, echoes it to the log as '&gt; text', passes it to
''' frmMain.SetFreeCmd and clears the input; ReceiveData appends device replies to that log.
''' </summary>
Public Class frmFreeCmd

    ''' <summary>
    ''' 入力した指令を装置へ送信（空行は送らない）
    ''' </summary>
    Private Sub txtCmd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCmd.KeyDown
        If e.KeyCode = Keys.Enter AndAlso txtCmd.Text.Trim() <> "" Then
            txtLog.AppendText("> " & txtCmd.Text & vbNewLine)
            frmMain.SetFreeCmd(txtCmd.Text)
            txtCmd.Clear()
        End If
    End Sub

    ''' <summary>
    ''' 装置の応答を表示
    ''' </summary>
    Public Sub ReceiveData(ByVal str As String)
        txtLog.AppendText(str & vbNewLine)
    End Sub

End Class
