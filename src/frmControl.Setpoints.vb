' Keeps the voltage, current, delta-R, OVP and OCP setpoints on this form in step with the shared
' pspCtrl and seCtrl objects, and passes changes to frmMain. Trackbars hold scaled integers (value
' × 10^digits) and up-down boxes hold the real value. Handlers clamp to the software limits in
' frmMain.SWLimit when these are enabled, then copy one control into the other. Edits turn yellow
' until Enter or a Set button commits them to pspCtrl. Handlers only write pspCtrl; Timer_Tick
' compares cached copies with the live fields and calls frmMain's setters only when something
' differs.
Partial Public Class frmControl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The soft-limit check tests udVolt's current value, which is the value before this handler
    ''' copies the trackbar over. Example: intVolt_Digit 2 and dblSoftVoltMAX 12.5 give trackbar
    ''' 1250. An out-of-range Value throws, and the empty Catch leaves both controls as they were.
    ''' </summary>
    Private Sub tbVolt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbVolt.MouseUp
        Try
            If frmMain.SWLimit.blnSoftVoltLim Then
                If frmMain.SWLimit.dblSoftVoltMAX < Convert.ToDouble(udVolt.Value) Then
                    ' Scales the soft maximum into trackbar units; CInt rounds a fractional
                    ' product.
                    tbVolt.Value = CInt(frmMain.SWLimit.dblSoftVoltMAX * (10 ^ pspCtrl.intVolt_Digit))
                ElseIf frmMain.SWLimit.dblSoftVoltmin < pspCtrl.dblVolt_MAX AndAlso Convert.ToDouble(udVolt.Value) < frmMain.SWLimit.dblSoftVoltmin Then
                    ' The soft minimum applies only while it is below the device maximum
                    ' dblVolt_MAX.
                    tbVolt.Value = CInt(frmMain.SWLimit.dblSoftVoltmin * (10 ^ pspCtrl.intVolt_Digit))
                End If
            End If
            ' Dividing by the same power of ten turns the trackbar integer back into volts, e.g.
            ' 1250 / 100 = 12.5.
            udVolt.Value = tbVolt.Value / (10 ^ pspCtrl.intVolt_Digit)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Scroll, KeyUp and MouseUp share one body, so a change to the clamping must be made in all
    ''' three.
    ''' </summary>
    Private Sub tbVolt_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbVolt.Scroll
        Try
            If frmMain.SWLimit.blnSoftVoltLim Then
                If frmMain.SWLimit.dblSoftVoltMAX < Convert.ToDouble(udVolt.Value) Then
                    tbVolt.Value = CInt(frmMain.SWLimit.dblSoftVoltMAX * (10 ^ pspCtrl.intVolt_Digit))
                ElseIf frmMain.SWLimit.dblSoftVoltmin < pspCtrl.dblVolt_MAX AndAlso Convert.ToDouble(udVolt.Value) < frmMain.SWLimit.dblSoftVoltmin Then
                    tbVolt.Value = CInt(frmMain.SWLimit.dblSoftVoltmin * (10 ^ pspCtrl.intVolt_Digit))
                End If
            End If
            udVolt.Value = tbVolt.Value / (10 ^ pspCtrl.intVolt_Digit)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard moves of the trackbar go through the same clamp and copy.
    ''' </summary>
    Private Sub tbVolt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbVolt.KeyUp
        Try
            If frmMain.SWLimit.blnSoftVoltLim Then
                If frmMain.SWLimit.dblSoftVoltMAX < Convert.ToDouble(udVolt.Value) Then
                    tbVolt.Value = CInt(frmMain.SWLimit.dblSoftVoltMAX * (10 ^ pspCtrl.intVolt_Digit))
                ElseIf frmMain.SWLimit.dblSoftVoltmin < pspCtrl.dblVolt_MAX AndAlso Convert.ToDouble(udVolt.Value) < frmMain.SWLimit.dblSoftVoltmin Then
                    tbVolt.Value = CInt(frmMain.SWLimit.dblSoftVoltmin * (10 ^ pspCtrl.intVolt_Digit))
                End If
            End If
            udVolt.Value = tbVolt.Value / (10 ^ pspCtrl.intVolt_Digit)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enter commits a new current step size for both tbCurr and udCurr; any other key only marks
    ''' the box pending.
    ''' </summary>
    Private Sub txtCurrSmall_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCurrSmall.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                If txtCurrSmall.Text = "" Then
                    ' Empty text becomes one least-significant unit, e.g. intCurr_Digit 3 gives
                    ' 0.001.
                    txtCurrSmall.Text = CDec(10 ^ (-1 * pspCtrl.intCurr_Digit)).ToString
                End If
                ' Reformats to the device precision, so "0.01" with 3 digits becomes "0.010".
                txtCurrSmall.Text = CType(txtCurrSmall.Text, Double).ToString("F" & pspCtrl.intCurr_Digit.ToString)
                ' The step in trackbar units, e.g. 1000 × 0.010 = 10 ticks.
                tbCurr.SmallChange = CInt((10 ^ pspCtrl.intCurr_Digit) * CType(txtCurrSmall.Text, Double))
                ' Arrow keys and page keys then move the trackbar by the same amount.
                tbCurr.LargeChange = tbCurr.SmallChange
                udCurr.Increment = CType(txtCurrSmall.Text, Double)
                ' Shares the step with frmMain so other code there can use it.
                frmMain.dblCurrStep = udCurr.Increment
                ' Must follow the Text assignments above, because each one raises TextChanged,
                ' which paints the box yellow.
                txtCurrSmall.BackColor = SystemColors.Window
            Else
                txtCurrSmall.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            ' Non-numeric text lands here and resets only the text to one unit; SmallChange and
            ' Increment keep their last committed values.
            txtCurrSmall.Text = CDec(10 ^ (-1 * pspCtrl.intCurr_Digit)).ToString
            txtCurrSmall.Text = CType(txtCurrSmall.Text, Double).ToString("F" & pspCtrl.intCurr_Digit.ToString)
            txtCurrSmall.BackColor = SystemColors.Window
        End Try
    End Sub
    ''' <summary>
    ''' Any change, including the ones made by code in KeyDown, marks the step as not yet committed.
    ''' </summary>
    Private Sub txtCurrSmall_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrSmall.TextChanged
        txtCurrSmall.BackColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Same clamp-and-copy as the voltage trackbar, using the current soft limits and
    ''' intCurr_Digit.
    ''' </summary>
    Private Sub tbCurr_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCurr.Scroll
        Try
            If frmMain.SWLimit.blnSoftCurrLim Then
                If frmMain.SWLimit.dblSoftCurrMAX < Convert.ToDouble(udCurr.Value) Then
                    tbCurr.Value = CInt(frmMain.SWLimit.dblSoftCurrMAX * (10 ^ pspCtrl.intCurr_Digit))
                ElseIf frmMain.SWLimit.dblSoftCurrmin < pspCtrl.dblCurr_MAX AndAlso Convert.ToDouble(udCurr.Value) < frmMain.SWLimit.dblSoftCurrmin Then
                    tbCurr.Value = CInt(frmMain.SWLimit.dblSoftCurrmin * (10 ^ pspCtrl.intCurr_Digit))
                End If
            End If
            udCurr.Value = tbCurr.Value / (10 ^ pspCtrl.intCurr_Digit)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tbCurr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbCurr.KeyUp
        Try
            If frmMain.SWLimit.blnSoftCurrLim Then
                If frmMain.SWLimit.dblSoftCurrMAX < Convert.ToDouble(udCurr.Value) Then
                    tbCurr.Value = CInt(frmMain.SWLimit.dblSoftCurrMAX * (10 ^ pspCtrl.intCurr_Digit))
                ElseIf frmMain.SWLimit.dblSoftCurrmin < pspCtrl.dblCurr_MAX AndAlso Convert.ToDouble(udCurr.Value) < frmMain.SWLimit.dblSoftCurrmin Then
                    tbCurr.Value = CInt(frmMain.SWLimit.dblSoftCurrmin * (10 ^ pspCtrl.intCurr_Digit))
                End If
            End If
            udCurr.Value = tbCurr.Value / (10 ^ pspCtrl.intCurr_Digit)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tbCurr_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbCurr.MouseUp
        Try
            If frmMain.SWLimit.blnSoftCurrLim Then
                If frmMain.SWLimit.dblSoftCurrMAX < Convert.ToDouble(udCurr.Value) Then
                    tbCurr.Value = CInt(frmMain.SWLimit.dblSoftCurrMAX * (10 ^ pspCtrl.intCurr_Digit))
                ElseIf frmMain.SWLimit.dblSoftCurrmin < pspCtrl.dblCurr_MAX AndAlso Convert.ToDouble(udCurr.Value) < frmMain.SWLimit.dblSoftCurrmin Then
                    tbCurr.Value = CInt(frmMain.SWLimit.dblSoftCurrmin * (10 ^ pspCtrl.intCurr_Digit))
                End If
            End If
            udCurr.Value = tbCurr.Value / (10 ^ pspCtrl.intCurr_Digit)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enter commits the typed current. It is clamped into the soft window when limiting is on,
    ''' written to pspCtrl.dblCurr, and then written back to both controls. Example: soft max 2.0,
    ''' typed 3.5, 3 digits give dblCurr 2.0 and tbCurr 2000.
    ''' </summary>
    Private Sub udCurr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles udCurr.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                If udCurr.Text = "" Then
                    ' An empty box falls back to frmMain's reset value before any parsing happens.
                    udCurr.Text = frmMain.ResetCc()
                End If
                If frmMain.SWLimit.blnSoftCurrLim Then
                    If frmMain.SWLimit.dblSoftCurrMAX < Convert.ToDouble(udCurr.Value) Then
                        pspCtrl.dblCurr = frmMain.SWLimit.dblSoftCurrMAX
                    ElseIf frmMain.SWLimit.dblSoftCurrmin < pspCtrl.dblCurr_MAX AndAlso Convert.ToDouble(udCurr.Value) < frmMain.SWLimit.dblSoftCurrmin Then
                        pspCtrl.dblCurr = frmMain.SWLimit.dblSoftCurrmin
                    Else
                        pspCtrl.dblCurr = Convert.ToDouble(udCurr.Value)
                    End If
                Else
                    pspCtrl.dblCurr = Convert.ToDouble(udCurr.Value)
                End If
                ' Writing back shows the clamped value; this can raise udCurr_ValueChanged, which
                ' then finds it equal to pspCtrl.dblCurr.
                udCurr.Value = CDec(pspCtrl.dblCurr)
                tbCurr.Value = CInt(pspCtrl.dblCurr * (10 ^ pspCtrl.intCurr_Digit))
                ' Set last, because udCurr_ValueChanged paints yellow when the value matches
                ' pspCtrl or the box lacks focus.
                udCurr.BackColor = SystemColors.Window
            ElseIf udCurr.BackColor <> Color.Orange Then
                ' As for udVolt, the Orange soft-limit marking stays.
                udCurr.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            ' On any failure the box reverts to the last committed current.
            udCurr.Value = CDec(pspCtrl.dblCurr)
            udCurr.BackColor = SystemColors.Window
        End Try
    End Sub
    ''' <summary>
    ''' Marks wheel events handled so scrolling over the box cannot change the setpoint.
    ''' </summary>
    Private Sub udCurr_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles udCurr.MouseWheel
        DirectCast(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
    ''' <summary>
    ''' Commits only when the user changes the focused box. Changes made by code, such as the
    ''' trackbar handlers setting udCurr.Value, arrive unfocused and only turn the box yellow until
    ''' Enter or btnSetCurr commits them.
    ''' </summary>
    Private Sub udCurr_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udCurr.ValueChanged
        Try
            If (pspCtrl.dblCurr <> Convert.ToDouble(udCurr.Value)) And udCurr.Focused Then
                If frmMain.SWLimit.blnSoftCurrLim Then
                    If frmMain.SWLimit.dblSoftCurrMAX < Convert.ToDouble(udCurr.Value) Then
                        pspCtrl.dblCurr = frmMain.SWLimit.dblSoftCurrMAX
                    ElseIf frmMain.SWLimit.dblSoftCurrmin < pspCtrl.dblCurr_MAX AndAlso Convert.ToDouble(udCurr.Value) < frmMain.SWLimit.dblSoftCurrmin Then
                        pspCtrl.dblCurr = frmMain.SWLimit.dblSoftCurrmin
                    Else
                        pspCtrl.dblCurr = Convert.ToDouble(udCurr.Value)
                    End If
                Else
                    pspCtrl.dblCurr = Convert.ToDouble(udCurr.Value)
                End If
                ' The write-back raises this handler again; since the value now matches, it takes
                ' the yellow branch, and the next line restores Window.
                udCurr.Value = CDec(pspCtrl.dblCurr)
                tbCurr.Value = CInt(pspCtrl.dblCurr * (10 ^ pspCtrl.intCurr_Digit))
                udCurr.BackColor = SystemColors.Window
            Else
                udCurr.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            udCurr.Value = CDec(pspCtrl.dblCurr)
            udCurr.BackColor = SystemColors.Window
        End Try
    End Sub

    ''' <summary>
    ''' Runs periodically. It re-enables cmbAddr, locks controls during a running sequence, and
    ''' sends setpoint and stop-event changes to frmMain only when a cached copy differs from the
    ''' live value.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' chg collects every stop-event difference found on this tick into one SetStopEvent call.
        chg = False
        If cmbAddr.Enabled = True Then
            ' Any tick with cmbAddr enabled restarts the count of disabled ticks.
            intCmbdisCnt = 0
        ElseIf btnPrgStop.Enabled = False AndAlso frmFunction.Visible = False Then
            ' While cmbAddr stays disabled with no program running and frmFunction hidden, it is
            ' re-enabled on the 21st such tick.
            intCmbdisCnt += 1
            If intCmbdisCnt > 20 Then cmbAddr.Enabled = True
        End If
        If frmMain.blnSeqMode Then
            If frmMain.blnSeqRun Then
                ' groupBox3.Enabled acts as the lock flag, so these controls are disabled once
                ' when a sequence starts running.
                If Me.groupBox3.Enabled Then
                    Me.groupBox3.Enabled = False
                    Me.groupBox5.Enabled = False
                    Me.gbDeltaR.Enabled = False
                End If
            Else
                ' On the tick after the sequence stops, the controls unlock, and the SCPI queries
                ' below reread the setpoints, protection levels and output state that the sequence
                ' may have changed.
                If groupBox3.Enabled = False Then
                    Me.groupBox3.Enabled = True
                    Me.groupBox5.Enabled = True
                    Me.gbDeltaR.Enabled = True
                    ' Each query is queued with a SendStateNum tag that tells frmMain how to
                    ' handle the reply.
                    frmMain.EnqueSend("VOLT?", frmMain.SendStateNum.REQ_VOLT)
                    frmMain.EnqueSend("CURR?", frmMain.SendStateNum.REQ_CURR)
                    frmMain.EnqueSend("VOLT:PROT?", frmMain.SendStateNum.REQ_OVP)
                    frmMain.EnqueSend("CURR:PROT?", frmMain.SendStateNum.REQ_OCP)
                    frmMain.EnqueSend("OUTP?", frmMain.SendStateNum.REQ_SEQ_RESET)
                End If
            End If


            ' In sequence mode tab 1 cannot stay selected.
            If tabControl.SelectedIndex = 1 Then tabControl.SelectedIndex = 0
        Else
            ' Outside sequence mode the controls unlock without sending the queries.
            If Me.groupBox3.Enabled = False Then
                Me.groupBox3.Enabled = True
                Me.groupBox5.Enabled = True
                Me.gbDeltaR.Enabled = True

            End If
        End If


        ' Example: a handler sets pspCtrl.dblCurr to 2.0 while the cache holds 1.5, so the next
        ' tick calls SetCc(2.0) and caches 2.0; later ticks send nothing until the value changes
        ' again.
        If dblVolt <> pspCtrl.dblVolt Then
            dblVolt = pspCtrl.dblVolt
            frmMain.SetCv(pspCtrl.dblVolt)
        End If

        If dblCurr <> pspCtrl.dblCurr Then
            dblCurr = pspCtrl.dblCurr
            frmMain.SetCc(pspCtrl.dblCurr)
        End If

        If dblDeltaR <> pspCtrl.dblDeltaR Then
            dblDeltaR = pspCtrl.dblDeltaR
            frmMain.SetDeltaR(pspCtrl.dblDeltaR)
        End If

        If dblOvp <> pspCtrl.dblOvp Then
            dblOvp = pspCtrl.dblOvp
            frmMain.SetOvp(pspCtrl.dblOvp)
        End If

        If dblOcp <> pspCtrl.dblOcp Then
            dblOcp = pspCtrl.dblOcp
            frmMain.SetOcp(pspCtrl.dblOcp)
        End If

        ' The stop-event fields below are compared one by one, and each difference updates its
        ' cache and sets chg.
        If blnVoltUpper_Ena <> seCtrl.blnVoltUpper_Ena Then
            chg = True
            blnVoltUpper_Ena = seCtrl.blnVoltUpper_Ena
        End If
        If dblVoltUpper <> seCtrl.dblVoltUpper Then
            chg = True
            dblVoltUpper = seCtrl.dblVoltUpper
        End If

        If blnVoltLower_Ena <> seCtrl.blnVoltLower_Ena Then
            chg = True
            blnVoltLower_Ena = seCtrl.blnVoltLower_Ena
        End If
        If dblVoltLower <> seCtrl.dblVoltLower Then
            chg = True
            dblVoltLower = seCtrl.dblVoltLower
        End If

        If blnCurrUpper_Ena <> seCtrl.blnCurrUpper_Ena Then
            chg = True
            blnCurrUpper_Ena = seCtrl.blnCurrUpper_Ena
        End If
        If dblCurrUpper <> seCtrl.dblCurrUpper Then
            chg = True
            dblCurrUpper = seCtrl.dblCurrUpper
        End If

        If blnElapsedTime_Ena <> seCtrl.blnElapsedTime_Ena Then
            chg = True
            blnElapsedTime_Ena = seCtrl.blnElapsedTime_Ena
        End If
        ' The elapsed-time condition is compared both as a TimeSpan and as a Long, and either one
        ' differing counts as a change.
        If tsElapsedTime <> seCtrl.tsElapsedTime Then
            chg = True
            tsElapsedTime = seCtrl.tsElapsedTime
        End If
        If lngElapsedTime <> seCtrl.lngElapsedTime Then
            chg = True
            lngElapsedTime = seCtrl.lngElapsedTime
        End If
        ' One call sends the whole seCtrl, however many fields changed.
        If chg = True Then
            frmMain.SetStopEvent(seCtrl)
        End If


    End Sub

    ''' <summary>
    ''' Reloads voltage and current from frmMain's reset values and redraws every setpoint control,
    ''' including the OVP and OCP texts and markers.
    ''' </summary>
    Public Sub ResetCVCC()
        pspCtrl.dblVolt = frmMain.ResetCv()
        pspCtrl.dblCurr = frmMain.ResetCc()
        udVolt.Value = CDec(pspCtrl.dblVolt)
        ' Trackbar position is the value times 10^digits, as in the trackbar handlers.
        tbVolt.Value = CInt(pspCtrl.dblVolt * (10 ^ pspCtrl.intVolt_Digit))
        udCurr.Value = CDec(pspCtrl.dblCurr)
        tbCurr.Value = CInt(pspCtrl.dblCurr * (10 ^ pspCtrl.intCurr_Digit))
        udVolt.BackColor = SystemColors.Window
        udCurr.BackColor = SystemColors.Window

        ' The boxes also get the reset values as text, and the colours are reset again afterwards.
        udVolt.Text = frmMain.ResetCv()
        udCurr.Text = frmMain.ResetCc()

        udVolt.BackColor = SystemColors.Window
        udCurr.BackColor = SystemColors.Window

        txtOvp.Text = pspCtrl.dblOvp.ToString("F" & pspCtrl.intOvp_Digit.ToString)
        txtOcp.Text = pspCtrl.dblOcp.ToString("F" & pspCtrl.intOcp_Digit.ToString)
        ' The marker sits at the OVP's share of the voltage range across 188 pixels plus a fixed
        ' offset. Example: OVP 33 with dblVolt_MAX 60 gives 103.4, which CInt turns into 103.
        Me.LblOvpPoint.Location = New System.Drawing.Point(CInt(pspCtrl.dblOvp / pspCtrl.dblVolt_MAX * 188) + intOvpPointX, intOvpPointY)
        Me.LblOvpPointText.Location = New System.Drawing.Point(CInt(pspCtrl.dblOvp / pspCtrl.dblVolt_MAX * 188) + intOvpPointTextX, intOvpPointTextY)
        Me.LblOcpPoint.Location = New System.Drawing.Point(CInt(pspCtrl.dblOcp / pspCtrl.dblCurr_MAX * 188) + intOcpPointX, intOcpPointY)
        Me.LblOcpPointText.Location = New System.Drawing.Point(CInt(pspCtrl.dblOcp / pspCtrl.dblCurr_MAX * 188) + intOcpPointTextX, intOcpPointTextY)
        ' Updating these caches stops the next tick from sending OVP or OCP back; the dblVolt and
        ' dblCurr caches are not touched here, so the tick sends SetCv or SetCc if they differ.
        dblOvp = pspCtrl.dblOvp
        dblOcp = pspCtrl.dblOcp
    End Sub
    ''' <summary>
    ''' Commits udVolt as shown, with no soft-limit clamp here; the next tick sends it.
    ''' </summary>
    Private Sub btnSetVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetVolt.Click
        pspCtrl.dblVolt = Convert.ToDouble(udVolt.Value)
        udVolt.BackColor = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Commits udCurr as shown, for example a value the trackbar left pending in yellow.
    ''' </summary>
    Private Sub btnSetCurr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCurr.Click
        pspCtrl.dblCurr = Convert.ToDouble(udCurr.Value)
        udCurr.BackColor = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Commits delta-R; there are no software limits for this value.
    ''' </summary>
    Private Sub btnSetDeltaR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDeltaR.Click
        pspCtrl.dblDeltaR = Convert.ToDouble(udDeltaR.Value)
        udDeltaR.BackColor = SystemColors.Window
    End Sub
    ''' <summary>
    ''' Enter commits delta-R, with an empty box falling back to frmMain.ResetDr(); a parse or range
    ''' failure reverts to the committed value.
    ''' </summary>
    Private Sub udDeltaR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles udDeltaR.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                If udDeltaR.Text = "" Then
                    udDeltaR.Text = frmMain.ResetDr()
                End If
                pspCtrl.dblDeltaR = Convert.ToDouble(udDeltaR.Value)
                udDeltaR.Value = CDec(pspCtrl.dblDeltaR)
                udDeltaR.BackColor = SystemColors.Window
            Else
                udDeltaR.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            udDeltaR.Value = CDec(pspCtrl.dblDeltaR)
            udDeltaR.BackColor = SystemColors.Window
        End Try
    End Sub
    ''' <summary>
    ''' Wheel input is ignored, as for udCurr.
    ''' </summary>
    Private Sub udDeltaR_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles udDeltaR.MouseWheel
        DirectCast(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
    ''' <summary>
    ''' The same focused-change rule as udCurr_ValueChanged, without clamping.
    ''' </summary>
    Private Sub udDeltaR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udDeltaR.ValueChanged
        Try
            If (pspCtrl.dblDeltaR <> Convert.ToDouble(udDeltaR.Value)) And udDeltaR.Focused Then
                pspCtrl.dblDeltaR = Convert.ToDouble(udDeltaR.Value)
                udDeltaR.Value = CDec(pspCtrl.dblDeltaR)
                udDeltaR.BackColor = SystemColors.Window
            Else
                udDeltaR.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            udDeltaR.Value = CDec(pspCtrl.dblDeltaR)
            udDeltaR.BackColor = SystemColors.Window
        End Try
    End Sub
    ''' <summary>
    ''' Enter parses the OVP and clamps it to dblOvp_min through dblOvp_MAX. Both comparisons use
    ''' the typed number, so typing 70 with a maximum of 66 stores 66. Text that is not a number
    ''' throws in CType, and the box reverts to the committed OVP.
    ''' </summary>
    Private Sub txtOvp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOvp.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                pspCtrl.dblOvp = CType(txtOvp.Text, Double)
                If pspCtrl.dblOvp_MAX < CType(txtOvp.Text, Double) Then
                    pspCtrl.dblOvp = pspCtrl.dblOvp_MAX
                End If
                If CType(txtOvp.Text, Double) < pspCtrl.dblOvp_min Then
                    pspCtrl.dblOvp = pspCtrl.dblOvp_min
                End If
                ' This reformat raises TextChanged, which is why the Window colour is set after
                ' it.
                txtOvp.Text = pspCtrl.dblOvp.ToString("F" & pspCtrl.intOvp_Digit.ToString)
                txtOvp.BackColor = SystemColors.Window
                ' Moves the OVP marker using the same 188-pixel scale as ResetCVCC.
                Me.LblOvpPoint.Location = New System.Drawing.Point(CInt(pspCtrl.dblOvp / pspCtrl.dblVolt_MAX * 188) + intOvpPointX, intOvpPointY)
                Me.LblOvpPointText.Location = New System.Drawing.Point(CInt(pspCtrl.dblOvp / pspCtrl.dblVolt_MAX * 188) + intOvpPointTextX, intOvpPointTextY)
            Else
                txtOvp.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            txtOvp.Text = pspCtrl.dblOvp.ToString("F" & pspCtrl.intOvp_Digit.ToString)
            txtOvp.BackColor = SystemColors.Window
        End Try
    End Sub
    ''' <summary>
    ''' Any edit marks the OVP text as uncommitted until Enter.
    ''' </summary>
    Private Sub txtOvp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOvp.TextChanged
        txtOvp.BackColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Mirrors txtOvp_KeyDown, using the OCP limits, precision and marker scaled by dblCurr_MAX.
    ''' </summary>
    Private Sub txtOcp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOcp.KeyDown
        Try
            If e.KeyData = Keys.Enter Then
                pspCtrl.dblOcp = CType(txtOcp.Text, Double)
                If pspCtrl.dblOcp_MAX < CType(txtOcp.Text, Double) Then
                    pspCtrl.dblOcp = pspCtrl.dblOcp_MAX
                End If
                If CType(txtOcp.Text, Double) < pspCtrl.dblOcp_min Then
                    pspCtrl.dblOcp = pspCtrl.dblOcp_min
                End If
                txtOcp.Text = pspCtrl.dblOcp.ToString("F" & pspCtrl.intOcp_Digit.ToString)
                txtOcp.BackColor = SystemColors.Window
                Me.LblOcpPoint.Location = New System.Drawing.Point(CInt(pspCtrl.dblOcp / pspCtrl.dblCurr_MAX * 188) + intOcpPointX, intOcpPointY)
                Me.LblOcpPointText.Location = New System.Drawing.Point(CInt(pspCtrl.dblOcp / pspCtrl.dblCurr_MAX * 188) + intOcpPointTextX, intOcpPointTextY)
            Else
                txtOcp.BackColor = Color.Yellow
            End If
        Catch ex As Exception
            txtOcp.Text = pspCtrl.dblOcp.ToString("F" & pspCtrl.intOcp_Digit.ToString)
            txtOcp.BackColor = SystemColors.Window
        End Try
    End Sub

    ''' <summary>
    ''' Any edit marks the OCP text as uncommitted until Enter.
    ''' </summary>
    Private Sub txtOcp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOcp.TextChanged
        txtOcp.BackColor = Color.Yellow
    End Sub

End Class
