' プログラム制御データビューアとリアルタイムビューアの試験
Public Class ViewerTests

    ''' <summary>
    ''' Fills the control window's program grid, opens the program viewer, and checks that edits are
    ''' redrawn with no WaitFor, so redrawing happens during the edit itself.
    ''' </summary>
    <Fact>
    Public Sub ProgramViewerDrawsTheRowsAndRedrawsAnEditedRow()
        Harness.Run(Sub(h)
                        h.Start()
                        Dim ctl = h.Forms.frmControl
                        Dim dgv = ctl.DataGridView1
                        ' 5V ステップ 10s、8V スイープ 5s、OUT OFF 5s
                        Dim rows = {({"5", "10", "ステップ"}), ({"8", "5", "スイープ"}), ({"0", "5", "OUT OFF"})}
                        ' Columns 0, 2 and 3 receive voltage, time and function; column 1 is left
                        ' untouched.
                        For i As Integer = 0 To 2
                            dgv(0, i).Value = rows(i)(0)
                            dgv(2, i).Value = rows(i)(1)
                            dgv(3, i).Value = rows(i)(2)
                        Next
                        h.Forms.frmMain.chkProgview.PerformClick()
                        Dim view = h.Forms.frmProgView
                        Assert.True(view.Visible)
                        ' Step 5 V over 0–10 s, a sweep ending at 8 V at 15 s, then off at 0 V
                        ' until 20 s; the total 10+5+5 sets the X maximum.
                        Assert.Equal("0:5 10:5 10:5 15:8 15:0 20:0", Plot(view.ChartProgView))
                        Assert.Equal(20.0, view.ChartProgView.ChartAreas(0).AxisX.Maximum)

                        ' 1 行目を 6V に直すと描き直す
                        Harness.Ctl(Of TabControl)(ctl, "tabControl").SelectedIndex = 1
                        dgv.CurrentCell = dgv(0, 0)
                        dgv(0, 0).Value = "6"
                        ' Only the first row's two points change from 5 to 6.
                        Assert.Equal("0:6 10:6 10:6 15:8 15:0 20:0", Plot(view.ChartProgView))

                        ' 1 行目の機能を消すと有効な行がない
                        dgv.CurrentCell = dgv(3, 0)
                        dgv(3, 0).Value = ""
                        ' With the first row's function cleared, the chart has no points at all,
                        ' although the other two rows are unchanged.
                        Assert.Equal("", Plot(view.ChartProgView))
                        Assert.True(view.lblNothing.Visible)

                        h.Forms.frmMain.chkProgview.PerformClick()
                        Assert.False(h.Forms.frmMain.chkProgview.Checked)
                    End Sub)
    End Sub

    <Fact>
    Public Sub RealTimeViewerFollowsTheMeasurements()
        Harness.Run(Sub(h)
                        h.Start()
                        h.Forms.frmMain.chkRealview.PerformClick()
                        Dim view = h.Forms.frmRealTimeViewer
                        ' Points arrive even before the output is on.
                        Harness.WaitFor(Function() view.ChartVolt.Series(0).Points.Count > 0)

                        h.OutputOn(5, 1)
                        ' The MeasVolt > 0 guard stops the match from succeeding on the earlier
                        ' zero readings.
                        Harness.WaitFor(Function() h.Unit.MeasVolt > 0 AndAlso view.ChartVolt.Series(0).Points.Last().YValues(0) = h.Unit.MeasVolt)
                        ' The first point was taken while the output was off.
                        Assert.Equal(0.0, view.ChartVolt.Series(0).Points(0).YValues(0))
                        Harness.WaitFor(Function() view.ChartCurr.Series(0).Points.Last().YValues(0) = h.Unit.MeasCurr)

                        h.Forms.frmMain.chkRealview.PerformClick()
                        Assert.False(h.Forms.frmMain.chkRealview.Checked)
                    End Sub)
    End Sub

    ' 系列 0 の点を "x:y x:y ..." にする
    Private Shared Function Plot(ByVal chart As System.Windows.Forms.DataVisualization.Charting.Chart) As String
        ' Numbers are joined with & using the default formatting, so 10.0 and 5.0 come out as
        ' "10:5".
        Return String.Join(" ", chart.Series(0).Points.Select(Function(p) p.XValue & ":" & p.YValues(0)))
    End Function

End Class
