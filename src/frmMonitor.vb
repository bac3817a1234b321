''' <summary>
''' Shows power supply readings and state passed in by frmMain. Voltage, current and power use psp's
''' digit counts, with power reusing the voltage one; status bits pick CV before CC, and set alarm
''' bits are listed in red. While a program runs or pauses, its row shows 1-based and a loop end of
''' 0 shows as ∞. Elapsed stopwatch time is written back to frmMain.tspnElapsedTime and shown with
''' days folded into hours, so 1 day 2:03:04 reads "026:03:04". AddLog moves the caret to the end
''' and sets the colour before appending, so each timestamped line keeps its own colour.
''' </summary>
Public Class frmMonitor

    Private Sub frmMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = My.Settings.frmMonitorLocation
    End Sub

    ''' <summary>
    ''' 計測値・状態・プログラム・停止イベント経過時間の表示更新
    ''' </summary>
    Public Sub MonitorRenewal(ByVal stat As frmMain.AppStateNum, ByVal psp As frmMain.PowerSupplyProperty, ByVal pm As frmMain.ProgramManage, ByVal sw As Stopwatch)
        Dim strAlarm As String = ""

        lblVolt.Text = psp.dblMeasVolt.ToString("F" & psp.intVolt_Digit.ToString)
        lblCurr.Text = psp.dblMeasCurr.ToString("F" & psp.intCurr_Digit.ToString)
        lblPow.Text = psp.dblMeasPow.ToString("F" & psp.intVolt_Digit.ToString)

        If 0 < (psp.lngStatus And frmMain.STAT_CV_STS) Then
            lblMode.Text = "CV"
        ElseIf 0 < (psp.lngStatus And frmMain.STAT_CC_STS) Then
            lblMode.Text = "CC"
        Else
            lblMode.Text = "--"
        End If

        'アラーム
        If 0 < (psp.lngStatus And frmMain.STAT_OVP_ALM) Then strAlarm &= "OVP "
        If 0 < (psp.lngStatus And frmMain.STAT_OCP_ALM) Then strAlarm &= "OCP "
        If 0 < (psp.lngStatus And frmMain.STAT_OHP_ALM) Then strAlarm &= "OHP "
        If 0 < (psp.lngStatus And frmMain.STAT_ADOV_ALM) Then strAlarm &= "ADOV "
        If 0 < (psp.lngStatus And frmMain.STAT_SYS_ALM) Then strAlarm &= "SYS "
        If 0 < (psp.lngStatus And frmMain.STAT_FAN_ALM) Then strAlarm &= "FAN "
        If strAlarm = "" Then
            lblAlarm.Text = "--"
            lblAlarm.ForeColor = SystemColors.ControlText
        Else
            lblAlarm.Text = strAlarm.Trim()
            lblAlarm.ForeColor = Color.Red
        End If

        If psp.intOutput = frmMain.OUT_ON Then
            lblOutp.Text = "ON"
        Else
            lblOutp.Text = "OFF"
        End If

        'プログラム
        Select Case stat
            Case frmMain.AppStateNum.APP_PROGRAM_RUN, frmMain.AppStateNum.APP_PROGRAM_PAUSE
                If stat = frmMain.AppStateNum.APP_PROGRAM_RUN Then
                    lblProg.Text = "実行中"
                Else
                    lblProg.Text = "一時停止"
                End If
                lblProgRow.Text = (pm.intIndex + 1).ToString & " / " & pm.intIndexEnd.ToString
                If pm.lngLoopEnd = 0 Then
                    lblProgLoop.Text = pm.lngLoop.ToString & " / ∞"
                Else
                    lblProgLoop.Text = pm.lngLoop.ToString & " / " & pm.lngLoopEnd.ToString
                End If
            Case frmMain.AppStateNum.APP_PROGRAM_STOP
                lblProg.Text = "停止"
        End Select

        '停止イベント経過時間
        frmMain.tspnElapsedTime = sw.Elapsed
        lblElapsed.Text = (frmMain.tspnElapsedTime.Hours + 24 * frmMain.tspnElapsedTime.Days).ToString("000") & ":" _
            & frmMain.tspnElapsedTime.Minutes.ToString("00") & ":" & frmMain.tspnElapsedTime.Seconds.ToString("00")
    End Sub

    Public Sub AddLog(ByVal str As String, ByVal col As Color)
        txtLog.SelectionStart = txtLog.TextLength
        txtLog.SelectionColor = col
        txtLog.AppendText(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & str & vbNewLine)
    End Sub

    Public Sub Para_Dev_Set(ByVal intPara As Integer)
        lblPara.Text = intPara.ToString & "台"
    End Sub

    Public Sub ResetLabelProg()
        lblProg.Text = ""
        lblProgRow.Text = ""
        lblProgLoop.Text = ""
    End Sub

    Public Sub DefaultLocation()
        Me.Location = New Point(0, 0)
    End Sub

End Class
