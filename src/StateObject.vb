Public Class StateObject
    Public sock As System.Net.Sockets.Socket = Nothing
    Public Const buffsize As Integer = 1024
    ''' <summary>
    ''' VB array bounds are inclusive, so this buffer holds buffsize + 1 = 1025 bytes.
    ''' </summary>
    Public bytBuff(buffsize) As Byte
    Public sb As System.Text.StringBuilder = New System.Text.StringBuilder(buffsize)
End Class

Public Class MyStringBuilder
    Private sb As System.Text.StringBuilder


    Public Sub New()
        sb = New System.Text.StringBuilder(1024)
        sb.Length = 0
    End Sub
    Public Function SetData(ByVal data As String) As String
        sb.Append(data)
        Dim idx As Integer
        ' Only the first CRLF counts: with "ab" & vbCrLf & "cd" buffered, "ab" is returned and
        ' "cd" waits for more data.
        idx = sb.ToString().IndexOf(vbCrLf)

        If idx >= 0 Then
            Dim msg As String
            msg = sb.ToString().Substring(0, idx)
            ' Adding 2 also removes the CRLF.
            sb.Remove(0, idx + 2)
            Return (msg)
        Else
            ' No complete line is buffered yet.
            Return vbNullChar
        End If

    End Function

End Class
