' Partial form class that loads the control panel and sets up the voltage and current inputs for
' one power supply, switches output on and off, and applies software limits to the voltage
' setpoint. The Load handler fills the address and mode lists and sets fixed layout values.
' frmControlInitialize must then be called with a PowerSupplyProperty, because it stores that
' record in pspCtrl and every later handler reads it. Voltage edits are clamped to frmMain.SWLimit
' and written back to pspCtrl.dblVolt, and the spin box, the trackbar and the step box are kept in
' step by scaling with 10 ^ intVolt_Digit. Colour is shared state: Yellow marks an edit that has
' not been committed, Window marks a committed value, and Orange marks a value outside the soft
' limits, which stops btnOutOn_Click.
Partial Public Class frmControl
    Inherits System.Windows.Forms.Form

    Private WithEvents label21 As System.Windows.Forms.Label
    Private WithEvents txtVoltSmall As System.Windows.Forms.TextBox
    Private WithEvents label50 As System.Windows.Forms.Label
    Private WithEvents label26 As System.Windows.Forms.Label
    Private WithEvents lblTbCurrMin As System.Windows.Forms.Label
    Private WithEvents lblTbCurrMax As System.Windows.Forms.Label
    Private WithEvents tbCurr As System.Windows.Forms.TrackBar
    Private WithEvents label32 As System.Windows.Forms.Label
    Private WithEvents txtCurrSmall As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label

