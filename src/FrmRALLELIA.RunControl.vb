' Handles the run-control side of the form: it range-checks edited settings, suspends or reopens
' the board's serial port, averages a static weight, streams statistics lines from the board and
' sends the one-letter commands "G", "P" and "w". Buttons mostly only set flags or captions, and
' the polled routines act on them later. Do_SuspendResume sets Port_Stop_Flag or Port_Cont_Flag,
' and Do_Suspend_Resune closes or reopens m_CommPort on its next call. In the same way,
' btnOkStaticWeight records a start tick that Do_StaticWeight measures against. The statistics
' loop picks up SaveToBoardCorrectionFactor_flag between reads.
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports NineRays.Win.Widgets
Imports System.Data.OleDb
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each edit handler gives Txt_box_Changed the box, the matching field's allowed range and the
    ''' field itself, then passes Do_TimeFormat_ms_Test a format pattern: "0.0" keeps one decimal
    ''' for weight limits, "0" is used for the whole-number timing values below.
    ''' </summary>
    Private Sub txtMaxWgtLimit_P_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxWgtLimit_P.TextChanged
        Txt_box_Changed(sender, fMaxWgtLimit_P_min, fMaxWgtLimit_P_Max, fMaxWgtLimit_P)
        'Avoid  inconsistence of  (fMinWgtLimit_P < fMaxWgtLimit_P) 
        Do_Obj_SetpointsLimits(txtActiveSP)
        Do_TimeFormat_ms_Test(sender, "0.0")
    End Sub
    ''' <summary>
    ''' Mirrors the maximum-limit handler, so the setpoint limits are rechecked whichever end of the
    ''' pair was edited.
    ''' </summary>
    Private Sub txtMinWgtLimit_P_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinWgtLimit_P.TextChanged
        Txt_box_Changed(sender, fMinWgtLimit_P_min, fMinWgtLimit_P_Max, fMinWgtLimit_P)
        'Avoid  inconsistence of  (fMinWgtLimit_P < fMaxWgtLimit_P)
        Do_Obj_SetpointsLimits(txtActiveSP)
        Do_TimeFormat_ms_Test(sender, "0.0")
    End Sub
    ''' <summary>
    ''' The delay, duration and counter handlers in this group differ only in the field and range
    ''' they pass and use the "0" pattern.
    ''' </summary>
    Private Sub txtOverWgtDelay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOverWgtDelay.TextChanged
        Txt_box_Changed(sender, iOverTimeBeforeOutputOn_min, iOverTimeBeforeOutputOn_Max, iOverTimeBeforeOutputOn)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub txtOverWgtDuration_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOverWgtDuration.TextChanged
        Txt_box_Changed(sender, iOverTimeBeforeOutputOff_min, iOverTimeBeforeOutputOff_Max, iOverTimeBeforeOutputOff)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub txtUnderWgtDelay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnderWgtDelay.TextChanged
        Txt_box_Changed(sender, iUnderTimeBeforeOutputOn_min, iUnderTimeBeforeOutputOn_Max, iUnderTimeBeforeOutputOn)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub txtUnderWgtDuration_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnderWgtDuration.TextChanged
        Txt_box_Changed(sender, iUnderTimeBeforeOutputOff_min, iUnderTimeBeforeOutputOff_Max, iUnderTimeBeforeOutputOff)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub txtNormalWgtDelay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNormalWgtDelay.TextChanged
        Txt_box_Changed(sender, iNormalWgtDelay_min, iNormalWgtDelay_Max, iNormalWgtDelay)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub txtNormalWgtDuration_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNormalWgtDuration.TextChanged
        Txt_box_Changed(sender, iNormalWgtDuration_min, iNormalWgtDuration_Max, iNormalWgtDuration)
        Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    ''' <summary>
    ''' Only flips the button caption and the two port flags; the port itself is closed or reopened
    ''' later by Do_Suspend_Resune when it sees those flags.
    ''' </summary>
    Private Sub Do_SuspendResume()
        If btnSuspendResume.Text = csSuspend Then
            btnSuspendResume.Text = csResume : toolTip1.SetToolTip(btnSuspendResume, csClick_Cont_to_reconnect_this_appl)
            ' Clearing PrevLbLNext_Text means a resume restores an empty LBLWork2 text unless
            ' another routine stores one in between.
            PrevLbLNext_Text = "" : Port_Stop_Flag = True : Port_Cont_Flag = False
        Else
            btnSuspendResume.Text = csSuspend : Port_Stop_Flag = False : Port_Cont_Flag = True
            LBLWork2.Text = PrevLbLNext_Text : toolTip1.SetToolTip(btnSuspendResume, csClick_Stop_to_run_other_appl)
        End If
        ' Text boxes and the context menu follow Port_Cont_Flag, enabled after a resume and
        ' disabled after a suspend, while the button itself stays usable so the user can toggle
        ' back.
        Do_txt_enabled(Port_Cont_Flag) : DisableContextMenu(Port_Cont_Flag) : btnSuspendResume.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True while the caption reads resume, which includes right after a failed reopen, and
    ''' False when the port is open or has just been reopened, so callers can skip board traffic on
    ''' True.
    ''' </summary>
    Private Function Do_Suspend_Resune() As Boolean
        If LBLWork2.Visible Then
            toolTip1.SetToolTip(btnSuspendResume, "Make sure that the board is not busy by another application!")
            ' Border blinking runs on three timers: after 8000 ms since the busy message appeared
            ' the label is hidden; every 4000 ms the border is cleared and both blink timers
            ' restart; between those, the border comes back once 2000 ms have
            ' passed since the last reset.
            If (GetTickCount() - LbLWork2_is_Visible_Start_time) > 8000 Then
                LBLWork2.Visible = False
            Else
                ' Worked example: after a reset at tick T both blink times equal T; at T+2001 the
                ' border is drawn and time1 moves to T+2001; at T+4001 the border is removed and
                ' both times reset to T+4001, repeating until the 8000 ms hide.
                If (GetTickCount() - LbLWork2_is_Visible_Start_time2) > 4000 Then
                    LBLWork2.BorderStyle = BorderStyle.None : LbLWork2_is_Visible_Start_time1 = GetTickCount() : LbLWork2_is_Visible_Start_time2 = LbLWork2_is_Visible_Start_time1
                Else
                    If (GetTickCount() - LbLWork2_is_Visible_Start_time1) > 2000 Then
                        LBLWork2.BorderStyle = BorderStyle.FixedSingle : LbLWork2_is_Visible_Start_time1 = GetTickCount()
                    End If
                End If
            End If
        End If
        If btnSuspendResume.Text = csResume Then
            ' Port_Stop_Flag is one-shot, so the port is closed on the first call after a suspend
            ' and later calls just return True.
            If Port_Stop_Flag Then m_CommPort.Close() : Port_Stop_Flag = False
            Return True
        Else
            If Port_Cont_Flag Then
                Try
                    ' The port is closed before opening, and Port_Cont_Flag is cleared before
                    ' Open, so a resume triggers one reopen attempt; on success control falls
                    ' through to Return False.
                    m_CommPort.Close() : Port_Cont_Flag = False
                    m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                    Board_isBuzy_by_another_Application = False
                Catch ee As System.Exception
                    ' On a failed open the caption goes back to resume with Port_Cont_Flag still
                    ' true, so the next click on the button runs the resume branch again and
                    ' retries.
                    btnSuspendResume.Text = csResume : Port_Cont_Flag = True : Port_Stop_Flag = False
                    LBLWork2.Text = csBoard_isBuzy_by_another_Application : Board_isBuzy_by_another_Application = True
                    LBLWork2.Visible = True : LBLWork2.Left = GrCommunication.Left
                    ' Top is assigned twice; the second value wins and places the label 1.2 button
                    ' heights below the button's top edge.
                    LBLWork2.Top = GrCommunication.Top + GrCommunication.Height : LBLWork2.Width = 2 * GrCommunication.Width : LBLWork2.Top = btnSuspendResume.Top + 1.2 * btnSuspendResume.Height
                    ' Starts the 8000 ms window after which the busy label is hidden by the
                    ' blinking code above.
                    LbLWork2_is_Visible_Start_time = GetTickCount()
                    Return True
                End Try
            Else
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Copies the text box's LightGray highlight onto both reject radio buttons, or returns them to
    ''' the group box colour.
    ''' </summary>
    Public Sub SetBackcolorForRBReject()
        If txtOneOrTowRejects.BackColor.Equals(Color.LightGray) Then
            RBOneReject.BackColor = Color.LightGray : RBTwoReject.BackColor = Color.LightGray
        Else
            RBOneReject.BackColor = GrOutputsTiming.BackColor : RBTwoReject.BackColor = GrOutputsTiming.BackColor
        End If
    End Sub
    Private Sub txtOneOrTowRejects_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOneOrTowRejects.TextChanged
        ' The colour sync runs after the range check so the radio buttons match the box's colour
        ' as it stands afterwards.
        Txt_box_Changed(sender, iOneOR_TwoRejects_min, iOneOR_TwoRejects_Max, iOneOR_TwoRejects) : SetBackcolorForRBReject()
    End Sub
    Private Sub txtSetPoint_index_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSetPoint_index.TextChanged
        Txt_box_Changed(sender, iSetpoint_Index_min, iSetpoint_Index_Max, iSetpoint_Index)
    End Sub
    ''' <summary>
    ''' When the index box is grey, only the radio button for index 1, 2 or 3 turns grey before
    ''' Set_BackColor_for_RB_SP runs; any other index leaves every colour unchanged. A box that is
    ''' not grey resets all three.
    ''' </summary>
    Public Sub SetBackcolorForSP_Index()
        If txtSetPoint_index.BackColor.Equals(System.Drawing.Color.LightGray) Then
            If iSetpoint_Index = 1 Then
                RB_SP1_is_Active.BackColor = Color.LightGray : Set_BackColor_for_RB_SP()
            ElseIf iSetpoint_Index = 2 Then
                RB_SP2_is_Active.BackColor = Color.LightGray : Set_BackColor_for_RB_SP()
            ElseIf iSetpoint_Index = 3 Then
                RB_SP3_is_Active.BackColor = Color.LightGray : Set_BackColor_for_RB_SP()
            Else
            End If
        Else
            RB_SP1_is_Active.BackColor = System.Drawing.SystemColors.Control
            RB_SP2_is_Active.BackColor = System.Drawing.SystemColors.Control
            RB_SP3_is_Active.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' Does nothing until Activated_form_Flag is set. For example, with board value 0 and the box
    ''' checked, the PC value becomes 1, so the box turns grey and Data1_are_changed_Flag is set;
    ''' unchecking it again restores the form colour and clears the flag.
    ''' </summary>
    Private Sub ChkmodeStartsByReSet__Click()
        If Not Activated_form_Flag Then Exit Sub
        lblErrMessage.Text = ""

        If ChkmodeStartsByReSet.CheckState = CheckState.Checked Then
            iModeStartsByReSet_PC = 1
        Else
            iModeStartsByReSet_PC = 0
        End If
        If iModeStartsByReSet_BRD <> iModeStartsByReSet_PC Then
            ChkmodeStartsByReSet.BackColor = Color.LightGray
            Data1_are_changed_Flag = True
        Else
            Data1_are_changed_Flag = False
            ChkmodeStartsByReSet.BackColor = Me.BackColor
        End If
        Delay(1000) : Are_data_changed(1)
    End Sub
    Private Sub txtVolumeItems_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVolumeItems.TextChanged
        Txt_box_Changed(sender, iVolumeItems_min, iVolumeItems_Max, iVolumeItems) : Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub TxtFailLimit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFailLimit.TextChanged
        Txt_box_Changed(sender, fFailLimit_min, fFailLimit_Max, fFailLimit) : Do_TimeFormat_ms_Test(sender, "0.0")
    End Sub
    Private Sub txtOnScaleTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOnScaleTime.TextChanged
        Txt_box_Changed(sender, fOnScaleTime_min, fOnScaleTime_Max, fOnScaleTime) : Do_TimeFormat_ms_Test(sender, "0")
    End Sub
    Private Sub txtSensorTimeout_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSensorTimeout.TextChanged
        Txt_box_Changed(sender, fSensorTimeout_min, fSensorTimeout_Max, fSensorTimeout) : Do_TimeFormat_ms_Test(sender, "0")
    End Sub

    ''' <summary>
    ''' Starts an averaging run: the current displayed weight is both the first sample and the
    ''' running sum, with a count of 1, and Do_StaticWeight continues from here.
    ''' </summary>
    Private Sub btnOkStaticWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkStaticWeight.Click
        btnOkStaticWeight.Enabled = False : txtStaticWeight.ReadOnly = True
        iStartStaticWeightTime = GetTickCount() : fCurStaticWeight = CSng(DLED_CurWgt.Text)
        fSumStaticWeight = fCurStaticWeight : iCounterSumStaticWeight = 1 'Count Data
    End Sub
    ''' <summary>
    ''' Each call before iLimitStaticWeightTime ms have passed adds one more displayed reading. For
    ''' example, readings 10.0, 10.2 and 10.4 give 30.6 / 3, shown as "10.200".
    ''' </summary>
    Public Sub Do_StaticWeight()
        If (GetTickCount() - iStartStaticWeightTime) > iLimitStaticWeightTime Then
            txtStaticWeight.Text = (fSumStaticWeight / iCounterSumStaticWeight).ToString("0.000") : txtStaticWeight.ForeColor = Color.Blue : txtStaticWeight.BackColor = Color.Yellow
            ' Setting the start tick to 1 keeps later calls in this branch, so they rewrite the
            ' same average until a new run starts; the manual button uses 2 the same way.
            btnOkStaticWeight.Enabled = True : btnRunCalibProcess.Enabled = True : iStartStaticWeightTime = 1
        Else
            fSumStaticWeight += CSng(DLED_CurWgt.Text) : iCounterSumStaticWeight += 1 'Count Data
        End If
    End Sub
    ''' <summary>
    ''' Switches immediate results on and expects 1, then reads until RunStatistics_Test_Flag is
    ''' cleared. Reads come in as fragments that are joined into one line, whose spaces are
    ''' normalised to tabs and handed to Do_Statistics_Test_Math. Afterwards immediate results are
    ''' switched off and 0 is expected; each unexpected reply is written to the error log.
    ''' </summary>
    Public Sub Do_Statistics_Test_Process()
        Dim fMult, fMeanSingle, fCorWgt, fSumXX As Single
        Dim ik, iItems, iResult As Integer : Dim sRes, sR2, sR, sR3 As String
        Dim sModuleFunction As String = "Do_Statistics_Test_Process" : Dim bParseOK As Boolean
        ' iG counts the fragments buffered in Glob_sR, so resetting it makes the first fragment
        ' land in slot 1.
        sRes = "" : bParseOK = False : fMult = 1.0 : Do_Big_V() : fMeanSingle = 0.0 : fSumXX = 0 : iItems = 0 : fCorWgt = CSng(txtStaticWeight.Text) : iG = 0
        iResult = Do_GetResultsimmediately(True)
        If iResult <> 1 Then : sRes = "ik <> 1"
            GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
        End If : Init_Statistics() : Init_StatisticsF()
        While RunStatistics_Test_Flag
            Try
                iResult = m_CommPort.ReadCOM(500) : Delay(100)
                If iResult > 0 Then
                    ' Only the first iResult characters are kept. For example, "12.3 " followed by
                    ' "45.6" plus CR gives iG = 2, and both slots are joined once the CR arrives.
                    iG += 1 : sR = m_CommPort.InputStreamString : Glob_sR(iG) = sR.Substring(0, iResult)
                    If sR.IndexOf(vbCr) >= 0 Then
                        sR3 = ""
                        For ik = 1 To iG : sR3 = sR3 + Glob_sR(ik) : Next ik
                    Else
                        ' A fragment without CR skips the correction-factor save and Do_G_Flag for
                        ' this pass and only yields to the UI.
                        GoTo Statistics_next
                    End If
                    sR3 = sR3.Trim : Dim ii As Integer = 2
                    ' Halves runs of spaces until none remain: "1.0   2.0" becomes "1.0  2.0" and
                    ' then "1.0 2.0", so each field ends up separated by exactly one tab.
                    While True : ii = sR3.IndexOf("  ")
                        If ii < 0 Then Exit While
                        sR3 = sR3.Replace("  ", " ")
                    End While
                    sR = sR3.Replace(" ", sTab) : Do_Statistics_Test_Math(sR) : iG = 0
                Else
                    sRes = "Else: ik > 0"
                    GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
                End If
            Catch ee As System.Exception
                sR2 = ee.Message
                If sR2.IndexOf("Read Error: Timeout error") >= 0 Then
                End If
                sRes = ee.Message
                GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes) : End Try
            ' A save requested by the button is handled here between reads; the flag is cleared so
            ' each click copies the label value and sets Save_Board_Flag once.
            If SaveToBoardCorrectionFactor_flag Then
                txtCorrectionFactor.Text = LbLCorrectionFactor.Text : Save_Board_Flag = True : SaveToBoardCorrectionFactor_flag = False
            End If : Do_G_Flag(True)
