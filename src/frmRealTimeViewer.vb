''' <summary>
''' On load, starts a stopwatch and a sample timer. Each tick reads the power supply values through
''' frmMain.GetPsParam and appends measured voltage and current, against seconds since load, to two
''' charts. Closing the form stops the timer and unchecks frmMain's menu item.
''' </summary>
Public Class frmRealTimeViewer

    Private swTime As New Stopwatch    '表示開始からの経過時間

    Private Sub frmRealTimeViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        swTime.Start()
        tmrSample.Start()
    End Sub

    Private Sub frmRealTimeViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrSample.Stop()
        'ウィンドウメニューのチェックを外す
        frmMain.chkRealview.Checked = False
    End Sub

    ''' <summary>
    ''' 計測電圧・電流を経過時間に対してプロット
    ''' </summary>
    Private Sub tmrSample_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSample.Tick
        Dim psp As New frmMain.PowerSupplyProperty
        Dim dblTime As Double = swTime.Elapsed.TotalSeconds

        frmMain.GetPsParam(psp)
        ChartVolt.Series(0).Points.AddXY(dblTime, psp.dblMeasVolt)
        ChartCurr.Series(0).Points.AddXY(dblTime, psp.dblMeasCurr)
        ChartVolt.Invalidate()
        ChartCurr.Invalidate()
    End Sub
End Class