#Region " Load時初期化 "

    Private Sub frmControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The OS version is read once here and used only by the font check further down.
        Dim myOS As System.OperatingSystem = System.Environment.OSVersion

        'If Not Windows XP or later...
        If Not System.Windows.Forms.VisualStyles.VisualStyleInformation.IsSupportedByOS Then
            'visual style not supported
            tbVolt.BackColor = System.Drawing.SystemColors.Control
            ' The trackbars get the plain control colour only when visual styles are unavailable
            ' or switched off; otherwise they keep the colour set in the designer.
            tbCurr.BackColor = System.Drawing.SystemColors.Control

            'If Windows XP or later, but visual styles disabled...
        ElseIf Not System.Windows.Forms.VisualStyles.VisualStyleInformation.IsEnabledByUser Then
            'visual style disabled
            tbVolt.BackColor = System.Drawing.SystemColors.Control
            tbCurr.BackColor = System.Drawing.SystemColors.Control
        End If

        ' Meiryo UI ships with NT major version 6 (Vista) and later, not with 2000, XP or Server
        ' 2003 (major version 5).
        If myOS.Platform = PlatformID.Win32NT AndAlso 5 < myOS.Version.Major Then
            btnPrgView.Font = New System.Drawing.Font("Meiryo UI", 10)
        End If

        '電圧・電流ラベル
        With lblDeltaRDis
            .Location = New Point(25, 20)
        End With
        ' The saved window position is restored on every load; DefaultLocation can move the form
        ' again later.
        Me.Location = My.Settings.frmControlLocation

        'For the Address comboBox position
        cmbAddr.IntegralHeight = False
        ' With IntegralHeight off, MaxDropDownItems limits the open list to 10 rows even though
        ' there are 50 entries.
        cmbAddr.MaxDropDownItems = 10

        Dim i As Integer

        '-- ADDR ComboBox
        cmbAddr.Items.Clear()
        ' Adds 50 entries, "ADDR 1" to "ADDR 50", so list index i stands for device address i + 1.
        For i = 0 To 49
            cmbAddr.Items.Add("ADDR " & (i + 1).ToString)
        Next i

        cmbAddr.SelectedIndex = 0
        ' Because of that offset, the first entry (index 0) gives intDevAddr = 1.
        intDevAddr = cmbAddr.SelectedIndex + 1

        '-- MODE ComboBox
        cmbPrgMode.Items.Clear()
        ' The order matters: index 0 is CV mode and index 1 is CC mode, and index 0 is selected by
        ' default.
        cmbPrgMode.Items.Add("定電圧モード(CV)")
        cmbPrgMode.Items.Add("定電流モード(CC)")

        cmbPrgMode.SelectedIndex = 0

        'Interpolation Data Gridview STYLE
        Call SetDataGridViewStyle()
        ' The pattern accepts unsigned decimals such as "12", "12.", "12.5" and ".5". It rejects
        ' an empty string, a sign and an exponent.
        number = New System.Text.RegularExpressions.Regex("^([0-9]+\.?[0-9]*|\.[0-9]+)$")
        ' ReDim with PRG_ROW_MAX makes arrays of PRG_ROW_MAX + 1 elements, indices 0 to
        ' PRG_ROW_MAX, the same rows ProgramEditNew loops over.
        ReDim prCtrl(frmMain.PRG_ROW_MAX)
        ReDim arrayDGVolt(frmMain.PRG_ROW_MAX)
        ReDim arrayDGAmp(frmMain.PRG_ROW_MAX)
        ReDim arrayDGTime(frmMain.PRG_ROW_MAX)
        ReDim arrayDGMode(frmMain.PRG_ROW_MAX)
        '制御時間 最小0.01秒～最大PRG_TIME_MAX秒
        dbl_TIME_MIN = 0.01
        dbl_TIME_MAX = frmMain.PRG_TIME_MAX
        ' The "0.00" format gives two decimals, which matches the 0.01 s minimum.
        dbl_TIME_FORMAT = "0.00"

        'OVP・OCPマーカーの基準位置（値0のときの位置。デザイナーの配置）
        intOvpPointX = 169
        ' These marker origins are used by frmControlInitialize, which adds an offset in
        ' proportion to the OVP and OCP values.
        intOvpPointY = 91
        intOvpPointTextX = 163
        intOvpPointTextY = 100
        intOcpPointX = 169
        intOcpPointY = 91
        intOcpPointTextX = 163
        intOcpPointTextY = 100

        ' The saved global output choice becomes the form's state, and the checkbox is set to show
        ' it.
        blnGlobalOutp = My.Settings.chkGrobalOutp
        CheckBox1.Checked = blnGlobalOutp

        ' Resets the inputs to the normal window colour so none starts out marked as edited
        ' (Yellow) or out of limits (Orange).
        udVolt.BackColor = System.Drawing.SystemColors.Window
        udCurr.BackColor = System.Drawing.SystemColors.Window
        udDeltaR.BackColor = System.Drawing.SystemColors.Window
        txtOvp.BackColor = System.Drawing.SystemColors.Window
        txtOcp.BackColor = System.Drawing.SystemColors.Window
        txtVoltSmall.BackColor = System.Drawing.SystemColors.Window
        txtCurrSmall.BackColor = System.Drawing.SystemColors.Window
        txtPrgLoop.BackColor = System.Drawing.SystemColors.Window
        txtElapsedTime.BackColor = System.Drawing.SystemColors.Window
        txtVoltUp.BackColor = System.Drawing.SystemColors.Window
        txtVoltLo.BackColor = System.Drawing.SystemColors.Window
        txtCurrUp.BackColor = System.Drawing.SystemColors.Window

        lblDeltaRDis.Visible = True

        ' Assigning a ContextMenuStrip replaces the default right-click edit menu of each of these
        ' inputs with ContextMenuStripNull.
        udVolt.ContextMenuStrip = ContextMenuStripNull
        udCurr.ContextMenuStrip = ContextMenuStripNull
        udDeltaR.ContextMenuStrip = ContextMenuStripNull
        txtOvp.ContextMenuStrip = ContextMenuStripNull
        txtOcp.ContextMenuStrip = ContextMenuStripNull
        txtVoltSmall.ContextMenuStrip = ContextMenuStripNull
        txtCurrSmall.ContextMenuStrip = ContextMenuStripNull
        txtPrgLoop.ContextMenuStrip = ContextMenuStripNull
        txtElapsedTime.ContextMenuStrip = ContextMenuStripNull
        txtVoltUp.ContextMenuStrip = ContextMenuStripNull
        txtVoltLo.ContextMenuStrip = ContextMenuStripNull
        txtCurrUp.ContextMenuStrip = ContextMenuStripNull

    End Sub

#End Region