Statistics_next:
            ' Lets UI events run inside the loop, which is how RunStatistics_Test_Flag and the
            ' save flag can change while it runs.
            System.Windows.Forms.Application.DoEvents()
        End While : iResult = Do_GetResultsimmediately(False) : LbLDynamicWeight.Text = "Not Ready"
        If iResult <> 0 Then
            sRes = "ik < > 0"
            GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
        End If
    End Sub

    ''' <summary>
    ''' Only raises the flag; the copy into txtCorrectionFactor happens inside the statistics loop.
    ''' </summary>
    Private Sub btnSaveToBoardCorrFactor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveToBoardCorrFactor.Click
        SaveToBoardCorrectionFactor_flag = True  'The user selected "Save to board" to save the new correction factor to the board
    End Sub
    Public Sub SaveToBoardCorrectionFactor()
        If_fParam_is_New_Then_Save_to_Board(txtCorrectionFactor, fCorrectionFactor, cWCorrectionFactor, ProgressBar1)
    End Sub
    Private Sub txtCorrectionFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorrectionFactor3.TextChanged
        Txt_box_Changed(sender, fCorrectionFactor_min, fCorrectionFactor_Max, fCorrectionFactor) 'Check limits of input value 
    End Sub

    ''' <summary>
    ''' The first click makes txtStaticWeight editable, enables calibration and renames the button
    ''' "Confirm"; a click on "Confirm" makes the box read-only again without restoring the caption.
    ''' </summary>
    Private Sub btnManualStaticWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManualStaticWeight.Click
        If btnManualStaticWeight.Text = "Confirm" Then
            ManualStaticWeight_flag = False : txtStaticWeight.ReadOnly = True
        Else
            btnManualStaticWeight.Text = "Confirm" : ManualStaticWeight_flag = True : txtStaticWeight.ReadOnly = False
            btnRunCalibProcess.Enabled = True : iStartStaticWeightTime = 2
        End If
    End Sub
    Private Sub txtSensitivity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSensitivity.TextChanged
        Txt_box_Changed(sender, fSensitivity_min, fSensitivity_Max, fSensitivity) 'Check limits of input value 
    End Sub
    ''' <summary>
    ''' Sends "G" when Do_GetResultsimmediately returns 0 or 1 and sends nothing for other results.
    ''' G_Flag is cleared only when no exception occurs, so a failed attempt is retried on the next
    ''' call.
    ''' </summary>
    Public Sub Do_G_Flag(ByVal FT As Boolean)
        Dim nResGet As Integer
        If G_Flag Then
            Try 'Get Last Dinamic Weighty
                nResGet = Do_GetResultsimmediately(FT)
                If nResGet = 0 Then
                    m_CommPort.WriteCOM("G")
                    Delay(50)
                ElseIf nResGet = 1 Then
                    m_CommPort.WriteCOM("G") : Delay(50)
                Else
                End If : G_Flag = False
            Catch ee As System.Exception
                GlobalConsts.Add_to_ErrorLogFileName(sModule & " Do_G_Flag " & ee.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Acts only in the P_Flag_P_Key state. With an empty history it shows "No data", waits 1111 ms
    ''' and drops back to P_Flag_No; otherwise it sends "P" and moves to P_Flag_P_W. If the write
    ''' throws, the state is unchanged and the next call retries.
    ''' </summary>
    Public Sub Do_P_Flag2()
        Dim sRes As String = "" : Dim sModuleFunction As String = "Do_P_Flag2"
        If P_Flag2 = P_Flag_P_Key Then 'No Data from the grapf
            If LstbxHistory.Items.Count <= 0 Then
                lblErrMessage.Text = "No data" : lblErrMessage.Visible = True : lblErrMessage.Refresh()
                Timer_counter = 0 : Delay(1111) : P_Flag2 = P_Flag_No : Exit Sub
            End If
            Try 'Get Last Dinamic Weighty
                m_CommPort.WriteCOM("P") : Delay(100) : P_Flag2 = P_Flag_P_W
            Catch ee As System.Exception
                sRes = ee.Message : GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends "w" and acts only when the reply echoes "w" with CR; other replies are ignored. A
    ''' reply that also contains READY clears the input buffer and shows 999999 on GreenYellow for 2
    ''' s, then immediate results are switched off, with Green marking the expected 0 reply.
    ''' </summary>
    Public Sub Do_Small_w()
        Dim sR2, sR3, sRes As String : Dim ik As Integer : Dim bParseOK As Boolean
        Dim sModuleFunction As String = "Do_Small_w" : sRes = "" : bParseOK = False
        Try : m_CommPort.WriteCOM("w") : Delay(150)
            ik = m_CommPort.ReadCOM(20)
            If ik > 0 Then
                sR3 = m_CommPort.InputStreamString
                If sR3.IndexOf("w" & vbCr) >= 0 Then
                    If sR3.IndexOf("READY") >= 0 Then : m_CommPort.ClearInputBuffer() : DLEDResultWeight.Text = "999999"
                        GrResultWeight.BackColor = Color.GreenYellow : GrResultWeight.Refresh() : Delay(2000)
                    Else : sRes = "sR = PW=" & sR3 : GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
                    End If
                    ik = Do_GetResultsimmediately(False)
                    If ik <> 0 Then : sRes = " ik <> 0 " : GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
                    Else : GrResultWeight.BackColor = Color.Green : GrResultWeight.Refresh()
                    End If
                Else
                End If
            Else
            End If
        Catch ee As System.Exception : sR2 = ee.Message
            If sR2.IndexOf("Read Error: Timeout error") >= 0 Then
            End If
            sRes = ee.Message
            GlobalConsts.Add_to_ErrorLogFileName(sModule & " " & sModuleFunction & " " & sRes)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses to start during an advanced run and leaves the prompt visible; otherwise sets
    ''' RunOperate_Flag and the operate status.
    ''' </summary>
    Public Sub StartOperate()
        If iCurrApplStatus = ciApplStatusAdvanced_Start Then
            lblErrMessage.Text = csErrMessageClickAdvanced_Stop : lblErrMessage.Visible = True
            Exit Sub
        End If : RunOperate_Flag = True : btnStartOperate.Text = csStopOperate : lblErrMessage.Text = "" : lblErrMessage.Visible = False
        iCurrApplStatus = ciApplStatusOperateStart
    End Sub
    Public Sub StopOperate()
        ' Also clears OKCorrectionFactor_Flag2, and clears the error label only when it holds the
        ' stop prompt, so other messages stay on screen.
        btnStartOperate.Text = csStartOperate : RunOperate_Flag = False : OKCorrectionFactor_Flag2 = False
        If lblErrMessage.Text = csClickStopOperate Then lblErrMessage.Text = ""
        iCurrApplStatus = ciApplStatusOperateStop
    End Sub
    Private Sub btnStartOperate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartOperate.Click
        If btnStartOperate.Text = csStartOperate Then
            ' An enabled save button is taken to mean parameters differ from the board, so
            ' operating is blocked until they are saved.
            If btnSaveToBoard.Enabled Then
                Show_MsgBox_Param_wereNotSavedToBoard() : Exit Sub
            End If
            StartOperate()
        Else : StopOperate()
        End If
    End Sub

    ''' <summary>
    ''' Zeroes every running total and counter, then re-reads the weight limits from their labels.
    ''' Numbers are assigned to Text properties through Visual Basic's implicit conversion, so the
    ''' total label shows pass plus fail, which is 0 at this point.
    ''' </summary>
    Private Sub Init_Total_Summery()
        fTotalWgt_result = 0.0 : fSumPassT = 0.0 : iCounterPassT = 0
        fSumFailT = 0.0 : iCounterFailT = 0 : fSumOverT = 0.0 : iCounterOverT = 0
        fSumUnderT = 0.0 : iCounterUnderT = 0 : iCounterStatmath = 0
        iCounterStatmath2 = 0 : iCounterStatmathF = 0
        fSumTotalT = 0.0 : iCounterTotalT = 0
        fMinWgtLimit_Kg = CSng(LbLMinWgtLimit_Kg.Text) : fMaxWgtLimit_Kg = CSng(LbLMaxWgtLimit_Kg.Text)
        LbLItemsPassT.Text = iCounterPassT : LbLItemsFailT.Text = iCounterFailT
        LbLItemsOverT.Text = iCounterOverT : LbLItemsUnderT.Text = iCounterUnderT
        LbLItemsTotalT.Text = iCounterPassT + iCounterFailT : LbLItemsTotalT_o.Text = LbLItemsTotalT.Text : LbLItemsFailT_o.Text = LbLItemsFailT.Text
        BtnClearTotalWeight.Enabled = False : LbLPcentPassT.Text = 0 : LbLPcentFailT.Text = 0
        LbLPcentOverT.Text = 0 : LbLPcentUnderT.Text = 0 : LbLAveragePassT.Text = 0 : LbLAverageFailT.Text = 0
        LbLAverageOverT.Text = 0 : LbLAverageUnderT.Text = 0 : LbLTotalWeight.Text = 0
        OpenStatisticsFile() : fStdDevResult = 0.0 : btnClearTotalSummery.Enabled = False
    End Sub
    ''' <summary>
    ''' Resetting both indexes to 0 together with the array leaves the history empty for the next
    ''' weight.
    ''' </summary>
    Private Sub Init_HistoryWeight()
        fHistoryWeight = Nothing : iYoungest_index = 0 : iOldest_index = 0
    End Sub

End Class
