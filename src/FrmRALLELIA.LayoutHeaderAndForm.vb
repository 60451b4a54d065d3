Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets layout properties on the form's controls, adds the top-level ones to the form and then
    ''' resumes layout on each container listed at the end. Every Location is measured from the
    ''' control's parent container, so a coordinate only means something once you know which
    ''' Controls.Add call placed that control. DebuggerStepThrough makes the debugger step over this
    ''' whole body.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeHeaderAndForm()
        ' The resource manager is read only once, to load the form icon under the "$this.Icon" key
        ' of this type's resources.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmRALLELIA))
        ' Right alignment keeps the last digit at the same edge as the number grows; the label
        ' starts at "0".
        LbLDynWgtAfterCorrection.Size = New System.Drawing.Size(140, 32)
        LbLDynWgtAfterCorrection.TabIndex = 5
        LbLDynWgtAfterCorrection.Text = "0"
        LbLDynWgtAfterCorrection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' The counter uses the same bold 20.25-point font, 32-pixel height and right alignment as
        ' the corrected-weight label, in a narrower 58-pixel box.
        LbLCorrectionCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        LbLCorrectionCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        LbLCorrectionCounter.Location = New System.Drawing.Point(183, 31)
        LbLCorrectionCounter.Name = "LbLCorrectionCounter"
        LbLCorrectionCounter.Size = New System.Drawing.Size(58, 32)
        LbLCorrectionCounter.TabIndex = 3
        LbLCorrectionCounter.Text = "0"
        LbLCorrectionCounter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRunCalibProcess
        '
        btnRunCalibProcess.Enabled = False
        btnRunCalibProcess.Location = New System.Drawing.Point(248, 32)
        btnRunCalibProcess.Name = "btnRunCalibProcess"
        btnRunCalibProcess.Size = New System.Drawing.Size(71, 34)
        btnRunCalibProcess.TabIndex = 1
        btnRunCalibProcess.Text = "Start"
        '
        'GrStaticWeight
        '
        GrStaticWeight.Controls.Add(btnManualStaticWeight)
        GrStaticWeight.Controls.Add(txtStaticWeight)
        GrStaticWeight.Controls.Add(btnTare)
        GrStaticWeight.Controls.Add(btnOkStaticWeight)
        GrStaticWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        GrStaticWeight.Location = New System.Drawing.Point(386, 278)
        GrStaticWeight.Name = "GrStaticWeight"
        GrStaticWeight.Size = New System.Drawing.Size(260, 76)
        GrStaticWeight.TabIndex = 0
        GrStaticWeight.TabStop = False
        GrStaticWeight.Text = "Static Weight"
        ' The group starts hidden, which hides the Tare, Auto and Manual buttons and the weight
        ' box inside it whatever their own Visible values are.
        GrStaticWeight.Visible = False
        '
        'btnManualStaticWeight
        '
        btnManualStaticWeight.Location = New System.Drawing.Point(182, 54)
        btnManualStaticWeight.Name = "btnManualStaticWeight"
        btnManualStaticWeight.Size = New System.Drawing.Size(62, 30)
        btnManualStaticWeight.TabIndex = 11
        btnManualStaticWeight.Text = "Manual"
        '
        'txtStaticWeight
        '
        txtStaticWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        txtStaticWeight.Location = New System.Drawing.Point(92, 32)
        txtStaticWeight.Name = "txtStaticWeight"
        ' ReadOnly stops the operator typing here; the initial "1.000" is shown with three
        ' decimals and centred.
        txtStaticWeight.ReadOnly = True
        txtStaticWeight.Size = New System.Drawing.Size(82, 29)
        txtStaticWeight.TabIndex = 10
        txtStaticWeight.Text = "1.000"
        txtStaticWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTare
        '
        btnTare.Location = New System.Drawing.Point(18, 32)
        btnTare.Name = "btnTare"
        btnTare.Size = New System.Drawing.Size(66, 40)
        btnTare.TabIndex = 3
        btnTare.Text = "Tare is On"
        '
        'btnOkStaticWeight
        '
        btnOkStaticWeight.Location = New System.Drawing.Point(182, 22)
        btnOkStaticWeight.Name = "btnOkStaticWeight"
        btnOkStaticWeight.Size = New System.Drawing.Size(62, 26)
        btnOkStaticWeight.TabIndex = 1
        btnOkStaticWeight.Text = "Auto"
        '
        'ChkVirtualKeyBoard
        '
        ChkVirtualKeyBoard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        ChkVirtualKeyBoard.ForeColor = System.Drawing.Color.Black
        ChkVirtualKeyBoard.Location = New System.Drawing.Point(589, 92)
        ChkVirtualKeyBoard.Name = "ChkVirtualKeyBoard"
        ChkVirtualKeyBoard.Size = New System.Drawing.Size(188, 24)
        ChkVirtualKeyBoard.TabIndex = 168
        ChkVirtualKeyBoard.Text = "Built-in  Virtual Keyboard"
        ChkVirtualKeyBoard.Visible = False
        '
        'GrResultWeight
        '
        GrResultWeight.BackColor = System.Drawing.SystemColors.ControlDark
        GrResultWeight.Controls.Add(DLEDResultWeight)
        GrResultWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        GrResultWeight.ForeColor = System.Drawing.Color.White
        GrResultWeight.Location = New System.Drawing.Point(257, 8)
        GrResultWeight.Name = "GrResultWeight"
        GrResultWeight.Size = New System.Drawing.Size(236, 82)
        GrResultWeight.TabIndex = 141
        GrResultWeight.TabStop = False
        GrResultWeight.Text = "Result Weight, ton"
        '
        'DLEDResultWeight
        '
        DLEDResultWeight.BackColor = System.Drawing.Color.Black
        DLEDResultWeight.Bevel.InnerBorder = True
        DLEDResultWeight.Bevel.OutterBorder = True
        ' The bevel style is set by casting the integer 3 rather than naming a member; the
        ' setpoint display uses the same cast, so changing one without the other makes the two
        ' displays differ.
        DLEDResultWeight.Bevel.Style = CType(3, NineRays.Win.Widgets.BevelStyle)
        DLEDResultWeight.Digits.AntiAlias = True
        DLEDResultWeight.Digits.DigitHeight = 40
        DLEDResultWeight.Digits.DigitSpace = 5
        DLEDResultWeight.Digits.DigitWidth = 16
        DLEDResultWeight.Digits.InactiveColor = System.Drawing.Color.Black
        DLEDResultWeight.Digits.SegmentThickness = 5
        ' The last True argument of this Font constructor is gdiVerticalFont.
        DLEDResultWeight.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte), True)
        DLEDResultWeight.ForeColor = System.Drawing.Color.Black
        DLEDResultWeight.ImeMode = System.Windows.Forms.ImeMode.Disable
        DLEDResultWeight.Location = New System.Drawing.Point(29, 22)
        DLEDResultWeight.Name = "DLEDResultWeight"
        DLEDResultWeight.Size = New System.Drawing.Size(179, 53)
        DLEDResultWeight.TabIndex = 135
        DLEDResultWeight.Text = "999999"
        '
        'GrCurrentSetpoint
        '
        GrCurrentSetpoint.BackColor = System.Drawing.SystemColors.ControlDark
        GrCurrentSetpoint.Controls.Add(LbL_SP_Message)
        GrCurrentSetpoint.Controls.Add(DLED_CurSetpoint)
        GrCurrentSetpoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        GrCurrentSetpoint.ForeColor = System.Drawing.Color.Black
        GrCurrentSetpoint.Location = New System.Drawing.Point(504, 8)
        GrCurrentSetpoint.Name = "GrCurrentSetpoint"
        GrCurrentSetpoint.Size = New System.Drawing.Size(160, 82)
        GrCurrentSetpoint.TabIndex = 160
        GrCurrentSetpoint.TabStop = False
        GrCurrentSetpoint.Text = "  Setpoint [SP1] (ton)"
        GrCurrentSetpoint.Visible = False
        '
        'LbL_SP_Message
        '
        LbL_SP_Message.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        LbL_SP_Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' FromArgb with three components builds an opaque colour from red 255, green 255 and blue
        ' 128.
        LbL_SP_Message.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        LbL_SP_Message.Location = New System.Drawing.Point(12, 79)
        LbL_SP_Message.Name = "LbL_SP_Message"
        LbL_SP_Message.Size = New System.Drawing.Size(210, 6)
        LbL_SP_Message.TabIndex = 137
        LbL_SP_Message.Text = "LbL_SP_Message"
        LbL_SP_Message.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        LbL_SP_Message.Visible = False
        '
        'DLED_CurSetpoint
        '
        DLED_CurSetpoint.BackColor = System.Drawing.Color.Black
        DLED_CurSetpoint.Bevel.InnerBorder = True
        DLED_CurSetpoint.Bevel.OutterBorder = True
        DLED_CurSetpoint.Bevel.Style = CType(3, NineRays.Win.Widgets.BevelStyle)
        DLED_CurSetpoint.Digits.AntiAlias = True
        DLED_CurSetpoint.Digits.DigitHeight = 28
        DLED_CurSetpoint.Digits.DigitWidth = 14
        DLED_CurSetpoint.Digits.InactiveColor = System.Drawing.Color.Black
        DLED_CurSetpoint.Digits.SegmentThickness = 4
        DLED_CurSetpoint.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte), True)
        DLED_CurSetpoint.ForeColor = System.Drawing.Color.Black
        DLED_CurSetpoint.ImeMode = System.Windows.Forms.ImeMode.Disable
        DLED_CurSetpoint.Location = New System.Drawing.Point(16, 25)
        DLED_CurSetpoint.Name = "DLED_CurSetpoint"
        DLED_CurSetpoint.Size = New System.Drawing.Size(127, 38)
        DLED_CurSetpoint.TabIndex = 135
        DLED_CurSetpoint.Text = "78995439"
        '
        'GrLogToFile
        '
        GrLogToFile.BackColor = System.Drawing.SystemColors.ControlDark
        GrLogToFile.Controls.Add(btnStartLog)
        GrLogToFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        GrLogToFile.ForeColor = System.Drawing.Color.Black
        GrLogToFile.Location = New System.Drawing.Point(674, 8)
        GrLogToFile.Name = "GrLogToFile"
        GrLogToFile.Size = New System.Drawing.Size(86, 82)
        GrLogToFile.TabIndex = 161
        GrLogToFile.TabStop = False
        GrLogToFile.Text = "Log to File"
        '
        'btnStartLog
        '
        btnStartLog.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Flat
        ' The hand cursor, flat bevel and LightSteelBlue highlight are the same settings the Undo
        ' button uses.
        btnStartLog.Cursor = System.Windows.Forms.Cursors.Hand
        btnStartLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        btnStartLog.HighlightColor = System.Drawing.Color.LightSteelBlue
        btnStartLog.Location = New System.Drawing.Point(12, 16)
        btnStartLog.Name = "btnStartLog"
        btnStartLog.Size = New System.Drawing.Size(60, 60)
        btnStartLog.TabIndex = 169
        ' The caption comes from the csStartLog constant, not a literal, so changing that constant
        ' changes this label.
        btnStartLog.Text = csStartLog
        '
        'LbLTotalCapLT_o
        '
        LbLTotalCapLT_o.BackColor = System.Drawing.Color.Black
        LbLTotalCapLT_o.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        LbLTotalCapLT_o.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        LbLTotalCapLT_o.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        LbLTotalCapLT_o.Location = New System.Drawing.Point(198, 93)
        LbLTotalCapLT_o.Name = "LbLTotalCapLT_o"
        LbLTotalCapLT_o.Size = New System.Drawing.Size(58, 22)
        LbLTotalCapLT_o.TabIndex = 166
        LbLTotalCapLT_o.Text = "Total:"
        LbLTotalCapLT_o.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLItemsTotalT_o
        '
        LbLItemsTotalT_o.BackColor = System.Drawing.Color.Black
        LbLItemsTotalT_o.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        LbLItemsTotalT_o.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        LbLItemsTotalT_o.ForeColor = System.Drawing.Color.White
        LbLItemsTotalT_o.Location = New System.Drawing.Point(257, 93)
        LbLItemsTotalT_o.Name = "LbLItemsTotalT_o"
        LbLItemsTotalT_o.Size = New System.Drawing.Size(106, 22)
        LbLItemsTotalT_o.TabIndex = 165
        LbLItemsTotalT_o.Text = "0"
        LbLItemsTotalT_o.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLItemsFailT_o
        '
        LbLItemsFailT_o.BackColor = System.Drawing.Color.Black
        LbLItemsFailT_o.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        LbLItemsFailT_o.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        LbLItemsFailT_o.ForeColor = System.Drawing.Color.Red
        LbLItemsFailT_o.Location = New System.Drawing.Point(493, 93)
        LbLItemsFailT_o.Name = "LbLItemsFailT_o"
        LbLItemsFailT_o.Size = New System.Drawing.Size(68, 22)
        LbLItemsFailT_o.TabIndex = 167
        LbLItemsFailT_o.Text = "0"
        LbLItemsFailT_o.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLFailCapLT_o
        '
        LbLFailCapLT_o.BackColor = System.Drawing.Color.Black
        LbLFailCapLT_o.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        LbLFailCapLT_o.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        LbLFailCapLT_o.ForeColor = System.Drawing.Color.Red
        LbLFailCapLT_o.Location = New System.Drawing.Point(453, 93)
        LbLFailCapLT_o.Name = "LbLFailCapLT_o"
        LbLFailCapLT_o.Size = New System.Drawing.Size(39, 22)
        LbLFailCapLT_o.TabIndex = 168
        LbLFailCapLT_o.Text = "Fail:"
        LbLFailCapLT_o.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUnDoAllChanges
        '
        btnUnDoAllChanges.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Flat
        btnUnDoAllChanges.Cursor = System.Windows.Forms.Cursors.Hand
        btnUnDoAllChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        btnUnDoAllChanges.HighlightColor = System.Drawing.Color.LightSteelBlue
        btnUnDoAllChanges.Location = New System.Drawing.Point(420, 12)
        btnUnDoAllChanges.Name = "btnUnDoAllChanges"
        btnUnDoAllChanges.Size = New System.Drawing.Size(114, 102)
        btnUnDoAllChanges.TabIndex = 170
        btnUnDoAllChanges.Text = "Undo All Changes"
        '
        'btnShowDetails
        '
        btnShowDetails.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Flat
        btnShowDetails.Cursor = System.Windows.Forms.Cursors.Hand
        btnShowDetails.Enabled = False
        btnShowDetails.FaceColor = System.Drawing.Color.Black
        btnShowDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        btnShowDetails.ForeColor = System.Drawing.SystemColors.ControlLightLight
        btnShowDetails.HighlightColor = System.Drawing.Color.LightSteelBlue
        btnShowDetails.Location = New System.Drawing.Point(364, 93)
        btnShowDetails.Name = "btnShowDetails"
        btnShowDetails.Shape = NineRays.Win.Widgets.ShapeKinds.None
        btnShowDetails.Size = New System.Drawing.Size(88, 21)
        btnShowDetails.TabIndex = 172
        btnShowDetails.Text = "Show Details"
        '
        'FrmRALLELIA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(794, 568)
        ' Controls added earlier sit in front in the z-order, so where rectangles overlap, earlier
        ' entries are drawn over later ones. For example, Show Details, added first, covers Undo
        ' where they meet, and Undo, added before the result weight group, covers that group.
        ' Reordering these lines changes what the operator sees.
        Me.Controls.Add(btnShowDetails)
        Me.Controls.Add(LbLFailCapLT_o)
        Me.Controls.Add(LbLTotalCapLT_o)
        Me.Controls.Add(LbLItemsTotalT_o)
        Me.Controls.Add(LbLItemsFailT_o)
        Me.Controls.Add(GrLogToFile)
        Me.Controls.Add(GrCurWeight)
        Me.Controls.Add(TbC_CHW_Parameters)
        Me.Controls.Add(GrStatistics)
        Me.Controls.Add(lblErrMessage)
        Me.Controls.Add(ProgressBar1)
        Me.Controls.Add(GrCurrentSetpoint)
        Me.Controls.Add(btnSaveToBoard)
        Me.Controls.Add(btnUnDoAllChanges)
        Me.Controls.Add(GrResultWeight)
        Me.Controls.Add(ChkVirtualKeyBoard)
        ' The fixed single border with no maximize or minimize box prevents resizing, so the 794
        ' by 568 client area stays fixed while every position above is absolute.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        ' KeyPreview makes the form's key events fire before those of the focused control, so
        ' form-level key handling sees each key first.
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRALLELIA"
        Me.Text = "ELRELIO-WIM-CHECK/CATCH-WEIGHER"
        ' ResumeLayout(False) turns layout back on for each container without running a layout
        ' pass immediately. The pending layout happens at the next layout event, such as when the
        ' form is shown.
        GrCurWeight.ResumeLayout(False)
        GrCommunication.ResumeLayout(False)
        GrBaudrate.ResumeLayout(False)
        GrPortName.ResumeLayout(False)
        GrAutoZero.ResumeLayout(False)
        GrFiltering.ResumeLayout(False)
        GrStatistics.ResumeLayout(False)
        TbC_CHW_Parameters.ResumeLayout(False)
        TabOperate.ResumeLayout(False)
        GrProductNameOperate.ResumeLayout(False)
        GrTotalWeight.ResumeLayout(False)
        GrInputs.ResumeLayout(False)
        GrErrors.ResumeLayout(False)
        GrTotalSummery.ResumeLayout(False)
        GrGraph.ResumeLayout(False)
        GrOutputs.ResumeLayout(False)
        GrLastSummery.ResumeLayout(False)
        GrHistory.ResumeLayout(False)
        TabOperatorParamrters.ResumeLayout(False)
        GrTare.ResumeLayout(False)
        GrProoduct_Name.ResumeLayout(False)
        GrOperationMode.ResumeLayout(False)
        GrLogFileName.ResumeLayout(False)
        GrCorrectionFactor.ResumeLayout(False)
        GrScaleTimingLastSumLimits.ResumeLayout(False)
        GrLastSummaryLimits.ResumeLayout(False)
        GrScaleTiming.ResumeLayout(False)
        GrOutputsTiming.ResumeLayout(False)
        GrOutputsTimingNormal.ResumeLayout(False)
        GrOutputsTimingOver.ResumeLayout(False)
        GrOutputsTimingUnder.ResumeLayout(False)
        GrSetpoints.ResumeLayout(False)
        GrActiveSP.ResumeLayout(False)
        GrValidSetpointLimits.ResumeLayout(False)
        GrValidLimitMax.ResumeLayout(False)
        GrValidLimitMin.ResumeLayout(False)
        GrAveraging.ResumeLayout(False)
        TabGeneral.ResumeLayout(False)
        GrProductNameGenTab.ResumeLayout(False)
        GrSensorPolarity.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        TabCalibration.ResumeLayout(False)
        GrNewCorrectionFactor.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        GrCorrectionFactor2.ResumeLayout(False)
        GrStaticWeight.ResumeLayout(False)
        GrResultWeight.ResumeLayout(False)
        GrCurrentSetpoint.ResumeLayout(False)
        GrLogToFile.ResumeLayout(False)
        ' The form itself is resumed after every child container. Keep this call last when adding
        ' containers above, so that the form's layout only resumes once all its children have
        ' resumed theirs.
        Me.ResumeLayout(False)

    End Sub
End Class