#Region " 初期リミット算出 "

    Public Sub frmControlInitialize(ByVal psp As frmMain.PowerSupplyProperty)

        ' Every other handler in the form reads pspCtrl, so this method has to run before the user
        ' edits anything.
        pspCtrl = psp

        ' Value is set to 0 first so that the new Maximum and Minimum below are not applied
        ' against the previous device's setpoint. The real setpoint is assigned last. Example:
        ' intVolt_Digit = 2 gives an Increment of 0.01 and 2 decimal places.
        udVolt.Value = 0
        udVolt.Increment = CType(10 ^ (-1 * pspCtrl.intVolt_Digit), Decimal)
        udVolt.Maximum = CType(pspCtrl.dblVolt_MAX, Decimal)
        udVolt.Minimum = CType(pspCtrl.dblVolt_min, Decimal)
        udVolt.DecimalPlaces = pspCtrl.intVolt_Digit
        udVolt.Value = CType(pspCtrl.dblVolt, Decimal)

        ' Unlike udVolt, udCurr is not zeroed before its range changes.
        udCurr.Increment = CType(10 ^ (-1 * pspCtrl.intCurr_Digit), Decimal)
        udCurr.Maximum = CType(pspCtrl.dblCurr_MAX, Decimal)
        udCurr.Minimum = CType(pspCtrl.dblCurr_min, Decimal)
        udCurr.DecimalPlaces = pspCtrl.intCurr_Digit
        udCurr.Value = CType(pspCtrl.dblCurr, Decimal)

        'Delta R Macro
        If pspCtrl.blnDeltaR_Ena = True Then
            udDeltaR.Enabled = True
            udDeltaR.Increment = CType(10 ^ (-1 * pspCtrl.intDeltaR_Digit), Decimal)
            udDeltaR.Maximum = CType(pspCtrl.dblDeltaR_MAX, Decimal)
            udDeltaR.Minimum = CType(pspCtrl.dblDeltaR_min, Decimal)
            udDeltaR.DecimalPlaces = pspCtrl.intDeltaR_Digit
            udDeltaR.Value = CType(pspCtrl.dblDeltaR, Decimal)
            btnSetDeltaR.Enabled = True
            lblDeltaRDis.Visible = False
        Else
            ' Without the Delta R macro, the box is zeroed and disabled, and the label explaining
            ' that it is disabled is shown.
            udDeltaR.Value = 0
            udDeltaR.Enabled = False
            btnSetDeltaR.Enabled = False
            lblDeltaRDis.Visible = True
        End If

        ' Each value is formatted as fixed-point with the device's digit count, for example dblOvp
        ' 33 with intOvp_Digit 2 gives "33.00".
        txtOvp.Text = pspCtrl.dblOvp.ToString("F" & pspCtrl.intOvp_Digit.ToString)
        txtOcp.Text = pspCtrl.dblOcp.ToString("F" & pspCtrl.intOcp_Digit.ToString)

        lblTbVoltMax.Text = pspCtrl.dblVolt_MAX.ToString("F" & pspCtrl.intVolt_Digit.ToString)
        lblTbVoltMin.Text = pspCtrl.dblVolt_min.ToString("F" & pspCtrl.intVolt_Digit.ToString)
        lblTbCurrMax.Text = pspCtrl.dblCurr_MAX.ToString("F" & pspCtrl.intCurr_Digit.ToString)
        lblTbCurrMin.Text = pspCtrl.dblCurr_min.ToString("F" & pspCtrl.intCurr_Digit.ToString)

        'TrackBar
        tbVolt.Maximum = CInt(pspCtrl.dblVolt_MAX * 10 ^ pspCtrl.intVolt_Digit)
        ' The trackbar works in integer steps of 10 ^ -digit. Example: 30 V at 2 digits gives
        ' Maximum 3000, and 12.34 V gives Value 1234. Its Minimum is always 0, whatever
        ' dblVolt_min is.
        tbVolt.Minimum = 0
        tbVolt.Value = CInt(pspCtrl.dblVolt * 10 ^ pspCtrl.intVolt_Digit)

        tbCurr.Maximum = CInt(pspCtrl.dblCurr_MAX * 10 ^ pspCtrl.intCurr_Digit)
        tbCurr.Minimum = 0
        tbCurr.Value = CInt(pspCtrl.dblCurr * 10 ^ pspCtrl.intCurr_Digit)

        ' By default the step is the smallest step the device resolves, for example "0.001" at 3
        ' digits.
        txtVoltSmall.Text = CType(10 ^ (-1 * pspCtrl.intVolt_Digit), Decimal).ToString
        txtCurrSmall.Text = CType(10 ^ (-1 * pspCtrl.intCurr_Digit), Decimal).ToString

        'If program stop
        If frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_STOP Then

            ' Only in the program-stopped state is a saved step used, and only if it is larger
            ' than the minimum step. Example: saved 0.5 at 2 digits gives "0.50", an Increment of
            ' 0.5, and frmMain.dblVoltStep = 0.5. Saved 0.005 gives "0.01". In that case Increment
            ' keeps the value set above and dblVoltStep is not changed.
            If CDbl(My.Settings.VoltStep) <= CDbl(txtVoltSmall.Text) Then
                txtVoltSmall.Text = CType(10 ^ (-1 * pspCtrl.intVolt_Digit), Decimal).ToString
            Else
                txtVoltSmall.Text = CType(My.Settings.VoltStep.ToString, Double).ToString("F" & pspCtrl.intVolt_Digit.ToString)
                udVolt.Increment = CType(CType(txtVoltSmall.Text, Double), Decimal)
                frmMain.dblVoltStep = udVolt.Increment
            End If

            If CDbl(My.Settings.CurrStep) <= CDbl(txtCurrSmall.Text) Then
                txtCurrSmall.Text = CType(10 ^ (-1 * pspCtrl.intCurr_Digit), Decimal).ToString
            Else
                txtCurrSmall.Text = CType(My.Settings.CurrStep.ToString, Double).ToString("F" & pspCtrl.intCurr_Digit.ToString)
                udCurr.Increment = CType(CType(txtCurrSmall.Text, Double), Decimal)
                frmMain.dblCurrStep = udCurr.Increment
            End If
        End If

        ' The step is converted to trackbar units, so 0.50 at 2 digits is 50. LargeChange is set
        ' equal to SmallChange, so Page Up and Page Down move by the same amount as the arrow
        ' keys.
        tbVolt.SmallChange = CInt(10 ^ pspCtrl.intVolt_Digit * CType(txtVoltSmall.Text, Double))
        tbVolt.LargeChange = tbVolt.SmallChange

        tbCurr.SmallChange = CInt(10 ^ pspCtrl.intCurr_Digit * CType(txtCurrSmall.Text, Double))
        tbCurr.LargeChange = tbCurr.SmallChange

        '-- ** フォーカス色等の変更 **
        udVolt.BackColor = System.Drawing.SystemColors.Window
        ' Setting Value and Text above fires the ValueChanged and TextChanged handlers, which turn
        ' these boxes Yellow; this block puts them back to Window.
        udCurr.BackColor = System.Drawing.SystemColors.Window
        udDeltaR.BackColor = System.Drawing.SystemColors.Window
        txtOvp.BackColor = System.Drawing.SystemColors.Window
        txtOcp.BackColor = System.Drawing.SystemColors.Window
        txtVoltSmall.BackColor = System.Drawing.SystemColors.Window
        txtCurrSmall.BackColor = System.Drawing.SystemColors.Window
        txtPrgLoop.BackColor = System.Drawing.SystemColors.Window
        txtElapsedTime.BackColor = System.Drawing.SystemColors.Window
        txtVoltUp.BackColor = System.Drawing.SystemColors.Window
        txtVoltLo.BackColor = System.Drawing.SystemColors.Window
        txtCurrUp.BackColor = System.Drawing.SystemColors.Window

        With LblOvpPoint
            ' The marker moves right by OVP / maximum × 188 pixels from its base position.
            ' Example: OVP 16.5 with a 33 V maximum gives 94 px, so X is 169 + 94 = 263.
            .Location = New Point(CInt((pspCtrl.dblOvp / pspCtrl.dblVolt_MAX * 188)) + intOvpPointX, intOvpPointY)
        End With

        With LblOvpPointText
            .Location = New Point(CInt((pspCtrl.dblOvp / pspCtrl.dblVolt_MAX * 188)) + intOvpPointTextX, intOvpPointTextY)
        End With

        With LblOcpPoint
            .Location = New Point(CInt((pspCtrl.dblOcp / pspCtrl.dblCurr_MAX * 188)) + intOcpPointX, intOcpPointY)
        End With

        With LblOcpPointText
            .Location = New Point(CInt((pspCtrl.dblOcp / pspCtrl.dblCurr_MAX * 188)) + intOcpPointTextX, intOcpPointTextY)
        End With

        'Get the stop event information
        frmMain.GetStopEvent(seCtrl)
        ' The setpoints and stop-event values are copied into form fields so that they hold a
        ' snapshot taken at initialisation.
        dblVolt = pspCtrl.dblVolt
        dblCurr = pspCtrl.dblCurr
        dblDeltaR = pspCtrl.dblDeltaR
        dblOvp = pspCtrl.dblOvp
        dblOcp = pspCtrl.dblOcp
        blnVoltUpper_Ena = seCtrl.blnVoltUpper_Ena
        dblVoltUpper = seCtrl.dblVoltUpper
        blnVoltLower_Ena = seCtrl.blnVoltLower_Ena
        dblVoltLower = seCtrl.dblVoltLower
        blnCurrUpper_Ena = seCtrl.blnCurrUpper_Ena
        dblCurrUpper = seCtrl.dblCurrUpper
        blnElapsedTime_Ena = seCtrl.blnElapsedTime_Ena
        tsElapsedTime = seCtrl.tsElapsedTime
        lngElapsedTime = seCtrl.lngElapsedTime

        CheckBox1.Checked = blnGlobalOutp

        ' The limit check runs after the colour reset above, so any Orange it sets is kept.
        SWLimit_Property_check()

        ' The timer is enabled only after every field above has been filled in.
        Timer.Enabled = True

        chkProgStop.Checked = My.Settings.chkProgStop
    End Sub
