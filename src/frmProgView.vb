''' <summary>
''' Plots the program held in frmControl's arrays as a line chart, or shows a 'nothing' label when
''' frmControl.intProgEnd is -1. Each row from 0 to intProgEnd adds two points, one at the previous
''' row's end time and one at its own arrayDGTime, using voltage or current according to ProgMode.
''' Mode 1 starts at the previous value so the line ramps, mode 2 plots 0, and other modes hold the
''' row value. Rows stepping to 5 until 10 s, then sweeping to 10 until 20 s, give
''' (0,5),(10,5),(10,5),(20,10). Row n's end point is index 2n+1, so BackColor_Chenge reddens the
''' line into it.
''' </summary>
Public Class frmProgView

    Private Sub frmProgView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'intProgEndが-1のときは有効なプログラムなし
        If frmControl.intProgEnd = -1 Then
            NothingProg()
        Else
            Draw_Graph()
            Set_Interval()
            ChartProgView.ChartAreas(0).AxisX.Maximum = frmControl.arrayDGTime(frmControl.intProgEnd)
        End If
    End Sub

    Private Sub frmProgView_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'ウィンドウメニューのチェックを外す
        frmMain.chkProgview.Checked = False
    End Sub

    ''' <summary>
    ''' プログラム（0～intProgEnd行）をグラフに描く
    ''' </summary>
    ''' <remarks>1行につき、行の開始点と終了点の2点</remarks>
    Public Sub Draw_Graph()
        Dim index As Integer
        Dim dblStart As Double = 0  '行の開始時間
        Dim dblLast As Double = 0   '前の行の値
        Dim dblValue As Double

        lblNothing.Visible = False
        If frmControl.ProgMode = frmMain.MODE_CV Then
            ChartProgView.ChartAreas(0).AxisY.Title = "電圧[V]"
        Else
            ChartProgView.ChartAreas(0).AxisY.Title = "電流[A]"
        End If

        For index = 0 To frmControl.intProgEnd
            If frmControl.ProgMode = frmMain.MODE_CV Then
                dblValue = frmControl.arrayDGVolt(index)
            Else
                dblValue = frmControl.arrayDGAmp(index)
            End If

            Select Case frmControl.arrayDGMode(index)
                Case 1
                    'スイープ：前の値から行の値へ
                    ChartProgView.Series(0).Points.AddXY(dblStart, dblLast)
                Case 2
                    'OUT OFF：0
                    dblValue = 0
                    ChartProgView.Series(0).Points.AddXY(dblStart, dblValue)
                Case Else
                    'ステップ：行の間、値を保つ
                    ChartProgView.Series(0).Points.AddXY(dblStart, dblValue)
            End Select
            ChartProgView.Series(0).Points.AddXY(frmControl.arrayDGTime(index), dblValue)

            dblStart = frmControl.arrayDGTime(index)
            dblLast = dblValue
        Next
        ChartProgView.Invalidate()
    End Sub

    ''' <summary>
    ''' グラフを全てクリア
    ''' </summary>
    Public Sub Clear_All_Plot()
        ChartProgView.Series(0).Points.Clear()
        ChartProgView.Invalidate()
    End Sub

    ''' <summary>
    ''' 選択行の色をクリア
    ''' </summary>
    Public Sub Clear_Plot()
        For Each pt In ChartProgView.Series(0).Points
            pt.Color = Color.Empty
        Next
        ChartProgView.Invalidate()
    End Sub

    ''' <summary>
    ''' frmControl.SelectRow の行を別の色にする
    ''' </summary>
    ''' <remarks>行の線は、その行の終了点の色で描かれる</remarks>
    Public Sub BackColor_Chenge()
        If frmControl.SelectRow * 2 + 1 < ChartProgView.Series(0).Points.Count Then
            ChartProgView.Series(0).Points(frmControl.SelectRow * 2 + 1).Color = Color.Red
            ChartProgView.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' X軸の目盛り間隔をプログラムの長さの1/10にする
    ''' </summary>
    Public Sub Set_Interval()
        ChartProgView.ChartAreas(0).AxisX.Interval = frmControl.arrayDGTime(frmControl.intProgEnd) / 10
    End Sub

    ''' <summary>
    ''' 有効な行がないときの表示
    ''' </summary>
    Public Sub NothingProg()
        ChartProgView.ChartAreas(0).AxisX.Maximum = Double.NaN
        ChartProgView.ChartAreas(0).AxisX.Interval = 0
        ChartProgView.ChartAreas(0).AxisY.Title = ""
        lblNothing.Visible = True
        ChartProgView.Invalidate()
    End Sub
End Class
