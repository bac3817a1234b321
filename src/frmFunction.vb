''' <summary>
''' Reads and edits FUNCTION settings in a grid with one row per frmMain.SendStateNum value from
''' FW_VER to ALM_CONT_PL, with RES included only when frmMain.blnFOption_Ena is set. Each row's Tag
''' holds its enum value, and its command is the enum name with '_' turned into ':'. Reads are
''' chained: load queries the first row and stores it in frmMain.Function_Num, and each FunctionData
''' reply for that item queries the next row, or sets FUNCTION_END after the last. The value cell's
''' Tag keeps the last value read or sent, so ending an edit sends 'command value' with WAIT_ACK
''' only when the value changed.
''' </summary>
Public Class frmFunction

    ''' <summary>
    ''' 対象装置の表示と FUNCTION 設定項目の一覧作成、先頭項目から読み出し開始
    ''' </summary>
    Private Sub frmFunction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDevice.Text = "アドレス " & frmMain.intFunction_Addr.ToString & " : " & frmMain.strDevice_Info
        'FW_VER～ALM_CONT_PL（ΔRはオプション有りの装置のみ）
        For Each ssn As frmMain.SendStateNum In [Enum].GetValues(GetType(frmMain.SendStateNum))
            If frmMain.SendStateNum.FW_VER <= ssn AndAlso ssn <= frmMain.SendStateNum.ALM_CONT_PL Then
                If ssn <> frmMain.SendStateNum.RES OrElse frmMain.blnFOption_Ena Then
                    dgvFunction.Rows(dgvFunction.Rows.Add(FunctionCmd(ssn), "")).Tag = ssn
                End If
            End If
        Next
        frmMain.Function_Num = dgvFunction.Rows(0).Tag
        frmMain.EnqueSend(FunctionCmd(frmMain.Function_Num) & "?", frmMain.Function_Num)
    End Sub

    ''' <summary>
    ''' 装置の応答を表示し、次の項目を読み出す（最後の項目の後は FUNCTION_END）
    ''' </summary>
    Public Sub FunctionData(ByVal ssn As frmMain.SendStateNum, ByVal str As String)
        For Each row As DataGridViewRow In dgvFunction.Rows
            If row.Tag = ssn Then
                row.Cells(1).Value = str
                row.Cells(1).Tag = str
                If ssn = frmMain.Function_Num Then
                    If row.Index + 1 < dgvFunction.Rows.Count Then
                        frmMain.Function_Num = dgvFunction.Rows(row.Index + 1).Tag
                        frmMain.EnqueSend(FunctionCmd(frmMain.Function_Num) & "?", frmMain.Function_Num)
                    Else
                        frmMain.Function_Num = frmMain.SendStateNum.FUNCTION_END
                    End If
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 変更された設定値を装置へ送信
    ''' </summary>
    Private Sub dgvFunction_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFunction.CellEndEdit
        Dim dgvcValue As DataGridViewCell = dgvFunction.Rows(e.RowIndex).Cells(e.ColumnIndex)
        If dgvcValue.Value <> dgvcValue.Tag Then
            dgvcValue.Tag = dgvcValue.Value
            frmMain.EnqueSend(FunctionCmd(dgvFunction.Rows(e.RowIndex).Tag) & " " & dgvcValue.Value, frmMain.SendStateNum.WAIT_ACK)
        End If
    End Sub

    '指令名（'_' を ':' に置換）
    Private Function FunctionCmd(ByVal ssn As frmMain.SendStateNum) As String
        Return ssn.ToString().Replace("_", ":")
    End Function

End Class
