' Loads a weighing controller's parameters from the board into this form's controls, writes
' changed values back, and keeps the active setpoint and its weight limits in step on screen.
' Read_CHW_Parameters fills each control through Read_ELRELIO_WIM_TXTBOX and then derives the
' setpoint, tare and auto-zero bounds from fMaximumLoad and f_AutoZeroMax, so Read_CHW_MaxLoad
' must run first for those bounds to match the board. SaveToBoard_CHW_Parameters passes the same
' controls through If_fParam_is_New_Then_Save_to_Board. Write_ELRELIO_WIM4 sends a command, sends
' a follow-up read, and puts the value found between the echo and "OK" into a control. Clicking a
' setpoint button or editing the active setpoint box recomputes the low and high limits as
' percentages of that setpoint.
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the maximum load through the scratch box txtWork into fMaximumLoad, formatted with the
    ''' current resolution.
    ''' </summary>
    Private Sub Read_CHW_MaxLoad()
        Read_ELRELIO_WIM_TXTBOX(cA4_MaximumLoad, txtWork, fMaximumLoad, cD4_MaximumLoad, gsCurResolutionFormat)
    End Sub

    ''' <summary>
    ''' Each read call takes a cA-prefixed constant, the control that shows the value, the variable
    ''' that receives it, a cD-prefixed constant and a display format. Integer timings use "0" and
    ''' weights use gsCurResolutionFormat.
    ''' </summary>
    Private Sub Read_CHW_Parameters()
        ' The limit unit labels copy LbLUnit, so the derived limits appear in the same unit as the
        ' weights.
        LbLMinWgtLimitUnit.Text = LbLUnit.Text
        LbLMaxWgtLimitUnit.Text = LbLUnit.Text

        ' The splash progress bar is reset and shown before the run of board reads.
        SplashForm.ProgressBar1.Value = 0
        SplashForm.ProgressBar1.Visible = True
        GrSetpoints.Text = "Setpoints defined by Inputs3,(" & LbLUnit.Text & ")"
        GrTare.Text = "Tare (" & LbLUnit.Text & ")"

        Read_ELRELIO_WIM_TXTBOX(cAOverTimeBeforeOutputOn, txtOverWgtDelay, iOverTimeBeforeOutputOn, cDOverTimeBeforeOutputOn, "0")
        Read_ELRELIO_WIM_TXTBOX(cAOverTimeBeforeOutputOff, txtOverWgtDuration, iOverTimeBeforeOutputOff, cDOverTimeBeforeOutputOff, "0")

        Read_ELRELIO_WIM_TXTBOX(cAUnderTimeBeforeOutputOn, txtUnderWgtDelay, iUnderTimeBeforeOutputOn, cDUnderTimeBeforeOutputOn, "0")
        Read_ELRELIO_WIM_TXTBOX(cAUnderTimeBeforeOutputOff, txtUnderWgtDuration, iUnderTimeBeforeOutputOff, cDUnderTimeBeforeOutputOff, "0")

        Read_ELRELIO_WIM_TXTBOX(cANormalWgtDelay, txtNormalWgtDelay, iNormalWgtDelay, cDNormalWgtDelay, "0")
        Read_ELRELIO_WIM_TXTBOX(cANormalWgtDuration, txtNormalWgtDuration, iNormalWgtDuration, cDNormalWgtDuration, "0")

        Read_ELRELIO_WIM_TXTBOX(cASetpoint1, txtSP1, fSetpoint1, cDSetpoint1, gsCurResolutionFormat)
        Read_ELRELIO_WIM_TXTBOX(cASetpoint2, txtSP2, fSetpoint2, cDSetpoint2, gsCurResolutionFormat)
        Read_ELRELIO_WIM_TXTBOX(cASetpoint3, txtSP3, fSetpoint3, cDSetpoint3, gsCurResolutionFormat)

        ' Tare is read and shown only when the card version is at least ciMinValidCardVersion.
        ' Otherwise its group is hidden, and SaveToBoard_CHW_Parameters skips tare under the same
        ' test.
        If iCard_version1000 >= ciMinValidCardVersion Then
            Read_ELRELIO_WIM_TXTBOX(cATare, txtTare, fTare, cDTare, gsCurResolutionFormat)
            ' When the tare box is yellow after the read and the value, rounded to a whole number,
            ' equals the cDTare text, the box is set to "0" and passed straight to the save
            ' routine.
            If Me.txtTare.BackColor.Equals(Color.Yellow) Then
                If fTare.ToString("0") = cDTare Then
                    txtTare.Text = "0"
                    If_fParam_is_New_Then_Save_to_Board(Me.txtTare, fTare, cWTare, Me.ProgressBar1)
                End If
            End If
            GrTare.Visible = True
        Else
            GrTare.Visible = False
        End If

        Read_ELRELIO_WIM_TXTBOX(cASetpoint_Index, txtSetPoint_index, iSetpoint_Index, cDSetpoint_Index, "0")
        ' Only indexes 1 to 3 are kept. Any other value, for example 0 or 7, becomes 1 and is
        ' shown in the box.
        If iSetpoint_Index < 1 Or iSetpoint_Index > 3 Then
            iSetpoint_Index = "1"
            txtSetPoint_index.Text = iSetpoint_Index
        End If

        Read_ELRELIO_WIM_TXTBOX(cAVolumeItems, txtVolumeItems, iVolumeItems, cDVolumeItems, "0")
        ' iMaxItemsLast keeps the volume-items count as it was read.
        iMaxItemsLast = iVolumeItems

        Read_ELRELIO_WIM_TXTBOX(cAFailLimit, TxtFailLimit, fFailLimit, cDFailLimit, "0.0")

        Read_ELRELIO_WIM_TXTBOX(cASensorPolarityIndex, TxtSensorPolarityIndex, iSensorPolarityIndex, cDSensorPolarityIndex, "0")
        ' Only "0" and "1" select a polarity button. Any other text leaves both buttons as they
        ' were.
        Select Case TxtSensorPolarityIndex.Text
            Case "0"
                RBNormalyClose.Checked = True
                Select_SensorPolarity(RBNormalyClose)
            Case "1"
                RBNormalyOpen.Checked = True
                Select_SensorPolarity(RBNormalyOpen)
        End Select

        Read_ELRELIO_WIM_TXTBOX(cAMinWgtLimit_P, txtMinWgtLimit_P, fMinWgtLimit_P, cDMinWgtLimit_P, "0.0")
        Read_ELRELIO_WIM_TXTBOX(cAMaxWgtLimit_P, txtMaxWgtLimit_P, fMaxWgtLimit_P, cDMaxWgtLimit_P, "0.0")

        Read_ELRELIO_WIM_TXTBOX(cAOneOR_TwoRejects, txtOneOrTowRejects, iOneOR_TwoRejects, cDOneOR_TwoRejects, "0")
        ' Only "1" selects one reject. Any other value, including "0", shows the two-rejects
        ' layout. Setting Checked raises RBOneReject_CheckedChanged when the state changes, and
        ' the line after the If keeps RBTwoReject the opposite of RBOneReject.
        If txtOneOrTowRejects.Text = "1" Then
            RBOneReject.Checked = True
        Else
            RBOneReject.Checked = False
            Show_Two_Rejects_Interface()
        End If
        RBTwoReject.Checked = Not RBOneReject.Checked
        SetBackcolorForRBReject()

        ' The checkbox read keeps a board copy and a PC copy of the value, which the save routine
        ' compares.
        Read_ELRELIO_WIM_CHK(cA_modeStartsByReSet, ChkmodeStartsByReSet, iModeStartsByReSet_BRD, iModeStartsByReSet_PC, cD_modeStartsByReSet, Me)
        Read_ELRELIO_WIM_TXTBOX(cAOnScaleTime, txtOnScaleTime, fOnScaleTime, cDOnScaleTime, "0")
        Read_ELRELIO_WIM_TXTBOX(cAPreSensorIgnoreTime, txtPreSensorIgnoreTime, fPreSensorIgnoreTime, cDPreSensorIgnoreTime, "0")
        Read_ELRELIO_WIM_TXTBOX(cASensorTimeout, txtSensorTimeout, fSensorTimeout, cDSensorTimeout, "0")

        Read_ELRELIO_WIM_TXTBOX(cACorrectionFactor, txtCorrectionFactor, fCorrectionFactor, cDCorrectionFactor, "0.0000")
        ' fBoardCorrFactor keeps the correction factor as read, apart from later edits to
        ' fCorrectionFactor.
        fBoardCorrFactor = fCorrectionFactor

        Read_ELRELIO_WIM_TXTBOX(cASensitivity, txtSensitivity, fSensitivity, cDSensitivity, "0.0")
        Read_ELRELIO_WIM_TXTBOX(cABufferSize, txtBufferSize, fBufferSize, cDBufferSize, "0")

        Read_ELRELIO_WIM_TXTBOX(cASensorEndDelay, TxtSensorEndDelay, fSensorEndDelay, cDSensorEndDelay, "0")

        Read_ELRELIO_WIM_TXTBOX(cAShow_Reliability_Estimate, txtShow_Reliability_Estimate, iShow_Reliability_Estimate, cDShow_Reliability_Estimate, "0")
        ' After each load this parameter's box is forced to "0" and handed to the save routine.
        txtShow_Reliability_Estimate.Text = "0"
        If_fParam_is_New_Then_Save_to_Board(Me.txtShow_Reliability_Estimate, iShow_Reliability_Estimate, cWShow_Reliability_Estimate, Me.ProgressBar1)

        Init_HI_LO_Limits_For_Graph(True)

        Me.RB_SP1_is_Active.BackColor = SystemColors.Control
        Me.RB_SP2_is_Active.BackColor = SystemColors.Control
        Me.RB_SP3_is_Active.BackColor = SystemColors.Control

        ' Every upper bound is the maximum load, and the auto-zero lower bound is its negative.
        ' For example, a maximum load of 60 gives setpoint bounds up to 60 and an auto-zero
        ' minimum bound of -60.
        fSetpoint1_Max = fMaximumLoad
        fSetpoint2_Max = fMaximumLoad
        fSetpoint3_Max = fMaximumLoad
        fStaticWeightCalib_Max = fMaximumLoad
        fTare_Max = fMaximumLoad
        f_AutoZeroMax_Max = fMaximumLoad
        f_AutoZeroMin_Min = -fMaximumLoad

        ' The setpoint lower bounds equal f_AutoZeroMax. The setpoint TextChanged handlers pass
        ' these bounds to Txt_box_Changed.
        fSetpoint1_min = f_AutoZeroMax
        fSetpoint2_min = f_AutoZeroMax
        fSetpoint3_min = f_AutoZeroMax
        fStaticWeightCalib_Min = f_AutoZeroMax
    End Sub

    ''' <summary>
    ''' The material name is saved first, then each parameter, then the application name, and then
    ''' the general tab is refreshed. An exception stops the sequence and shows a message box;
    ''' values sent before the failure stay sent.
    ''' </summary>
    Private Sub SaveToBoard_CHW_Parameters()
        Try
            Save_Material_Name()
            If_fParam_is_New_Then_Save_to_Board(txtSP1, fSetpoint1, cWSetpoint1, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtSP2, fSetpoint2, cWSetpoint2, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtSP3, fSetpoint3, cWSetpoint3, ProgressBar1)
            If iCard_version1000 >= ciMinValidCardVersion Then
                If_fParam_is_New_Then_Save_to_Board(Me.txtTare, fTare, cWTare, Me.ProgressBar1)
            End If
            If_fParam_is_New_Then_Save_to_Board(txtSetPoint_index, iSetpoint_Index, cWSetpoint_Index, ProgressBar1)

            If_fParam_is_New_Then_Save_to_Board(txtMinWgtLimit_P, fMinWgtLimit_P, cWMinWgtLimit_P, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtMaxWgtLimit_P, fMaxWgtLimit_P, cWMaxWgtLimit_P, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtOneOrTowRejects, iOneOR_TwoRejects, cWOneOR_TwoRejects, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtUnderWgtDelay, iUnderTimeBeforeOutputOn, cWUnderTimeBeforeOutputOn, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtUnderWgtDuration, iUnderTimeBeforeOutputOff, cWUnderTimeBeforeOutputOff, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtNormalWgtDelay, iNormalWgtDelay, cWNormalWgtDelay, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtNormalWgtDuration, iNormalWgtDuration, cWNormalWgtDuration, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtOverWgtDelay, iOverTimeBeforeOutputOn, cWOverTimeBeforeOutputOn, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtOverWgtDuration, iOverTimeBeforeOutputOff, cWOverTimeBeforeOutputOff, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtOnScaleTime, fOnScaleTime, cWOnScaleTime, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtPreSensorIgnoreTime, fPreSensorIgnoreTime, cWPreSensorIgnoreTime, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtSensorTimeout, fSensorTimeout, cWSensorTimeout, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtVolumeItems, iVolumeItems, cWVolumeItems, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(TxtFailLimit, fFailLimit, cWFailLimit, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtCorrectionFactor, fCorrectionFactor, cWCorrectionFactor, ProgressBar1)

            If_fParam_is_New_Then_Save_to_Board(txtSensitivity, fSensitivity, cWSensitivity, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(txtBufferSize, fBufferSize, cWBufferSize, ProgressBar1)

            If_fParam_is_New_Then_Save_to_Board(Me.TxtSensorEndDelay, fSensorEndDelay, cWSensorEndDelay, Me.ProgressBar1)
            ' While the checkbox still has the default back colour, the board copy is forced to 1
            ' minus the PC copy, so the comparison below differs and the value is sent. For
            ' example, PC 1 gives board 0, so txtWork gets "1" and the flag entry for
            ' cA_modeStartsByReSet is set to 1.
            If ChkmodeStartsByReSet.BackColor.Equals(cDefaultValueBackColor) Then iModeStartsByReSet_BRD = 1 - iModeStartsByReSet_PC
            If iModeStartsByReSet_PC <> iModeStartsByReSet_BRD Then
                txtWork.Text = iModeStartsByReSet_PC.ToString
                ChkmodeStartsByReSet.BackColor = Color.Green
                If_fParam_is_New_Then_Save_to_Board(txtWork, iModeStartsByReSet_BRD, cW_modeStartsByReSet, ProgressBar1)
                bReadAfterSave_Flag(cA_modeStartsByReSet) = 1
            End If
            ' A light-grey polarity box turns both polarity buttons green before the polarity
            ' value is passed to the save routine.
            If TxtSensorPolarityIndex.BackColor.Equals(Color.LightGray) Then
                RBNormalyOpen.BackColor = Color.Green
                RBNormalyClose.BackColor = Color.Green
            End If
            If_fParam_is_New_Then_Save_to_Board(TxtSensorPolarityIndex, iSensorPolarityIndex, cWSensorPolarityIndex, ProgressBar1)
            If_fParam_is_New_Then_Save_to_Board(Me.txtShow_Reliability_Estimate, iShow_Reliability_Estimate, cWShow_Reliability_Estimate, Me.ProgressBar1)

            SaveToFile_Appl_Name()
            Tab_General_Click()

        Catch ex As Exception
            MessageBox.Show("Error saving: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The command is split at its first carriage return. For "WABC" &amp; Cr &amp; "RXYZ" the
    ''' index is 4, the expected echo is "ABC", the part sent first is "WABC" &amp; Cr, and the read
    ''' request is "RXYZ".
    ''' </summary>
    Sub Write_ELRELIO_WIM4(ByVal W_command As String, ByVal txtControl As Control, ByVal sResponseFormat As String, ByRef sResponse As String)
        Try
            Dim icmdSize As Integer
            Dim iEchoLen As Integer
            Dim sValue As String
            Dim Reapeat_no As Integer = 0
            Dim sCMD_New As String
            Dim rResponseIndex As Integer = 0
            Dim sRR_Read As String
            Dim sCMD_to_Resp As String

            icmdSize = W_command.IndexOf(ControlChars.Cr)
            If icmdSize >= 1 Then
                sCMD_to_Resp = W_command.Substring(1, icmdSize - 1)
                sCMD_New = W_command.Substring(0, icmdSize + 1)
                sRR_Read = W_command.Substring(icmdSize + 1)
            End If

            ' The full command length plus one is passed as the size to both the send call and the
            ' read call.
            icmdSize = W_command.Length + 1
            ' The reply is cut at its first carriage return. A reply with no carriage return after
            ' position 0 is retried until five attempts have been made, and every other path
            ' leaves after one pass. A matching echo replaces sCMD_New with the echo, without its
            ' carriage return.
            Do
                If Get_Response_From_ELRELIO(sCMD_New, icmdSize, sResponse) Then
                    rResponseIndex = sResponse.IndexOf(ControlChars.Cr)
                    If rResponseIndex >= 1 Then
                        sResponse = sResponse.Substring(0, rResponseIndex)
                    Else
                        Reapeat_no = Reapeat_no + 1
                        If Reapeat_no < 5 Then Continue Do
                    End If
                    If sResponse = sCMD_to_Resp Then
                        sCMD_New = sResponse
                    Else
                    End If
                End If
                Exit Do
            Loop
            ' The local decimal symbol in the read request becomes "." so the board gets a point.
            ' This is skipped when the symbol appears only at position 0.
            If DecSym <> "." Then
                If sRR_Read.IndexOf(DecSym) > 0 Then
                    sRR_Read = sRR_Read.Replace(DecSym, ".")
                End If
            End If
            If Get_Response_From_ELRELIO_RR(sRR_Read, icmdSize, sResponse) Then

            End If

            ' The value is the text between the echo and "OK". For "ABC" & Cr & "12.5" & Cr &
            ' "OK", "OK" is at 9 and the echo length is 3, so Substring(4, 4) gives "12.5". A
            ' numeric value is reformatted with sResponseFormat; otherwise the raw text is shown.
            ' If "OK" is missing or at index 2 or lower, the control is left unchanged.
            sResponse = sCMD_New & ControlChars.Cr & sResponse
            sValue = sResponse
            icmdSize = sResponse.Length
            iEchoLen = sCMD_to_Resp.Length
            icmdSize = sValue.IndexOf("OK")
            If icmdSize > 2 Then
                sValue = sValue.Substring(iEchoLen + 1, icmdSize - iEchoLen - 2)

                If IsNumeric2(sValue) Then
                    txtControl.Text = Convert.ToSingle(sValue).ToString(sResponseFormat)
                Else
                    txtControl.Text = sValue
                End If
            End If
        Catch ex As Exception
            ' Any exception in the exchange ends in DoStop.
            DoStop()
        End Try

    End Sub

    Private Sub txtHiLimit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Checks the edit against the percent-limit bounds and then refreshes the setpoint
        ' tooltip.
        Txt_box_Changed(sender, f_Limit_in_procent_Min, f_Limit_in_procent_Max, f_Limit_in_procent)
        Do_Setpoint_toolTip()
    End Sub

    Private Sub RBOneReject_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBOneReject.CheckedChanged
        If RBOneReject.Checked Then
            Show_One_Reject_Interface()
        Else
            Show_Two_Rejects_Interface()
        End If
    End Sub

    ''' <summary>
    ''' The one-reject layout hides the over-weight timing group and relabels the under group as out
    ''' of range on Output1. Writing 1 here, or 2 in the two-rejects layout, puts the choice in the
    ''' box that the save routine sends.
    ''' </summary>
    Private Sub Show_One_Reject_Interface()
        GrOutputsTimingOver.Visible = False
        GrOutputsTimingUnder.Text = "Out of Range (Output1)"
        txtOneOrTowRejects.Text = 1
    End Sub

    Private Sub Show_Two_Rejects_Interface()
        GrOutputsTimingOver.Visible = True
        GrOutputsTimingUnder.Text = "Under (Output1)"
        txtOneOrTowRejects.Text = 2
    End Sub

    ''' <summary>
    ''' The index comes from the clicked button's Tag; only tags 1 to 3 match a case in
    ''' Select_Start_Setpoint_2. A non-numeric tag makes CInt throw.
    ''' </summary>
    Private Sub Select_Start_Setpoint(ByVal sender As Object)
        Dim iIndex As Integer = CInt(sender.tag)
        iSP_Active_Index = iIndex
        txtActiveSP.Tag = iIndex
        txtSetPoint_index.Text = CStr(iIndex)
        Select_Start_Setpoint_2(iIndex)
        SetBackcolorForSP_Index()
    End Sub

    ''' <summary>
    ''' All three buttons are reset to the control colour, then the chosen one is highlighted and
    ''' checked and its setpoint text is copied to txtActiveSP. If that setpoint text is not
    ''' numeric, the method returns before the limits are recomputed and before Are_data_changed. An
    ''' index outside 1 to 3 leaves f1 at 0, so both limits become 0.
    ''' </summary>
    Private Sub Select_Start_Setpoint_2(ByVal Index As Integer)
        iSP_Active_Index = Index
        txtActiveSP.Tag = Index
        txtSetPoint_index.Text = CStr(Index)
        Me.RB_SP1_is_Active.BackColor = SystemColors.Control
        Me.RB_SP2_is_Active.BackColor = SystemColors.Control
        Me.RB_SP3_is_Active.BackColor = SystemColors.Control
        SetBackcolorForSP_Index()
        Me.RB_SP1_is_Active.Refresh()
        Me.RB_SP2_is_Active.Refresh()
        Me.RB_SP3_is_Active.Refresh()

        toolTip1.SetToolTip(LbLMinWgtLimit_Kg, "Low Limit weight: The lowest valid limit for SP" & CStr(Index))
        toolTip1.SetToolTip(LbLMaxWgtLimit_Kg, "High Limit weight: The highest valid limit for SP" & CStr(Index))

        Dim f1 As Single
        Select Case Index
            Case 1
                If IsNumeric2(Me.txtSP1.Text) Then
                    f1 = Convert.ToSingle(Me.txtSP1.Text)
                    txtActiveSP.Text = Me.txtSP1.Text
                    Me.RB_SP1_is_Active.BackColor = ActiveSP_BackColor
                    Me.RB_SP1_is_Active.Refresh()
                    RB_SP1_is_Active.Checked = True
                Else
                    Exit Sub
                End If
            Case 2
                If IsNumeric2(Me.txtSP2.Text) Then
                    f1 = Convert.ToSingle(Me.txtSP2.Text)
                    txtActiveSP.Text = Me.txtSP2.Text
                    Me.RB_SP2_is_Active.BackColor = ActiveSP_BackColor
                    Me.RB_SP2_is_Active.Refresh()
                    RB_SP2_is_Active.Checked = True
                Else
                    Exit Sub
                End If
            Case 3
                If IsNumeric2(Me.txtSP3.Text) Then
                    f1 = Convert.ToSingle(Me.txtSP3.Text)
                    txtActiveSP.Text = Me.txtSP3.Text
                    Me.RB_SP3_is_Active.BackColor = ActiveSP_BackColor
                    Me.RB_SP3_is_Active.Refresh()
                    RB_SP3_is_Active.Checked = True
                Else
                    Exit Sub
                End If
        End Select
        Do_SetpointsLimits(f1)
        Are_data_changed(1)
    End Sub

    Private Sub RB_SP1_is_Active_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SP1_is_Active.Click
        Select_Start_Setpoint(sender)
    End Sub

    Private Sub RB_SP2_is_Active_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SP2_is_Active.Click
        Select_Start_Setpoint(sender)
    End Sub

    Private Sub RB_SP3_is_Active_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SP3_is_Active.Click
        Select_Start_Setpoint(sender)
    End Sub

    ''' <summary>
    ''' Edits are ignored until Activated_form_Flag is set. A tag within cASetpoint1 to cASetpoint3
    ''' is reduced by 500 before it is compared with iSP_Active_Index, and only the active
    ''' setpoint's box updates the limits.
    ''' </summary>
    Private Sub Do_Obj_SetpointsLimits(ByVal objSP As Object)
        If Not Activated_form_Flag Then Exit Sub
        Dim fSP As Single
        If Not IsNumeric2(objSP.text) Then Exit Sub
        Dim Index As Integer = CInt(objSP.Tag)
        If Index < cASetpoint1 Or Index > cASetpoint3 Then
        Else
            Index = Index - 500
        End If
        If Index <> iSP_Active_Index Then Exit Sub
        fSP = Convert.ToSingle(objSP.text)
        txtActiveSP.Text = objSP.Text
        Do_SetpointsLimits(fSP)
        Are_data_changed(1)
    End Sub

    ''' <summary>
    ''' Each limit is percent times setpoint divided by 100. For example, setpoint 50 with low 90
    ''' and high 110 gives 45 and 55, formatted with the current resolution. A non-numeric percent
    ''' box leaves that label unchanged.
    ''' </summary>
    Private Sub Do_SetpointsLimits(ByVal fSP As Single)
        Dim f1 As Single
        ' Low Limit weight
        If IsNumeric2(Me.txtMinWgtLimit_P.Text) Then
            f1 = Convert.ToSingle(Me.txtMinWgtLimit_P.Text)
            Me.LbLMinWgtLimit_Kg.Text = (0.01 * f1 * fSP).ToString(gsCurResolutionFormat)
            Me.LbLMinWgtLimit_Kg.BackColor = Color.Yellow
            Me.LbLMinWgtLimit_Kg.Refresh()
        End If
        ' High Limit Weight
        If IsNumeric2(Me.txtMaxWgtLimit_P.Text) Then
            f1 = Convert.ToSingle(Me.txtMaxWgtLimit_P.Text)
            Me.LbLMaxWgtLimit_Kg.Text = (0.01 * f1 * fSP).ToString(gsCurResolutionFormat)
            Me.LbLMaxWgtLimit_Kg.BackColor = Color.Yellow
            Me.LbLMaxWgtLimit_Kg.Refresh()
        End If
        ' The 200 ms delay and DoEvents keep the yellow highlight visible and repainted before the
        ' labels turn white again.
        Delay(200)
        Application.DoEvents()
        Me.LbLMinWgtLimit_Kg.BackColor = Color.White
        Me.LbLMaxWgtLimit_Kg.BackColor = Color.White
        ' The stored limits are parsed back from the formatted label text, so they carry its
        ' resolution rounding when the graph limits are set.
        fMinWgtLimit_Kg = LbLMinWgtLimit_Kg.Text
        fMaxWgtLimit_Kg = LbLMaxWgtLimit_Kg.Text
        Init_HI_LO_Limits_For_Graph(False)
    End Sub

    ''' <summary>
    ''' Each setpoint edit is checked against its own bounds, updates the limits only if it is the
    ''' active setpoint, and then runs the resolution test.
    ''' </summary>
    Private Sub txtSP1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP1.TextChanged
        Txt_box_Changed(sender, fSetpoint1_min, fSetpoint1_Max, fSetpoint1)
        Do_Obj_SetpointsLimits(sender)
        Do_Weight_Resolution_Test(sender)
    End Sub

    Private Sub txtSP2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP2.TextChanged
        Txt_box_Changed(sender, fSetpoint2_min, fSetpoint2_Max, fSetpoint2)
        Do_Obj_SetpointsLimits(sender)
        Do_Weight_Resolution_Test(sender)
    End Sub

    Private Sub txtSP3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP3.TextChanged
        Txt_box_Changed(sender, fSetpoint3_min, fSetpoint3_Max, fSetpoint3)
        Do_Obj_SetpointsLimits(sender)
        Do_Weight_Resolution_Test(sender)
    End Sub

End Class