#End Region

#Region " Constractor "
    Public Sub set_volt(ByVal volt As Double)
        ' Only the spin box limit changes. If the current value is above the new Maximum,
        ' NumericUpDown lowers it to that Maximum. tbVolt and pspCtrl are not touched.
        udVolt.Maximum = CType(volt, Decimal)
    End Sub
#End Region

#Region " パラメータ設定 "

    '******************************************
    'タイトルバーのハンドルを消しフォームの大きさ変更及び移動の禁止
    '******************************************
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get

            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' The OR adds one class-style bit and keeps every style bit the base class already
            ' set.
            cp.ClassStyle = cp.ClassStyle Or &H200

            Return cp
        End Get
    End Property

#End Region

#Region "NEW Program creation"
    Public Sub ProgramEditNew()
        Dim i As Integer
        ' The loop clears four columns in rows 0 to PRG_ROW_MAX, so the grid must have at least
        ' PRG_ROW_MAX + 1 rows.
        For i = 0 To frmMain.PRG_ROW_MAX
            DataGridView1.Item(0, i).Value = ""
            DataGridView1.Item(1, i).Value = ""
            DataGridView1.Item(2, i).Value = ""
            DataGridView1.Item(3, i).Value = ""
        Next

        'Program Loop
        pmCtrl.lngLoopEnd = 1
        txtPrgLoop.Text = pmCtrl.lngLoopEnd.ToString("0")
        txtPrgLoop.BackColor = System.Drawing.SystemColors.Window
        DataGridView1.Focus()
        DataGridView1.CurrentCell = DataGridView1.Item(0, 0)
    End Sub
