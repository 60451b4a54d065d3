Imports NineRays.Win.Widgets

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Sets the layout and starting values of the parameter controls: the setpoint, weight-limit,
    ''' output-timing, scale-timing, summary-limit and averaging groups, and then the General tab.
    ''' Every field it touches must already hold a control instance before it runs, or the first
    ''' property access throws a NullReferenceException. It nests controls by adding children to
    ''' group boxes, and each child's Location is then measured from its parent's corner rather than
    ''' from the form. Radio buttons that share a container act as one exclusive choice, and each
    ''' group has one button checked by default. Several hidden, Info-coloured text boxes and unit
    ''' labels are placed beside the visible inputs. DebuggerStepThrough makes the debugger step
    ''' over this method instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeParameterTabs()

        ' Starts hidden, with a placeholder word as its text, so nothing of it shows until Visible
        ' is set to True.
        Me.LbLOperator_parameters_Info.Size = New System.Drawing.Size(288, 72)
        Me.LbLOperator_parameters_Info.TabIndex = 167
        Me.LbLOperator_parameters_Info.Text = "Operator_parameters_Info"
        Me.LbLOperator_parameters_Info.Visible = False
        ' Outer panel with an ActiveBorder background; its two inner groups use
        ' SystemColors.Control, so they stand out from it as separate boxes.
        Me.GrScaleTimingLastSumLimits.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GrScaleTimingLastSumLimits.Controls.Add(Me.GrLastSummaryLimits)
        Me.GrScaleTimingLastSumLimits.Controls.Add(Me.txtSensitivity2)
        Me.GrScaleTimingLastSumLimits.Controls.Add(Me.LbLSensitivity)
        Me.GrScaleTimingLastSumLimits.Controls.Add(Me.GrScaleTiming)
        ' Shares Y 148 with the outputs-timing group and the averaging group, so the three panels
        ' line up in one row. The outputs group ends at 15 + 453 = 468, leaving an 8-pixel gap
        ' before this panel; this panel ends at 476 + 202 = 678, and averaging starts at 686,
        ' again 8 pixels later.
        Me.GrScaleTimingLastSumLimits.Location = New System.Drawing.Point(476, 148)
        Me.GrScaleTimingLastSumLimits.Name = "GrScaleTimingLastSumLimits"
        Me.GrScaleTimingLastSumLimits.Size = New System.Drawing.Size(202, 184)
        Me.GrScaleTimingLastSumLimits.TabIndex = 6
        Me.GrScaleTimingLastSumLimits.TabStop = False
        Me.GrLastSummaryLimits.BackColor = System.Drawing.SystemColors.Control
        Me.GrLastSummaryLimits.Controls.Add(Me.LbLVolumeItems)
        Me.GrLastSummaryLimits.Controls.Add(Me.LblUnitFailLimit)
        Me.GrLastSummaryLimits.Controls.Add(Me.Label13)
        Me.GrLastSummaryLimits.Controls.Add(Me.TxtFailLimit)
        Me.GrLastSummaryLimits.Controls.Add(Me.txtVolumeItems)
        Me.GrLastSummaryLimits.Controls.Add(Me.LbLFailLimit)
        ' Placed under the scale-timing group, which spans Y 10 to 10 + 90 = 100, so a 5-pixel gap
        ' separates the two stacked boxes.
        Me.GrLastSummaryLimits.Location = New System.Drawing.Point(10, 105)
        Me.GrLastSummaryLimits.Name = "GrLastSummaryLimits"
        Me.GrLastSummaryLimits.Size = New System.Drawing.Size(182, 70)
        Me.GrLastSummaryLimits.TabIndex = 2
        Me.GrLastSummaryLimits.TabStop = False
        Me.GrLastSummaryLimits.Text = "Last Summary Limits"
        ' Layout grid of this group: captions sit at X 11, input boxes at X 68 and unit labels at
        ' X 109, with rows at Y 18 (volume) and Y 43 (fail limit).
        Me.LbLVolumeItems.Location = New System.Drawing.Point(11, 18)
        Me.LbLVolumeItems.Name = "LbLVolumeItems"
        Me.LbLVolumeItems.Size = New System.Drawing.Size(55, 18)
        Me.LbLVolumeItems.TabIndex = 3
        Me.LbLVolumeItems.Text = "Volume:"
        Me.LbLVolumeItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblUnitFailLimit.Location = New System.Drawing.Point(109, 43)
        Me.LblUnitFailLimit.Name = "LblUnitFailLimit"
        Me.LblUnitFailLimit.Size = New System.Drawing.Size(27, 18)
        Me.LblUnitFailLimit.TabIndex = 7
        Me.LblUnitFailLimit.Text = "%"
        Me.Label13.Location = New System.Drawing.Point(109, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 18)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Items"
        ' Starts at 15, read with the "%" unit label that sits on the same row at Y 43.
        Me.TxtFailLimit.Location = New System.Drawing.Point(68, 43)
        Me.TxtFailLimit.Name = "TxtFailLimit"
        Me.TxtFailLimit.Size = New System.Drawing.Size(32, 20)
        Me.TxtFailLimit.TabIndex = 4
        Me.TxtFailLimit.Text = "15"
        ' TabIndex 0 gives this box first focus in the group, and the fail-limit box (TabIndex 4)
        ' comes next. Labels do not take focus, so their TabIndex values play no part in this
        ' order.
        Me.txtVolumeItems.Location = New System.Drawing.Point(68, 18)
        Me.txtVolumeItems.Name = "txtVolumeItems"
        Me.txtVolumeItems.Size = New System.Drawing.Size(32, 20)
        Me.txtVolumeItems.TabIndex = 0
        Me.txtVolumeItems.Text = "100"
        Me.LbLFailLimit.Location = New System.Drawing.Point(11, 43)
        Me.LbLFailLimit.Name = "LbLFailLimit"
        Me.LbLFailLimit.Size = New System.Drawing.Size(55, 18)
        Me.LbLFailLimit.TabIndex = 5
        Me.LbLFailLimit.Text = "Fail Limit:"
        Me.LbLFailLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Its starting text comes from cDSensitivity, the same constant used by txtSensitivity in
        ' the averaging group, so both boxes begin with the same value.
        Me.txtSensitivity2.Location = New System.Drawing.Point(228, 118)
        Me.txtSensitivity2.Name = "txtSensitivity2"
        Me.txtSensitivity2.Size = New System.Drawing.Size(32, 20)
        Me.txtSensitivity2.TabIndex = 14
        Me.txtSensitivity2.Text = cDSensitivity
        ' Hidden caption for the sensitivity box, so its position has no visible effect unless
        ' Visible is turned on.
        Me.LbLSensitivity.Location = New System.Drawing.Point(158, 168)
        Me.LbLSensitivity.Name = "LbLSensitivity"
        Me.LbLSensitivity.Size = New System.Drawing.Size(88, 15)
        Me.LbLSensitivity.TabIndex = 15
        Me.LbLSensitivity.Text = "Sensitivity :"
        Me.LbLSensitivity.Visible = False
        ' Three timing rows, each a right-side input box with a caption to its left: time on scale
        ' at Y 17, pre-sensor ignore time at Y 42 and sensor timeout at Y 64. The caption says the
        ' values are in milliseconds.
        Me.GrScaleTiming.BackColor = System.Drawing.SystemColors.Control
        Me.GrScaleTiming.Controls.Add(Me.txtSensorTimeout)
        Me.GrScaleTiming.Controls.Add(Me.LbLSensorTimeout)
        Me.GrScaleTiming.Controls.Add(Me.txtOnScaleTime)
        Me.GrScaleTiming.Controls.Add(Me.txtPreSensorIgnoreTime)
        Me.GrScaleTiming.Controls.Add(Me.LbLOnScaleTime)
        Me.GrScaleTiming.Controls.Add(Me.LbLPreSensorIgnoreTime)
        Me.GrScaleTiming.Location = New System.Drawing.Point(10, 10)
        Me.GrScaleTiming.Name = "GrScaleTiming"
        Me.GrScaleTiming.Size = New System.Drawing.Size(182, 90)
        Me.GrScaleTiming.TabIndex = 1
        Me.GrScaleTiming.TabStop = False
        Me.GrScaleTiming.Text = "Scale Timing (ms)"
        Me.txtSensorTimeout.Location = New System.Drawing.Point(99, 64)
        Me.txtSensorTimeout.Name = "txtSensorTimeout"
        Me.txtSensorTimeout.Size = New System.Drawing.Size(43, 20)
        Me.txtSensorTimeout.TabIndex = 6
        ' Starts from cDBufferSize, the same constant that fills txtBufferSize, so a change to
        ' that constant changes both starting values.
        Me.txtSensorTimeout.Text = cDBufferSize
        Me.LbLSensorTimeout.Location = New System.Drawing.Point(9, 68)
        Me.LbLSensorTimeout.Name = "LbLSensorTimeout"
        Me.LbLSensorTimeout.Size = New System.Drawing.Size(91, 15)
        Me.LbLSensorTimeout.TabIndex = 7
        Me.LbLSensorTimeout.Text = "Sensor Timeout :"
        ' Focus order in this group follows TabIndex, not screen position: the pre-sensor box (0)
        ' comes first, then this box (4) on the top row, then the sensor-timeout box (6).
        Me.txtOnScaleTime.Location = New System.Drawing.Point(99, 17)
        Me.txtOnScaleTime.Name = "txtOnScaleTime"
        Me.txtOnScaleTime.Size = New System.Drawing.Size(43, 20)
        Me.txtOnScaleTime.TabIndex = 4
        Me.txtOnScaleTime.Text = "250"
        ' Placed at X 135 instead of 99 to leave room for its wider caption, which is 128 pixels
        ' against 80 and 91 for the other two.
        Me.txtPreSensorIgnoreTime.Location = New System.Drawing.Point(135, 42)
        Me.txtPreSensorIgnoreTime.Name = "txtPreSensorIgnoreTime"
        Me.txtPreSensorIgnoreTime.Size = New System.Drawing.Size(38, 20)
        Me.txtPreSensorIgnoreTime.TabIndex = 0
        Me.txtPreSensorIgnoreTime.Text = "250"
        Me.LbLOnScaleTime.Location = New System.Drawing.Point(16, 22)
        Me.LbLOnScaleTime.Name = "LbLOnScaleTime"
        Me.LbLOnScaleTime.Size = New System.Drawing.Size(80, 16)
        Me.LbLOnScaleTime.TabIndex = 5
        Me.LbLOnScaleTime.Text = "Time on Scale:"
        Me.LbLOnScaleTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLPreSensorIgnoreTime.Location = New System.Drawing.Point(12, 45)
        Me.LbLPreSensorIgnoreTime.Name = "LbLPreSensorIgnoreTime"
        Me.LbLPreSensorIgnoreTime.Size = New System.Drawing.Size(128, 14)
        Me.LbLPreSensorIgnoreTime.TabIndex = 3
        Me.LbLPreSensorIgnoreTime.Text = "Pre-Sensor Ignore Time:"
        Me.LbLPreSensorIgnoreTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Holds three equal output subgroups in one row: out of range at X 10, in range at X 170
        ' and over at X 319. Above them are the one/two reject radio pair and a hidden value box.
        ' Each subgroup has a Delay box at Y 16 and a Duration box at Y 44, all starting at 250
        ' ms.
        Me.GrOutputsTiming.BackColor = System.Drawing.SystemColors.ControlDark
        ' Children are added in the order normal, over, two-reject, one-reject, under, hidden box.
        ' In WinForms an earlier entry in Controls sits higher in z-order, and that matters only
        ' where bounds overlap.
        Me.GrOutputsTiming.Controls.Add(Me.GrOutputsTimingNormal)
        Me.GrOutputsTiming.Controls.Add(Me.GrOutputsTimingOver)
        Me.GrOutputsTiming.Controls.Add(Me.RBTwoReject)
        Me.GrOutputsTiming.Controls.Add(Me.RBOneReject)
        Me.GrOutputsTiming.Controls.Add(Me.GrOutputsTimingUnder)
        Me.GrOutputsTiming.Controls.Add(Me.txtOneOrTowRejects)
        Me.GrOutputsTiming.Location = New System.Drawing.Point(15, 148)
        Me.GrOutputsTiming.Name = "GrOutputsTiming"
        Me.GrOutputsTiming.Size = New System.Drawing.Size(453, 115)
        Me.GrOutputsTiming.TabIndex = 5
        Me.GrOutputsTiming.TabStop = False
        Me.GrOutputsTiming.Text = "Outputs Timing ( ms)"
        ' In-range subgroup, captioned as driving Output2. It spans X 170 to 296, between the
        ' out-of-range box ending at 148 and the over box starting at 319.
        Me.GrOutputsTimingNormal.BackColor = System.Drawing.SystemColors.Control
        Me.GrOutputsTimingNormal.Controls.Add(Me.txtNormalWgtDuration)
        Me.GrOutputsTimingNormal.Controls.Add(Me.txtNormalWgtDelay)
        Me.GrOutputsTimingNormal.Controls.Add(Me.LbLNormalWgtDuration)
        Me.GrOutputsTimingNormal.Controls.Add(Me.LbLNormalWgtDelay)
        Me.GrOutputsTimingNormal.Location = New System.Drawing.Point(170, 36)
        Me.GrOutputsTimingNormal.Name = "GrOutputsTimingNormal"
        Me.GrOutputsTimingNormal.Size = New System.Drawing.Size(126, 72)
        Me.GrOutputsTimingNormal.TabIndex = 13
        Me.GrOutputsTimingNormal.TabStop = False
        Me.GrOutputsTimingNormal.Text = "In Range  (Output2)"
        ' In each subgroup the Delay box has TabIndex 0 and the Duration box TabIndex 4, so focus
        ' goes to the delay before the duration.
        Me.txtNormalWgtDuration.Location = New System.Drawing.Point(64, 44)
        Me.txtNormalWgtDuration.Name = "txtNormalWgtDuration"
        Me.txtNormalWgtDuration.Size = New System.Drawing.Size(37, 20)
        Me.txtNormalWgtDuration.TabIndex = 4
        Me.txtNormalWgtDuration.Text = "250"
        Me.txtNormalWgtDelay.Location = New System.Drawing.Point(64, 16)
        Me.txtNormalWgtDelay.Name = "txtNormalWgtDelay"
        Me.txtNormalWgtDelay.Size = New System.Drawing.Size(38, 20)
        Me.txtNormalWgtDelay.TabIndex = 0
        Me.txtNormalWgtDelay.Text = "250"
        Me.LbLNormalWgtDuration.Location = New System.Drawing.Point(8, 48)
        Me.LbLNormalWgtDuration.Name = "LbLNormalWgtDuration"
        Me.LbLNormalWgtDuration.Size = New System.Drawing.Size(48, 18)
        Me.LbLNormalWgtDuration.TabIndex = 5
        Me.LbLNormalWgtDuration.Text = "Duration:"
        Me.LbLNormalWgtDelay.Location = New System.Drawing.Point(8, 20)
        Me.LbLNormalWgtDelay.Name = "LbLNormalWgtDelay"
        Me.LbLNormalWgtDelay.Size = New System.Drawing.Size(48, 18)
        Me.LbLNormalWgtDelay.TabIndex = 3
        Me.LbLNormalWgtDelay.Text = "Delay:"
        ' Over subgroup, captioned as driving Output3. It ends at 319 + 118 = 437, which leaves 16
        ' pixels inside the 453-pixel parent.
        Me.GrOutputsTimingOver.BackColor = System.Drawing.SystemColors.Control
        Me.GrOutputsTimingOver.Controls.Add(Me.txtOverWgtDuration)
        Me.GrOutputsTimingOver.Controls.Add(Me.txtOverWgtDelay)
        Me.GrOutputsTimingOver.Controls.Add(Me.LbLOverWgtDuration)
        Me.GrOutputsTimingOver.Controls.Add(Me.LbLOverWgtDelay)
        Me.GrOutputsTimingOver.Location = New System.Drawing.Point(319, 36)
        Me.GrOutputsTimingOver.Name = "GrOutputsTimingOver"
        Me.GrOutputsTimingOver.Size = New System.Drawing.Size(118, 72)
        Me.GrOutputsTimingOver.TabIndex = 12
        Me.GrOutputsTimingOver.TabStop = False
        Me.GrOutputsTimingOver.Text = "Over  (Output3)"
        Me.txtOverWgtDuration.Location = New System.Drawing.Point(68, 44)
        Me.txtOverWgtDuration.Name = "txtOverWgtDuration"
        Me.txtOverWgtDuration.Size = New System.Drawing.Size(37, 20)
        Me.txtOverWgtDuration.TabIndex = 4
        Me.txtOverWgtDuration.Text = "250"
        Me.txtOverWgtDelay.Location = New System.Drawing.Point(68, 16)
        Me.txtOverWgtDelay.Name = "txtOverWgtDelay"
        Me.txtOverWgtDelay.Size = New System.Drawing.Size(38, 20)
        Me.txtOverWgtDelay.TabIndex = 0
        Me.txtOverWgtDelay.Text = "250"
        Me.LbLOverWgtDuration.Location = New System.Drawing.Point(16, 48)
        Me.LbLOverWgtDuration.Name = "LbLOverWgtDuration"
        Me.LbLOverWgtDuration.Size = New System.Drawing.Size(48, 18)
        Me.LbLOverWgtDuration.TabIndex = 5
        Me.LbLOverWgtDuration.Text = "Duration:"
        Me.LbLOverWgtDelay.Location = New System.Drawing.Point(16, 20)
        Me.LbLOverWgtDelay.Name = "LbLOverWgtDelay"
        Me.LbLOverWgtDelay.Size = New System.Drawing.Size(48, 18)
        Me.LbLOverWgtDelay.TabIndex = 3
        Me.LbLOverWgtDelay.Text = "Delay:"
        ' RBTwoReject and RBOneReject share GrOutputsTiming as container, so WinForms lets only
        ' one be checked; two rejects is the default. Setting TabStop on the checked button makes
        ' Tab enter the pair at the selected option.
        Me.RBTwoReject.Checked = True
        Me.RBTwoReject.Location = New System.Drawing.Point(308, 16)
        Me.RBTwoReject.Name = "RBTwoReject"
        Me.RBTwoReject.Size = New System.Drawing.Size(89, 14)
        Me.RBTwoReject.TabIndex = 11
        Me.RBTwoReject.TabStop = True
        ' The Tag strings "2" and "1" differ between the two buttons, so a handler can tell the
        ' choice from the sender's Tag instead of its name.
        Me.RBTwoReject.Tag = "2"
        Me.RBTwoReject.Text = "Two Rejects"
        Me.RBOneReject.Location = New System.Drawing.Point(120, 16)
        Me.RBOneReject.Name = "RBOneReject"
        Me.RBOneReject.Size = New System.Drawing.Size(91, 14)
        Me.RBOneReject.TabIndex = 10
        Me.RBOneReject.Tag = "1"
        Me.RBOneReject.Text = "One Reject"
        ' Subgroup captioned "Out of Range (Output1)". Its TabIndex of 1 is the lowest among
        ' GrOutputsTiming's children, so focus order there is this box (1), one reject (10), two
        ' rejects (11), over (12) and in range (13).
        Me.GrOutputsTimingUnder.BackColor = System.Drawing.SystemColors.Control
        Me.GrOutputsTimingUnder.Controls.Add(Me.txtUnderWgtDuration)
        Me.GrOutputsTimingUnder.Controls.Add(Me.txtUnderWgtDelay)
        Me.GrOutputsTimingUnder.Controls.Add(Me.LbLUnderWgtDuration)
        Me.GrOutputsTimingUnder.Controls.Add(Me.LbLUnderWgtDelay)
        Me.GrOutputsTimingUnder.Location = New System.Drawing.Point(10, 36)
        Me.GrOutputsTimingUnder.Name = "GrOutputsTimingUnder"
        Me.GrOutputsTimingUnder.Size = New System.Drawing.Size(138, 72)
        Me.GrOutputsTimingUnder.TabIndex = 1
        Me.GrOutputsTimingUnder.TabStop = False
        Me.GrOutputsTimingUnder.Text = "Out of Range (Output1)"
        ' Its input boxes sit at X 76, further right than in the other two subgroups, because its
        ' captions are 64 pixels wide instead of 48.
        Me.txtUnderWgtDuration.Location = New System.Drawing.Point(76, 44)
        Me.txtUnderWgtDuration.Name = "txtUnderWgtDuration"
        Me.txtUnderWgtDuration.Size = New System.Drawing.Size(37, 20)
        Me.txtUnderWgtDuration.TabIndex = 4
        Me.txtUnderWgtDuration.Text = "250"
        Me.txtUnderWgtDelay.Location = New System.Drawing.Point(76, 16)
        Me.txtUnderWgtDelay.Name = "txtUnderWgtDelay"
        Me.txtUnderWgtDelay.Size = New System.Drawing.Size(38, 20)
        Me.txtUnderWgtDelay.TabIndex = 0
        Me.txtUnderWgtDelay.Text = "250"
        Me.LbLUnderWgtDuration.Location = New System.Drawing.Point(8, 48)
        Me.LbLUnderWgtDuration.Name = "LbLUnderWgtDuration"
        Me.LbLUnderWgtDuration.Size = New System.Drawing.Size(64, 18)
        Me.LbLUnderWgtDuration.TabIndex = 5
        Me.LbLUnderWgtDuration.Text = "Duration:"
        Me.LbLUnderWgtDelay.Location = New System.Drawing.Point(8, 20)
        Me.LbLUnderWgtDelay.Name = "LbLUnderWgtDelay"
        Me.LbLUnderWgtDelay.Size = New System.Drawing.Size(64, 18)
        Me.LbLUnderWgtDelay.TabIndex = 3
        Me.LbLUnderWgtDelay.Text = "Delay:"
        ' Hidden box with an Info background and starting text "0". Because it is never visible,
        ' the user cannot type into it; any change to its value has to come from code.
        Me.txtOneOrTowRejects.BackColor = System.Drawing.SystemColors.Info
        Me.txtOneOrTowRejects.Location = New System.Drawing.Point(232, 8)
        Me.txtOneOrTowRejects.Name = "txtOneOrTowRejects"
        Me.txtOneOrTowRejects.Size = New System.Drawing.Size(24, 20)
        Me.txtOneOrTowRejects.TabIndex = 163
        Me.txtOneOrTowRejects.Text = "0"
        Me.txtOneOrTowRejects.Visible = False
        ' Setpoint panel at the top of the page. Its one child group holds the three setpoint
        ' values and the radio buttons that choose which one is active at start.
        Me.GrSetpoints.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrSetpoints.Controls.Add(Me.GrActiveSP)
        Me.GrSetpoints.Location = New System.Drawing.Point(15, 4)
        Me.GrSetpoints.Name = "GrSetpoints"
        Me.GrSetpoints.Size = New System.Drawing.Size(371, 69)
        Me.GrSetpoints.TabIndex = 4
        Me.GrSetpoints.TabStop = False
        Me.GrSetpoints.Text = "Setpoints defined by Inputs3, ton"
        Me.GrActiveSP.BackColor = System.Drawing.SystemColors.Control
        ' The three SP text boxes are added before the three radio buttons, so they sit above them
        ' in z-order. That matters because each box lies inside its radio's bounds: for example,
        ' RB_SP1_is_Active spans X 8 to 104 and txtSP1 spans X 52 to 96, so the box draws over the
        ' right part of the radio.
        Me.GrActiveSP.Controls.Add(Me.txtSetPoint_index)
        Me.GrActiveSP.Controls.Add(Me.txtSP1)
        Me.GrActiveSP.Controls.Add(Me.txtSP2)
        Me.GrActiveSP.Controls.Add(Me.txtSP3)
        Me.GrActiveSP.Controls.Add(Me.RB_SP3_is_Active)
        Me.GrActiveSP.Controls.Add(Me.RB_SP2_is_Active)
        Me.GrActiveSP.Controls.Add(Me.RB_SP1_is_Active)
        Me.GrActiveSP.Location = New System.Drawing.Point(9, 16)
        Me.GrActiveSP.Name = "GrActiveSP"
        Me.GrActiveSP.Size = New System.Drawing.Size(353, 46)
        Me.GrActiveSP.TabIndex = 8
        Me.GrActiveSP.TabStop = False
        Me.GrActiveSP.Text = "Select Actual SP when card starts"
        ' Hidden Info-coloured box starting at "0", placed among the setpoint controls at X 238.
        Me.txtSetPoint_index.BackColor = System.Drawing.SystemColors.Info
        Me.txtSetPoint_index.Location = New System.Drawing.Point(238, 20)
        Me.txtSetPoint_index.Name = "txtSetPoint_index"
        Me.txtSetPoint_index.Size = New System.Drawing.Size(24, 20)
        Me.txtSetPoint_index.TabIndex = 164
        Me.txtSetPoint_index.Text = "0"
        Me.txtSetPoint_index.Visible = False
        ' Defaults are 100, 200 and 300 for SP1 to SP3. Each box's Tag ("1", "2", "3") matches the
        ' Tag of the radio button drawn under it, so code can pair a box with its button by Tag.
        Me.txtSP1.Location = New System.Drawing.Point(52, 19)
        Me.txtSP1.Name = "txtSP1"
        Me.txtSP1.Size = New System.Drawing.Size(44, 20)
        ' Tab order runs the radios first (SP1 = 8, SP2 = 9, SP3 = 10) and then the boxes in
        ' reverse (txtSP3 = 11, txtSP2 = 12, txtSP1 = 13), so Tab goes right to left through the
        ' values.
        Me.txtSP1.TabIndex = 13
        Me.txtSP1.Tag = "1"
        Me.txtSP1.Text = "100"
        Me.txtSP2.Location = New System.Drawing.Point(165, 19)
        Me.txtSP2.Name = "txtSP2"
        Me.txtSP2.Size = New System.Drawing.Size(44, 20)
        Me.txtSP2.TabIndex = 12
        Me.txtSP2.Tag = "2"
        Me.txtSP2.Text = "200"
        Me.txtSP3.Location = New System.Drawing.Point(290, 19)
        Me.txtSP3.Name = "txtSP3"
        Me.txtSP3.Size = New System.Drawing.Size(44, 20)
        Me.txtSP3.TabIndex = 11
        Me.txtSP3.Tag = "3"
        Me.txtSP3.Text = "300"
        Me.RB_SP3_is_Active.BackColor = System.Drawing.SystemColors.Control
        Me.RB_SP3_is_Active.Location = New System.Drawing.Point(239, 16)
        Me.RB_SP3_is_Active.Name = "RB_SP3_is_Active"
        Me.RB_SP3_is_Active.Size = New System.Drawing.Size(105, 25)
        Me.RB_SP3_is_Active.TabIndex = 10
        Me.RB_SP3_is_Active.Tag = "3"
        Me.RB_SP3_is_Active.Text = "SP3"
        Me.RB_SP2_is_Active.BackColor = System.Drawing.SystemColors.Control
        Me.RB_SP2_is_Active.Location = New System.Drawing.Point(119, 16)
        Me.RB_SP2_is_Active.Name = "RB_SP2_is_Active"
        Me.RB_SP2_is_Active.Size = New System.Drawing.Size(100, 25)
        Me.RB_SP2_is_Active.TabIndex = 9
        Me.RB_SP2_is_Active.Tag = "2"
        Me.RB_SP2_is_Active.Text = "SP2"
        Me.RB_SP1_is_Active.BackColor = System.Drawing.SystemColors.Control
        ' SP1 is the default active setpoint. As the checked member of the exclusive group in
        ' GrActiveSP, it also receives TabStop.
        Me.RB_SP1_is_Active.Checked = True
        Me.RB_SP1_is_Active.Location = New System.Drawing.Point(8, 16)
        Me.RB_SP1_is_Active.Name = "RB_SP1_is_Active"
        Me.RB_SP1_is_Active.Size = New System.Drawing.Size(96, 25)
        Me.RB_SP1_is_Active.TabIndex = 8
        Me.RB_SP1_is_Active.TabStop = True
        Me.RB_SP1_is_Active.Tag = "1"
        Me.RB_SP1_is_Active.Text = "SP1"
        ' Low and high limits, given as percentages of the active setpoint. Each limit pairs an
        ' editable percent box with a read-only label showing an amount in "ton".
        Me.GrValidSetpointLimits.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrValidSetpointLimits.Controls.Add(Me.GrValidLimitMax)
        Me.GrValidSetpointLimits.Controls.Add(Me.GrValidLimitMin)
        Me.GrValidSetpointLimits.Location = New System.Drawing.Point(15, 75)
        Me.GrValidSetpointLimits.Name = "GrValidSetpointLimits"
        Me.GrValidSetpointLimits.Size = New System.Drawing.Size(453, 68)
        Me.GrValidSetpointLimits.TabIndex = 1
        Me.GrValidSetpointLimits.TabStop = False
        Me.GrValidSetpointLimits.Text = "Valid Weight Limits, % of Actual SP"
        Me.GrValidLimitMax.BackColor = System.Drawing.SystemColors.Control
        Me.GrValidLimitMax.Controls.Add(Me.LbLMaxWgtLimit_Kg)
        Me.GrValidLimitMax.Controls.Add(Me.LbLMaxWgtLimitUnit)
        Me.GrValidLimitMax.Controls.Add(Me.Label25)
        Me.GrValidLimitMax.Controls.Add(Me.txtMaxWgtLimit_P)
        Me.GrValidLimitMax.Location = New System.Drawing.Point(256, 14)
        Me.GrValidLimitMax.Name = "GrValidLimitMax"
        Me.GrValidLimitMax.Size = New System.Drawing.Size(188, 47)
        Me.GrValidLimitMax.TabIndex = 2
        Me.GrValidLimitMax.TabStop = False
        Me.GrValidLimitMax.Text = "High Limit"
        ' A read-only display: a sunken Fixed3D border and dimmed ControlDarkDark text, with no
        ' input control. Its starting text of 110 equals 110 % of SP1's default of 100 (100 × 110
        ' / 100 = 110).
        Me.LbLMaxWgtLimit_Kg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxWgtLimit_Kg.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LbLMaxWgtLimit_Kg.Location = New System.Drawing.Point(90, 20)
        Me.LbLMaxWgtLimit_Kg.Name = "LbLMaxWgtLimit_Kg"
        Me.LbLMaxWgtLimit_Kg.Size = New System.Drawing.Size(48, 20)
        Me.LbLMaxWgtLimit_Kg.TabIndex = 7
        Me.LbLMaxWgtLimit_Kg.Text = "110"
        Me.LbLMaxWgtLimit_Kg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbLMaxWgtLimitUnit.Location = New System.Drawing.Point(142, 22)
        Me.LbLMaxWgtLimitUnit.Name = "LbLMaxWgtLimitUnit"
        Me.LbLMaxWgtLimitUnit.Size = New System.Drawing.Size(35, 18)
        Me.LbLMaxWgtLimitUnit.TabIndex = 6
        Me.LbLMaxWgtLimitUnit.Text = "ton"
        Me.LbLMaxWgtLimitUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label25.Location = New System.Drawing.Point(50, 21)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 18)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "%"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' High-limit percent input, starting at 110 and shown with a "%" label at X 50.
        Me.txtMaxWgtLimit_P.Location = New System.Drawing.Point(12, 20)
        Me.txtMaxWgtLimit_P.Name = "txtMaxWgtLimit_P"
        Me.txtMaxWgtLimit_P.Size = New System.Drawing.Size(39, 20)
        Me.txtMaxWgtLimit_P.TabIndex = 0
        Me.txtMaxWgtLimit_P.Text = "110"
        Me.GrValidLimitMin.BackColor = System.Drawing.SystemColors.Control
        Me.GrValidLimitMin.Controls.Add(Me.LbLMinWgtLimit_Kg)
        Me.GrValidLimitMin.Controls.Add(Me.LbLMinWgtLimitUnit)
        Me.GrValidLimitMin.Controls.Add(Me.Label26)
        Me.GrValidLimitMin.Controls.Add(Me.txtMinWgtLimit_P)
        Me.GrValidLimitMin.Location = New System.Drawing.Point(13, 14)
        Me.GrValidLimitMin.Name = "GrValidLimitMin"
        Me.GrValidLimitMin.Size = New System.Drawing.Size(177, 47)
        Me.GrValidLimitMin.TabIndex = 1
        Me.GrValidLimitMin.TabStop = False
        Me.GrValidLimitMin.Text = "Low Limit"
        ' Same read-only styling as the high-limit amount label. Its starting text of 90 equals 90
        ' % of SP1's default of 100 (100 × 90 / 100 = 90).
        Me.LbLMinWgtLimit_Kg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMinWgtLimit_Kg.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LbLMinWgtLimit_Kg.Location = New System.Drawing.Point(81, 21)
        Me.LbLMinWgtLimit_Kg.Name = "LbLMinWgtLimit_Kg"
        Me.LbLMinWgtLimit_Kg.Size = New System.Drawing.Size(48, 18)
        Me.LbLMinWgtLimit_Kg.TabIndex = 5
        Me.LbLMinWgtLimit_Kg.Text = "90"
        Me.LbLMinWgtLimit_Kg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbLMinWgtLimitUnit.Location = New System.Drawing.Point(131, 21)
        Me.LbLMinWgtLimitUnit.Name = "LbLMinWgtLimitUnit"
        Me.LbLMinWgtLimitUnit.Size = New System.Drawing.Size(33, 18)
        Me.LbLMinWgtLimitUnit.TabIndex = 4
        Me.LbLMinWgtLimitUnit.Text = "ton"
        Me.LbLMinWgtLimitUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label26.Location = New System.Drawing.Point(45, 21)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(23, 18)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "%"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' Low-limit percent input, starting at 90; it is narrower (33 pixels) than the high-limit
        ' box (39 pixels).
        Me.txtMinWgtLimit_P.Location = New System.Drawing.Point(10, 19)
        Me.txtMinWgtLimit_P.Name = "txtMinWgtLimit_P"
        Me.txtMinWgtLimit_P.Size = New System.Drawing.Size(33, 20)
        Me.txtMinWgtLimit_P.TabIndex = 0
        Me.txtMinWgtLimit_P.Text = "90"
        ' Hidden box at (452, 70) holding "111" as its starting text.
        Me.txtActiveSP.Location = New System.Drawing.Point(452, 70)
        Me.txtActiveSP.Name = "txtActiveSP"
        Me.txtActiveSP.Size = New System.Drawing.Size(44, 20)
        Me.txtActiveSP.TabIndex = 13
        Me.txtActiveSP.Text = "111"
        Me.txtActiveSP.Visible = False
        ' Averaging column at X 686. Its width of 76 ends it at 762, inside the 770-pixel General
        ' tab. Of its four boxes, only txtSensitivity and txtShow_Reliability_Estimate are
        ' visible.
        Me.GrAveraging.Controls.Add(Me.txtShow_Reliability_Estimate)
        Me.GrAveraging.Controls.Add(Me.TxtSensorEndDelay)
        Me.GrAveraging.Controls.Add(Me.txtBufferSize)
        Me.GrAveraging.Controls.Add(Me.txtSensitivity)
        Me.GrAveraging.Location = New System.Drawing.Point(686, 148)
        Me.GrAveraging.Name = "GrAveraging"
        Me.GrAveraging.Size = New System.Drawing.Size(76, 184)
        Me.GrAveraging.TabIndex = 16
        Me.GrAveraging.TabStop = False
        Me.GrAveraging.Text = "Averaging"
        Me.txtShow_Reliability_Estimate.Location = New System.Drawing.Point(17, 118)
        Me.txtShow_Reliability_Estimate.Name = "txtShow_Reliability_Estimate"
        Me.txtShow_Reliability_Estimate.Size = New System.Drawing.Size(22, 20)
        Me.txtShow_Reliability_Estimate.TabIndex = 18
        Me.txtShow_Reliability_Estimate.Text = "0"
        ' Hidden, starting at "100".
        Me.TxtSensorEndDelay.Location = New System.Drawing.Point(14, 82)
        Me.TxtSensorEndDelay.Name = "TxtSensorEndDelay"
        Me.TxtSensorEndDelay.Size = New System.Drawing.Size(32, 20)
        Me.TxtSensorEndDelay.TabIndex = 17
        Me.TxtSensorEndDelay.Text = "100"
        Me.TxtSensorEndDelay.Visible = False
        Me.txtBufferSize.Location = New System.Drawing.Point(14, 52)
        Me.txtBufferSize.Name = "txtBufferSize"
        Me.txtBufferSize.Size = New System.Drawing.Size(32, 20)
        Me.txtBufferSize.TabIndex = 16
        ' Hidden, and filled from the same cDBufferSize constant as the sensor-timeout box in the
        ' scale-timing group.
        Me.txtBufferSize.Text = cDBufferSize
        Me.txtBufferSize.Visible = False
        Me.txtSensitivity.Location = New System.Drawing.Point(12, 18)
        Me.txtSensitivity.Name = "txtSensitivity"
        Me.txtSensitivity.Size = New System.Drawing.Size(32, 20)
        Me.txtSensitivity.TabIndex = 15
        ' Visible sensitivity input, starting from cDSensitivity like txtSensitivity2.
        Me.txtSensitivity.Text = cDSensitivity
        ' General tab: a product-name banner, sensor polarity choice, start-mode check box, a
        ' hidden info label and a hidden suspend/resume button, along with other controls added
        ' here.
        Me.TabGeneral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabGeneral.Controls.Add(Me.GrProductNameGenTab)
        Me.TabGeneral.Controls.Add(Me.GrSensorPolarity)
        Me.TabGeneral.Controls.Add(Me.ChkmodeStartsByReSet)
        Me.TabGeneral.Controls.Add(Me.LbLGeneralInfo)
        Me.TabGeneral.Controls.Add(Me.btnSuspendResume)
        Me.TabGeneral.Controls.Add(Me.LED_CW_Wgt)
        Me.TabGeneral.Controls.Add(Me.GrFiltering)
        Me.TabGeneral.Controls.Add(Me.GrAutoZero)
        Me.TabGeneral.Controls.Add(Me.GrCommunication)
        Me.TabGeneral.Controls.Add(Me.txtWork)
        Me.TabGeneral.Controls.Add(Me.LBLWork2)
        Me.TabGeneral.Controls.Add(Me.Cbx_Unit)
        Me.TabGeneral.Controls.Add(Me.clstPorts)
        Me.TabGeneral.Controls.Add(Me.LBLWork)
        Me.TabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.TabGeneral.Name = "TabGeneral"
        Me.TabGeneral.Size = New System.Drawing.Size(770, 368)
        Me.TabGeneral.TabIndex = 3
        ' The tab caption comes from a constant rather than a literal, so renaming the tab means
        ' changing that constant.
        Me.TabGeneral.Text = cTabNameGeneral
        Me.GrProductNameGenTab.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrProductNameGenTab.Controls.Add(Me.LbLProductNameGenTab)
        Me.GrProductNameGenTab.Location = New System.Drawing.Point(10, 10)
        Me.GrProductNameGenTab.Name = "GrProductNameGenTab"
        Me.GrProductNameGenTab.Size = New System.Drawing.Size(382, 40)
        Me.GrProductNameGenTab.TabIndex = 174
        Me.GrProductNameGenTab.TabStop = False
        Me.GrProductNameGenTab.Text = "Product Name"
        ' Banner label with light ControlLightLight text on MediumBlue. Its text starts as "0" and
        ' is centred in a 358-pixel box.
        Me.LbLProductNameGenTab.BackColor = System.Drawing.Color.MediumBlue
        Me.LbLProductNameGenTab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' The "!" suffix makes 11.25 a Single literal, which this Font constructor expects. The
        ' last argument is the GDI character set as a byte.
        Me.LbLProductNameGenTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLProductNameGenTab.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLProductNameGenTab.Location = New System.Drawing.Point(10, 15)
        Me.LbLProductNameGenTab.Name = "LbLProductNameGenTab"
        Me.LbLProductNameGenTab.Size = New System.Drawing.Size(358, 20)
        Me.LbLProductNameGenTab.TabIndex = 9
        Me.LbLProductNameGenTab.Text = "0"
        Me.LbLProductNameGenTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Bold font on the group. Children that set no Font of their own inherit it, such as the
        ' hidden TxtSensorPolarityIndex. Children that set a Regular font override it, and
        ' LbLFreeSensor then inherits Regular through GroupBox2.
        Me.GrSensorPolarity.Controls.Add(Me.GroupBox2)
        Me.GrSensorPolarity.Controls.Add(Me.TxtSensorPolarityIndex)
        Me.GrSensorPolarity.Controls.Add(Me.RBNormalyClose)
        Me.GrSensorPolarity.Controls.Add(Me.RBNormalyOpen)
        Me.GrSensorPolarity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GrSensorPolarity.Location = New System.Drawing.Point(12, 209)
        Me.GrSensorPolarity.Name = "GrSensorPolarity"
        Me.GrSensorPolarity.Size = New System.Drawing.Size(208, 84)
        Me.GrSensorPolarity.TabIndex = 169
        Me.GrSensorPolarity.TabStop = False
        Me.GrSensorPolarity.Text = "Sensor Polarity"
        Me.GroupBox2.Controls.Add(Me.LbLFreeSensor)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(138, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(58, 55)
        Me.GroupBox2.TabIndex = 167
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Free Sensor"
        ' Free-sensor indicator, starting red with "Off" centred in a 24 × 18 sunken box.
        Me.LbLFreeSensor.BackColor = System.Drawing.Color.Red
        Me.LbLFreeSensor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLFreeSensor.Location = New System.Drawing.Point(23, 30)
        Me.LbLFreeSensor.Name = "LbLFreeSensor"
        Me.LbLFreeSensor.Size = New System.Drawing.Size(24, 18)
        Me.LbLFreeSensor.TabIndex = 0
        Me.LbLFreeSensor.Text = "Off"
        Me.LbLFreeSensor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Hidden Info-coloured box starting at "0", placed inside the polarity group between the
        ' two radio buttons.
        Me.TxtSensorPolarityIndex.BackColor = System.Drawing.SystemColors.Info
        Me.TxtSensorPolarityIndex.Location = New System.Drawing.Point(64, 40)
        Me.TxtSensorPolarityIndex.Name = "TxtSensorPolarityIndex"
        Me.TxtSensorPolarityIndex.Size = New System.Drawing.Size(24, 20)
        Me.TxtSensorPolarityIndex.TabIndex = 165
        Me.TxtSensorPolarityIndex.Text = "0"
        Me.TxtSensorPolarityIndex.Visible = False
        ' The polarity radios share GrSensorPolarity, so only one can be checked. Normally-open
        ' (Tag "1") is the default, and normally-close has Tag "0".
        Me.RBNormalyClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RBNormalyClose.Location = New System.Drawing.Point(12, 55)
        Me.RBNormalyClose.Name = "RBNormalyClose"
        Me.RBNormalyClose.Size = New System.Drawing.Size(118, 20)
        Me.RBNormalyClose.TabIndex = 2
        Me.RBNormalyClose.Tag = "0"
        Me.RBNormalyClose.Text = "Normally Close"
        Me.RBNormalyOpen.Checked = True
        Me.RBNormalyOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RBNormalyOpen.Location = New System.Drawing.Point(12, 26)
        Me.RBNormalyOpen.Name = "RBNormalyOpen"
        Me.RBNormalyOpen.Size = New System.Drawing.Size(114, 20)
        Me.RBNormalyOpen.TabIndex = 1
        Me.RBNormalyOpen.TabStop = True
        Me.RBNormalyOpen.Tag = "1"
        Me.RBNormalyOpen.Text = "Normally Open"
        ' FontStyle flags are combined with Or, so the check box text is both bold and underlined.
        ' The result is cast back to FontStyle for the Font constructor.
        Me.ChkmodeStartsByReSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChkmodeStartsByReSet.ForeColor = System.Drawing.Color.Black
        Me.ChkmodeStartsByReSet.Location = New System.Drawing.Point(12, 328)
        Me.ChkmodeStartsByReSet.Name = "ChkmodeStartsByReSet"
        Me.ChkmodeStartsByReSet.Size = New System.Drawing.Size(390, 24)
        Me.ChkmodeStartsByReSet.TabIndex = 167
        ' Caption comes from a constant shared by name, not from a literal.
        Me.ChkmodeStartsByReSet.Text = csCheckModeStartsAutomatically
        Me.LbLGeneralInfo.BackColor = System.Drawing.SystemColors.Info
        Me.LbLGeneralInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLGeneralInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLGeneralInfo.Location = New System.Drawing.Point(406, 12)
        Me.LbLGeneralInfo.Name = "LbLGeneralInfo"
        Me.LbLGeneralInfo.Size = New System.Drawing.Size(248, 114)
        Me.LbLGeneralInfo.TabIndex = 166
        Me.LbLGeneralInfo.Text = "GeneralInfo"
        Me.LbLGeneralInfo.Visible = False
        ' Background is an opaque colour built from three byte components. The button starts
        ' hidden, with its caption taken from a constant.
        Me.btnSuspendResume.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSuspendResume.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSuspendResume.Location = New System.Drawing.Point(412, 286)
        Me.btnSuspendResume.Name = "btnSuspendResume"
        Me.btnSuspendResume.Size = New System.Drawing.Size(60, 25)
        Me.btnSuspendResume.TabIndex = 165
        Me.btnSuspendResume.Text = csSuspend
        Me.btnSuspendResume.Visible = False
        ' Small 20 × 20 box at (410, 216). It has no Text and no Visible setting here, so it
        ' starts empty and keeps its default visibility.
        Me.txtWork.Location = New System.Drawing.Point(410, 216)
        Me.txtWork.Name = "txtWork"
        Me.txtWork.Size = New System.Drawing.Size(20, 20)
        Me.txtWork.TabIndex = 164
    End Sub

#End Region

End Class