#End Region

#Region " 上下左右スクロールボタン "
    Public Sub DefaultLocation()
        ' The form is placed at the top of the screen, with its left edge at an X equal to
        ' frmMonitor's width.
        Me.Location = New Point(frmMonitor.Width, 0)
    End Sub

#End Region

#Region " 出力ON OFFボタン "

    Private Sub btnOutOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutOn.Click

        'Limitter over
        If udVolt.BackColor = Color.Orange OrElse udCurr.BackColor = Color.Orange Then
            MessageBox.Show("ソフトウェアリミッターの範囲を超える値が設定されています。" & vbCrLf & _
                            "設定値の確認を行ってください。", Me.GetType.Assembly.GetName.Name, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If

        ' In the init or offline state, or while frmFunction is visible, the click does nothing.
        If frmMain.intAppStat = frmMain.AppStateNum.APP_INIT OrElse frmMain.intAppStat = frmMain.AppStateNum.APP_OFFLINE Then
            '何もしない
        ElseIf Not frmFunction.Visible Then
            If MessageBox.Show("電源装置を『OUT ON』します。", Me.GetType.Assembly.GetName.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                frmMonitor.ResetLabelProg()
                ' Output-on disables blnControl_Ena and turns on measurement-file logging before
                ' SetOutput is called. btnOutOff_Click reverses both flags.
                frmMain.blnControl_Ena = False
                frmMain.mfLogData.blnMeasFileEna = True
                blnGlobalOutp = CheckBox1.Checked
                frmMain.SetOutput(frmMain.OUT_ON)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Output-off has no limit check and no confirmation, so it always reaches SetOutput.
    ''' </summary>
    Private Sub btnOutOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutOff.Click
        frmMain.blnControl_Ena = True
        frmMain.mfLogData.blnMeasFileEna = False
        blnGlobalOutp = CheckBox1.Checked
        frmMain.SetOutput(frmMain.OUT_OFF)
    End Sub
#End Region

#Region " Limit Property "

    Public Sub SWLimit_Property_check()

        'Volt
        If frmMain.SWLimit.blnSoftVoltLim Then
            ' A value above the soft maximum is Orange. A value below the soft minimum is Orange
            ' only when the device maximum is above that minimum, so a minimum at or above the
            ' device range is ignored. Example: min 1.0 with a 30 V maximum makes 0.5 V Orange.
            If frmMain.SWLimit.dblSoftVoltMAX < CType(udVolt.Value, Double) Then
                udVolt.BackColor = Color.Orange
            ElseIf pspCtrl.dblVolt_MAX > frmMain.SWLimit.dblSoftVoltmin AndAlso CType(udVolt.Value, Double) < frmMain.SWLimit.dblSoftVoltmin Then
                udVolt.BackColor = Color.Orange
            Else
                udVolt.BackColor = Color.White
            End If
        Else
            udVolt.BackColor = Color.White
        End If

        'Curr
        If frmMain.SWLimit.blnSoftCurrLim Then
            If frmMain.SWLimit.dblSoftCurrMAX < CType(udCurr.Value, Double) Then
                udCurr.BackColor = Color.Orange
            ElseIf pspCtrl.dblCurr_MAX > frmMain.SWLimit.dblSoftCurrmin AndAlso CType(udCurr.Value, Double) < frmMain.SWLimit.dblSoftCurrmin Then
                udCurr.BackColor = Color.Orange
            Else
                udCurr.BackColor = Color.White
            End If
        Else
            udCurr.BackColor = Color.White
        End If
    End Sub
#End Region

#Region " 電圧電流変更 "

    Private Sub udVolt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles udVolt.KeyDown
        Try
            If e.KeyData = Keys.Enter Then                              'Enter

                ' An empty entry is replaced with the value returned by frmMain.ResetCv before it
                ' is clamped.
                If udVolt.Text = "" Then
                    udVolt.Text = CStr(frmMain.ResetCv())
                End If

                With frmMain
                    If .SWLimit.blnSoftVoltLim Then
                        ' The same clamp as the limit check, applied to pspCtrl. Example: a 20 V
                        ' soft maximum with 25 entered stores 20, shows 20, and moves the trackbar
                        ' to 2000 at 2 digits.
                        If .SWLimit.dblSoftVoltMAX < CType(udVolt.Value, Double) Then
                            'MAX値を超えたときMAX値に設定する
                            pspCtrl.dblVolt = .SWLimit.dblSoftVoltMAX
                        ElseIf pspCtrl.dblVolt_MAX > .SWLimit.dblSoftVoltmin AndAlso CType(udVolt.Value, Double) < .SWLimit.dblSoftVoltmin Then
                            'Min値を下回ったときMin値に設定する
                            pspCtrl.dblVolt = .SWLimit.dblSoftVoltmin
                        Else
                            pspCtrl.dblVolt = CType(udVolt.Value, Double)
                        End If
                    Else
                        pspCtrl.dblVolt = CType(udVolt.Value, Double)
                    End If
                End With

                ' Setting Value here fires ValueChanged, which takes its Yellow branch because the
                ' values now match. The line after it sets the colour back to Window.
                udVolt.Value = CType(pspCtrl.dblVolt, Decimal)
                tbVolt.Value = CInt(pspCtrl.dblVolt * 10 ^ pspCtrl.intVolt_Digit)
                udVolt.BackColor = System.Drawing.SystemColors.Window
            ElseIf udVolt.BackColor <> Color.Orange Then
                ' Any key other than Enter marks the box as edited but not yet committed. The
                ' Orange soft-limit marking stays, since it is what blocks output-on.
                udVolt.BackColor = Color.Yellow       'フォーカス
            End If
        Catch ex As Exception
            ' If a conversion or range error is thrown, the last committed pspCtrl.dblVolt is
            ' restored.
            udVolt.Value = CType(pspCtrl.dblVolt, Decimal)
            udVolt.BackColor = System.Drawing.SystemColors.Window         'フォーカス
        End Try

    End Sub

    Private Sub udVolt_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles udVolt.MouseWheel
        ' Marking the wheel event as handled stops the wheel from changing the setpoint. The cast
        ' works because WinForms raises MouseWheel with HandledMouseEventArgs.
        DirectCast(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub udVolt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udVolt.ValueChanged
        Try
            ' Only a focused change to a new value is clamped and committed. Changes made by code,
            ' and the re-entry caused by setting Value below, take the Else branch.
            If pspCtrl.dblVolt <> CType(udVolt.Value, Double) And udVolt.Focused Then
                'MAX値及び最小値設定
                With frmMain
                    If .SWLimit.blnSoftVoltLim Then
                        If .SWLimit.dblSoftVoltMAX < CType(udVolt.Value, Double) Then
                            'MAX値を超えたときMAX値に設定する
                            pspCtrl.dblVolt = .SWLimit.dblSoftVoltMAX
                        ElseIf pspCtrl.dblVolt_MAX > .SWLimit.dblSoftVoltmin AndAlso CType(udVolt.Value, Double) < .SWLimit.dblSoftVoltmin Then
                            'Min値を下回ったときMin値に設定する
                            pspCtrl.dblVolt = .SWLimit.dblSoftVoltmin
                        Else
                            pspCtrl.dblVolt = CType(udVolt.Value, Double)
                        End If
                    Else
                        pspCtrl.dblVolt = CType(udVolt.Value, Double)
                    End If
                End With

                ' This assignment re-enters the handler, but the value now equals pspCtrl.dblVolt,
                ' so the nested call only turns the box Yellow. The next line clears that.
                udVolt.Value = CType(pspCtrl.dblVolt, Decimal)
                tbVolt.Value = CInt(pspCtrl.dblVolt * 10 ^ pspCtrl.intVolt_Digit)
                udVolt.BackColor = System.Drawing.SystemColors.Window
            Else
                ' This branch turns the box Yellow even if it was Orange.
                udVolt.BackColor = Color.Yellow       'フォーカス
            End If
        Catch ex As Exception
            udVolt.Value = CType(pspCtrl.dblVolt, Decimal)
            udVolt.BackColor = System.Drawing.SystemColors.Window         'フォーカス
        End Try
    End Sub

#End Region

#Region " 電圧電流変更ステップ"

    Private Sub txtVoltSmall_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVoltSmall.KeyDown
        Try
            If e.KeyData = Keys.Enter Then                              'Enter
                '変化量
                If txtVoltSmall.Text = "" Then
                    ' An empty step becomes the device's minimum step.
                    txtVoltSmall.Text = CType(10 ^ (-1 * pspCtrl.intVolt_Digit), Decimal).ToString
                End If

                ' The step is rounded to the device's digit count. Example: "0.5" at 2 digits
                ' becomes "0.50", and "0.123" becomes "0.12".
                txtVoltSmall.Text = CType(txtVoltSmall.Text, Double).ToString("F" & pspCtrl.intVolt_Digit.ToString)

                ' The rounded step becomes 50 trackbar units and an Increment of 0.50 at 2 digits,
                ' and it is also copied to frmMain.dblVoltStep.
                tbVolt.SmallChange = CInt(10 ^ pspCtrl.intVolt_Digit * CType(txtVoltSmall.Text, Double))
                tbVolt.LargeChange = tbVolt.SmallChange
                udVolt.Increment = CType(CType(txtVoltSmall.Text, Double), Decimal)
                frmMain.dblVoltStep = udVolt.Increment
                ' Setting Text above fires TextChanged, which turns the box Yellow, so Window is
                ' set only after the last text assignment.
                txtVoltSmall.BackColor = System.Drawing.SystemColors.Window
            Else
                txtVoltSmall.BackColor = Color.Yellow       'フォーカス
            End If

        Catch ex As Exception

            ' Text that is not a number fails in CType and is replaced with the formatted minimum
            ' step, for example "0.01". The trackbar and spin-box increments keep their previous
            ' values.
            txtVoltSmall.Text = CType(10 ^ (-1 * pspCtrl.intVolt_Digit), Decimal).ToString
            txtVoltSmall.Text = CType(txtVoltSmall.Text, Double).ToString("F" & pspCtrl.intVolt_Digit.ToString)
            txtVoltSmall.BackColor = System.Drawing.SystemColors.Window         'フォーカス
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the text, including changes made by code, marks the step as edited; the
    ''' KeyDown handler and initialisation set it back to Window afterwards.
    ''' </summary>
    Private Sub txtVoltSmall_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVoltSmall.TextChanged
        '変化量
        txtVoltSmall.BackColor = Color.Yellow       'フォーカス

    End Sub
#End Region

End Class
