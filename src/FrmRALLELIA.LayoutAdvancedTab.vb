Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The debugger steps over this method rather than into it. Every statement below dereferences
    ''' a control field of the form, so those fields must already hold instances when it runs, or
    ''' the first access raises a NullReferenceException. Apart from the Controls.Add calls, the
    ''' order of the assignments does not matter, because each one only sets a property value.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeAdvancedTab()
        '
        'txtWork
        '
        Me.txtWork.Text = "0"
        ' The hidden text box still stores and returns its Text, which starts as "0". Code can
        ' read and write the value without it ever being shown. Visible = False only affects
        ' display and input.
        Me.txtWork.Visible = False
        '
        'LBLWork2
        '
        Me.LBLWork2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Font arguments are, in order: family name, em size as a Single (the ! suffix),
        ' style, unit (points) and the GDI character-set byte. The same five-argument pattern
        ' repeats throughout; only the size and style change between controls.
        Me.LBLWork2.ForeColor = System.Drawing.Color.Red
        ' Location is in pixels, relative to the client area of the parent the label is added to.
        ' With the 50x23 size on the next lines, the label covers x 662–712 and y 288–311.
        Me.LBLWork2.Location = New System.Drawing.Point(662, 288)
        Me.LBLWork2.Name = "LBLWork2"
        Me.LBLWork2.Size = New System.Drawing.Size(50, 23)
        ' A label never takes focus itself. Its TabIndex only decides which control receives focus
        ' when the label's access key is pressed, so the large value 162 has no visible effect
        ' here.
        Me.LBLWork2.TabIndex = 162
        Me.LBLWork2.Text = "Work2"
        Me.LBLWork2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' LBLWork2 starts hidden, like txtWork and LBLWork. All three keep their initial text and
        ' properties while invisible.
        Me.LBLWork2.Visible = False
        '
        'LBLWork
        '
        Me.LBLWork.Location = New System.Drawing.Point(562, 244)
        ' LBLWork uses the inherited font and colors because none are set in its block. It is
        ' 33x23 at (562, 244) and starts hidden.
        Me.LBLWork.Name = "LBLWork"
        Me.LBLWork.Size = New System.Drawing.Size(33, 23)
        Me.LBLWork.TabIndex = 161
        Me.LBLWork.Text = "Work"
        Me.LBLWork.Visible = False
        '
        'TabCalibration
        '
        Me.TabCalibration.BackColor = System.Drawing.SystemColors.Control
        ' The container gets a sunken 3D border and the system Control background, so it follows
        ' the current Windows color scheme.
        Me.TabCalibration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' In Windows Forms, controls added earlier sit higher in the z-order. Where two children
        ' overlap, the one added first is drawn on top. Adding a control here also removes it from
        ' any previous parent, because a control can have only one parent at a time.
        Me.TabCalibration.Controls.Add(Me.LbLUnit_Std_dev)
        Me.TabCalibration.Controls.Add(Me.LbLUnit_Aver)
        Me.TabCalibration.Controls.Add(Me.LbLUnit_Item)
        Me.TabCalibration.Controls.Add(Me.LbLUnderCounterName)
        Me.TabCalibration.Controls.Add(Me.LbLUnderCounter)
        Me.TabCalibration.Controls.Add(Me.LbLOverCounterName)
        Me.TabCalibration.Controls.Add(Me.LbLOverCounter)
        Me.TabCalibration.Controls.Add(Me.LbLAdvanced)
        ' GrNewCorrectionFactor is added before every statistics label after it. Its bounds, x
        ' 254–508 and y 64–220, contain the columns at x 322 and 416 (rows 62–188). If those
        ' labels are made visible, this group is drawn in front of them and covers them.
        Me.TabCalibration.Controls.Add(Me.GrNewCorrectionFactor)
        Me.TabCalibration.Controls.Add(Me.btnClearStatistics)
        Me.TabCalibration.Controls.Add(Me.LbLDynamicWeight)
        Me.TabCalibration.Controls.Add(Me.LbLNameStatSuccess)
        Me.TabCalibration.Controls.Add(Me.LbLNameStatStdDev)
        Me.TabCalibration.Controls.Add(Me.LbLNameStatAver)
        Me.TabCalibration.Controls.Add(Me.LbLAverKalmanAver)
        Me.TabCalibration.Controls.Add(Me.LbLMaxKalmanAver)
        Me.TabCalibration.Controls.Add(Me.LbLAverJacobAver)
        Me.TabCalibration.Controls.Add(Me.LbLMaxAvYefimAver)
        Me.TabCalibration.Controls.Add(Me.btnStopStatistics)
        Me.TabCalibration.Controls.Add(Me.LbLAverKalmanCounter)
        Me.TabCalibration.Controls.Add(Me.LbLMaxKalmanCounter)
        Me.TabCalibration.Controls.Add(Me.LbLAverJacobCounter)
        Me.TabCalibration.Controls.Add(Me.LbLMaxAvYefimCounter)
        Me.TabCalibration.Controls.Add(Me.LbLAverKalmanCap)
        Me.TabCalibration.Controls.Add(Me.LbLMaxKalmanCap)
        Me.TabCalibration.Controls.Add(Me.LbLAverJacobCap)
        Me.TabCalibration.Controls.Add(Me.LbLMaxAvYefimCap)
        Me.TabCalibration.Controls.Add(Me.LbLAverKalmanSD)
        Me.TabCalibration.Controls.Add(Me.LbLMaxKalmanSD)
        Me.TabCalibration.Controls.Add(Me.LbLAverJacobSD)
        Me.TabCalibration.Controls.Add(Me.LbLMaxAvYefimSD)
        Me.TabCalibration.Controls.Add(Me.LbLAverKalman)
        Me.TabCalibration.Controls.Add(Me.LbLMaxKalman)
        Me.TabCalibration.Controls.Add(Me.LbLAverJacob)
        Me.TabCalibration.Controls.Add(Me.LbLMaxAvYefim)
        Me.TabCalibration.Controls.Add(Me.LbLCounterStatistiics)
        ' The start button is added near the end, so it sits low in the z-order. Nothing in this
        ' method overlaps it: it spans x 17–88 and the large weight label starts at x 108.
        Me.TabCalibration.Controls.Add(Me.btnStartStatistics)
        ' GroupBox1 and GrStaticWeight are added last, so they lie behind all earlier children
        ' wherever their bounds overlap.
        Me.TabCalibration.Controls.Add(Me.GroupBox1)
        Me.TabCalibration.Controls.Add(Me.GrStaticWeight)
        ' Font is an ambient property. Any child below that sets no Font of its own, such as
        ' btnClearStatistics, btnStopStatistics and btnStartStatistics, draws with this 8.25-point
        ' regular face.
        Me.TabCalibration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' ForeColor is also ambient. Children without their own ForeColor, such as the gray
        ' row-name labels, draw their text in this black.
        Me.TabCalibration.ForeColor = System.Drawing.Color.Black
        ' Offset (4, 22) and size 770x368 place the page inside its parent. The child coordinates
        ' below are all measured from this page's top-left corner.
        Me.TabCalibration.Location = New System.Drawing.Point(4, 22)
        Me.TabCalibration.Name = "TabCalibration"
        Me.TabCalibration.Size = New System.Drawing.Size(770, 368)
        ' TabIndex 1 only orders this page among its siblings in the parent's Controls collection.
        Me.TabCalibration.TabIndex = 1
        ' The caption comes from the constant cTabNameAdvanced rather than a literal, so it
        ' changes wherever that constant is defined.
        Me.TabCalibration.Text = cTabNameAdvanced
        '
        'LbLUnit_Std_dev
        '
        Me.LbLUnit_Std_dev.BackColor = System.Drawing.SystemColors.ControlLight
        ' The unit labels share the ControlLight background and sunken border of the row-name
        ' labels, so the units read as part of the fixed table frame rather than as values.
        Me.LbLUnit_Std_dev.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLUnit_Std_dev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (200, 144) puts this unit on the Std.Dev. row, level with LbLNameStatStdDev and
        ' LbLAverJacobSD, which are also at y 144.
        Me.LbLUnit_Std_dev.Location = New System.Drawing.Point(200, 144)
        Me.LbLUnit_Std_dev.Name = "LbLUnit_Std_dev"
        Me.LbLUnit_Std_dev.Size = New System.Drawing.Size(36, 20)
        Me.LbLUnit_Std_dev.TabIndex = 177
        ' This row shows "g", while the item and average rows below show "ton". A code change that
        ' switches units has to update each of these three labels on its own.
        Me.LbLUnit_Std_dev.Text = "g"
        ' MiddleLeft keeps the unit text against the left edge. The value column at x 135 with
        ' width 60 ends at 195, so the unit starts 5 pixels after the number it qualifies.
        Me.LbLUnit_Std_dev.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnit_Aver
        '
        Me.LbLUnit_Aver.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLUnit_Aver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLUnit_Aver.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' y 118 matches the Average row, with LbLNameStatAver at 116 and LbLAverJacobAver at 118.
        Me.LbLUnit_Aver.Location = New System.Drawing.Point(200, 118)
        Me.LbLUnit_Aver.Name = "LbLUnit_Aver"
        Me.LbLUnit_Aver.Size = New System.Drawing.Size(36, 20)
        Me.LbLUnit_Aver.TabIndex = 176
        Me.LbLUnit_Aver.Text = "ton"
        Me.LbLUnit_Aver.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnit_Item
        '
        Me.LbLUnit_Item.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLUnit_Item.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLUnit_Item.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' y 92 matches the item row, which is LbLCounterStatistiics at y 91 and LbLAverJacob at y
        ' 92.
        Me.LbLUnit_Item.Location = New System.Drawing.Point(200, 92)
        Me.LbLUnit_Item.Name = "LbLUnit_Item"
        Me.LbLUnit_Item.Size = New System.Drawing.Size(36, 20)
        Me.LbLUnit_Item.TabIndex = 175
        Me.LbLUnit_Item.Text = "ton"
        Me.LbLUnit_Item.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnderCounterName
        '
        Me.LbLUnderCounterName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLUnderCounterName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' The counter names use 11.25-point regular type, one step smaller and lighter than the
        ' 12-point bold names of the statistics rows above.
        Me.LbLUnderCounterName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Under row sits 27 pixels below the Over row (198 versus 171). It starts one pixel
        ' further right (13 versus 12) and is 6 pixels wider (112 versus 106).
        Me.LbLUnderCounterName.Location = New System.Drawing.Point(13, 198)
        Me.LbLUnderCounterName.Name = "LbLUnderCounterName"
        Me.LbLUnderCounterName.Size = New System.Drawing.Size(112, 20)
        Me.LbLUnderCounterName.TabIndex = 174
        Me.LbLUnderCounterName.Text = "Under Counter"
        Me.LbLUnderCounterName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' With UseMnemonic off, an ampersand in Text is drawn literally instead of underlining the
        ' next character as an access key.
        Me.LbLUnderCounterName.UseMnemonic = False
        '
        'LbLUnderCounter
        '
        Me.LbLUnderCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ' The nested CType calls narrow each literal to Byte, then widen it to Integer for
        ' FromArgb. This bounds each channel to 0–255, and an out-of-range constant would fail to
        ' compile. Three arguments give an opaque color, here red 255, green 255, blue 192.
        Me.LbLUnderCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLUnderCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' Red bold text on the tinted background marks the counter as a live value, unlike the
        ' black captions to its left.
        Me.LbLUnderCounter.ForeColor = System.Drawing.Color.Red
        ' x 135 lines the counter up with the value column used by the item, average and std-dev
        ' rows, so all numbers share one vertical edge.
        Me.LbLUnderCounter.Location = New System.Drawing.Point(135, 198)
        Me.LbLUnderCounter.Name = "LbLUnderCounter"
        Me.LbLUnderCounter.Size = New System.Drawing.Size(58, 20)
        Me.LbLUnderCounter.TabIndex = 173
        ' The initial text is "0" and is shown before anything else writes to the label.
        Me.LbLUnderCounter.Text = "0"
        Me.LbLUnderCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLUnderCounter.UseMnemonic = False
        '
        'LbLOverCounterName
        '
        Me.LbLOverCounterName.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLOverCounterName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOverCounterName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOverCounterName.Location = New System.Drawing.Point(12, 171)
        Me.LbLOverCounterName.Name = "LbLOverCounterName"
        Me.LbLOverCounterName.Size = New System.Drawing.Size(106, 20)
        Me.LbLOverCounterName.TabIndex = 172
        Me.LbLOverCounterName.Text = "Over Counter"
        Me.LbLOverCounterName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLOverCounterName.UseMnemonic = False
        '
        'LbLOverCounter
        '
        Me.LbLOverCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ' The over-counter repeats the under-counter's styling exactly. Only the y position (171),
        ' the name and the TabIndex differ.
        Me.LbLOverCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOverCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOverCounter.ForeColor = System.Drawing.Color.Red
        Me.LbLOverCounter.Location = New System.Drawing.Point(135, 171)
        Me.LbLOverCounter.Name = "LbLOverCounter"
        Me.LbLOverCounter.Size = New System.Drawing.Size(58, 20)
        Me.LbLOverCounter.TabIndex = 171
        ' This counter also starts at "0". Its width of 58 is 2 pixels narrower than the 60-pixel
        ' value labels it lines up with.
        Me.LbLOverCounter.Text = "0"
        Me.LbLOverCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLOverCounter.UseMnemonic = False
        '
        'LbLAdvanced
        '
        Me.LbLAdvanced.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ' LbLAdvanced is a large tinted panel of centered bold text that fills x 520–708 and y
        ' 20–188 at the right of the page.
        Me.LbLAdvanced.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAdvanced.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAdvanced.Location = New System.Drawing.Point(520, 20)
        Me.LbLAdvanced.Name = "LbLAdvanced"
        Me.LbLAdvanced.Size = New System.Drawing.Size(188, 168)
        Me.LbLAdvanced.TabIndex = 170
        ' The text "IMS advanced" is centered in both directions by the MiddleCenter alignment
        ' below.
        Me.LbLAdvanced.Text = "IMS advanced"
        Me.LbLAdvanced.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' LbLAdvanced starts hidden. Because it is added before the group boxes, it would draw
        ' above any of them that reached into its area.
        Me.LbLAdvanced.Visible = False
        '
        'GrNewCorrectionFactor
        '
        Me.GrNewCorrectionFactor.BackColor = System.Drawing.SystemColors.ActiveBorder
        ' These six controls belong to the group, so their Locations below are measured from the
        ' group's corner, not from the page's.
        Me.GrNewCorrectionFactor.Controls.Add(Me.LbLUnitStaticWgt)
        Me.GrNewCorrectionFactor.Controls.Add(Me.btnOKCorrectionFactor)
        Me.GrNewCorrectionFactor.Controls.Add(Me.LbLCorrectionFactorCalib)
        Me.GrNewCorrectionFactor.Controls.Add(Me.Label7)
        Me.GrNewCorrectionFactor.Controls.Add(Me.LbLStaticWeightCalib)
        Me.GrNewCorrectionFactor.Controls.Add(Me.txtStaticWeightCalib)
        ' At (254, 64) with size 254x156 the group spans x 254–508 and y 64–220. Its children must
        ' fit inside that box; for example, the Save button reaches x 244 of the 254 available.
        Me.GrNewCorrectionFactor.Location = New System.Drawing.Point(254, 64)
        Me.GrNewCorrectionFactor.Name = "GrNewCorrectionFactor"
        Me.GrNewCorrectionFactor.Size = New System.Drawing.Size(254, 156)
        Me.GrNewCorrectionFactor.TabIndex = 169
        ' With TabStop off, the group itself is not a focus target. Tab moves straight into its
        ' children in their own TabIndex order.
        Me.GrNewCorrectionFactor.TabStop = False
        Me.GrNewCorrectionFactor.Text = "Correction Factor"
        '
        'LbLUnitStaticWgt
        '
        Me.LbLUnitStaticWgt.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLUnitStaticWgt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLUnitStaticWgt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (184, 24) places the unit just right of txtStaticWeightCalib, which starts at x 116 and
        ' is 62 wide, so it ends at 178 and leaves a 6-pixel gap.
        Me.LbLUnitStaticWgt.Location = New System.Drawing.Point(184, 24)
        Me.LbLUnitStaticWgt.Name = "LbLUnitStaticWgt"
        Me.LbLUnitStaticWgt.Size = New System.Drawing.Size(36, 22)
        Me.LbLUnitStaticWgt.TabIndex = 23
        Me.LbLUnitStaticWgt.Text = "ton"
        Me.LbLUnitStaticWgt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOKCorrectionFactor
        '
        Me.btnOKCorrectionFactor.Enabled = False
        ' The button starts disabled (set just above), so it cannot be clicked until something
        ' sets Enabled to True. Its bold red font matches the live-value labels.
        Me.btnOKCorrectionFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnOKCorrectionFactor.ForeColor = System.Drawing.Color.Red
        ' At (196, 104) with size 48x34 the Save button occupies x 196–244 and y 104–138, lower
        ' right in the group and clear of the text box at y 24.
        Me.btnOKCorrectionFactor.Location = New System.Drawing.Point(196, 104)
        Me.btnOKCorrectionFactor.Name = "btnOKCorrectionFactor"
        Me.btnOKCorrectionFactor.Size = New System.Drawing.Size(48, 34)
        Me.btnOKCorrectionFactor.TabIndex = 22
        Me.btnOKCorrectionFactor.Text = "Save"
        '
        'LbLCorrectionFactorCalib
        '
        Me.LbLCorrectionFactorCalib.BackColor = System.Drawing.SystemColors.ControlLight
        ' No Text is assigned to this label here, so it shows nothing until code writes to it.
        Me.LbLCorrectionFactorCalib.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLCorrectionFactorCalib.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (108, 116) puts the value label just right of Label7, which spans x 12–104, and level
        ' with that caption's lower half (y 80–139).
        Me.LbLCorrectionFactorCalib.Location = New System.Drawing.Point(108, 116)
        Me.LbLCorrectionFactorCalib.Name = "LbLCorrectionFactorCalib"
        Me.LbLCorrectionFactorCalib.Size = New System.Drawing.Size(67, 20)
        Me.LbLCorrectionFactorCalib.TabIndex = 12
        Me.LbLCorrectionFactorCalib.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 80)
        Me.Label7.Name = "Label7"
        ' Label7 is given a 92x59 box, three times the height of the one-line labels, so that "New
        ' Correction Factor" wraps onto several lines. Label.AutoSize is left at its default here,
        ' so the size stays fixed.
        Me.Label7.Size = New System.Drawing.Size(92, 59)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "New Correction Factor"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLStaticWeightCalib
        '
        Me.LbLStaticWeightCalib.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLStaticWeightCalib.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLStaticWeightCalib.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The caption sits at (16, 26), two pixels lower than the text box at y 24, so the taller
        ' text box and the label share a visual baseline.
        Me.LbLStaticWeightCalib.Location = New System.Drawing.Point(16, 26)
        Me.LbLStaticWeightCalib.Name = "LbLStaticWeightCalib"
        Me.LbLStaticWeightCalib.Size = New System.Drawing.Size(91, 20)
        Me.LbLStaticWeightCalib.TabIndex = 10
        Me.LbLStaticWeightCalib.Text = "Static Weight:"
        Me.LbLStaticWeightCalib.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStaticWeightCalib
        '
        Me.txtStaticWeightCalib.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The text box takes its bold 9.75-point font from its own block, not from the group, so
        ' its digits match the unit label beside it.
        Me.txtStaticWeightCalib.Location = New System.Drawing.Point(116, 24)
        Me.txtStaticWeightCalib.Name = "txtStaticWeightCalib"
        Me.txtStaticWeightCalib.Size = New System.Drawing.Size(62, 22)
        ' TabIndex 9 is the lowest among the group's focusable children; the Save button has 22.
        ' Focus entering the group therefore reaches the weight entry before Save.
        Me.txtStaticWeightCalib.TabIndex = 9
        ' The box starts holding "0" rather than being blank.
        Me.txtStaticWeightCalib.Text = "0"
        '
        'btnClearStatistics
        '
        Me.btnClearStatistics.Enabled = False
        ' Clear and Stop both start disabled, while Start keeps the default Enabled = True. Only
        ' Start can be clicked at first. Left to right, the three buttons sit at x 17, 319 and
        ' 408.
        Me.btnClearStatistics.Location = New System.Drawing.Point(319, 18)
        Me.btnClearStatistics.Name = "btnClearStatistics"
        Me.btnClearStatistics.Size = New System.Drawing.Size(71, 34)
        Me.btnClearStatistics.TabIndex = 30
        Me.btnClearStatistics.Text = "Clear Statistics"
        '
        'LbLDynamicWeight
        '
        Me.LbLDynamicWeight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' The dynamic weight uses the largest type on the page, 20.25-point bold, for the main
        ' reading.
        Me.LbLDynamicWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (108, 16) with width 156 fills x 108–264, between Start (ending at 88) and Clear
        ' (starting at 319).
        Me.LbLDynamicWeight.Location = New System.Drawing.Point(108, 16)
        Me.LbLDynamicWeight.Name = "LbLDynamicWeight"
        Me.LbLDynamicWeight.Size = New System.Drawing.Size(156, 32)
        Me.LbLDynamicWeight.TabIndex = 29
        Me.LbLDynamicWeight.Text = "0"
        Me.LbLDynamicWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLNameStatSuccess
        '
        Me.LbLNameStatSuccess.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLNameStatSuccess.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLNameStatSuccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Success name sits at y 246, the same row as LbLAverJacobCounter, so the two form a
        ' pair well below the other statistics rows.
        Me.LbLNameStatSuccess.Location = New System.Drawing.Point(12, 246)
        Me.LbLNameStatSuccess.Name = "LbLNameStatSuccess"
        Me.LbLNameStatSuccess.Size = New System.Drawing.Size(72, 20)
        Me.LbLNameStatSuccess.TabIndex = 28
        Me.LbLNameStatSuccess.Text = "Success"
        Me.LbLNameStatSuccess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLNameStatSuccess.UseMnemonic = False
        ' Both the Success name and its counter LbLAverJacobCounter start hidden, so the whole row
        ' is empty by default.
        Me.LbLNameStatSuccess.Visible = False
        '
        'LbLNameStatStdDev
        '
        Me.LbLNameStatStdDev.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLNameStatStdDev.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLNameStatStdDev.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Std.Dev. row name at y 144 lines up with the visible SD value and its "g" unit.
        Me.LbLNameStatStdDev.Location = New System.Drawing.Point(12, 144)
        Me.LbLNameStatStdDev.Name = "LbLNameStatStdDev"
        Me.LbLNameStatStdDev.Size = New System.Drawing.Size(84, 20)
        Me.LbLNameStatStdDev.TabIndex = 27
        Me.LbLNameStatStdDev.Text = "Std.Dev."
        Me.LbLNameStatStdDev.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLNameStatAver
        '
        Me.LbLNameStatAver.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLNameStatAver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLNameStatAver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Average name is 23 pixels tall, 3 more than the other row names, and starts at y 116
        ' so it centers on the values at y 118.
        Me.LbLNameStatAver.Location = New System.Drawing.Point(12, 116)
        Me.LbLNameStatAver.Name = "LbLNameStatAver"
        Me.LbLNameStatAver.Size = New System.Drawing.Size(84, 23)
        Me.LbLNameStatAver.TabIndex = 26
        Me.LbLNameStatAver.Text = "Average"
        Me.LbLNameStatAver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLAverKalmanAver
        '
        Me.LbLAverKalmanAver.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ' Each statistics column keeps one background tint on every row, so readers can tell
        ' columns apart by color. Column x 135 is 255/255/192, x 232 is 255/192/192, x 322 is
        ' 192/255/192 and x 416 is 192/255/255.
        Me.LbLAverKalmanAver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverKalmanAver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverKalmanAver.ForeColor = System.Drawing.Color.Red
        ' (416, 118) puts this label in the rightmost column on the Average row.
        Me.LbLAverKalmanAver.Location = New System.Drawing.Point(416, 118)
        Me.LbLAverKalmanAver.Name = "LbLAverKalmanAver"
        Me.LbLAverKalmanAver.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverKalmanAver.TabIndex = 25
        Me.LbLAverKalmanAver.Text = "0"
        Me.LbLAverKalmanAver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Every label in the x 322 and x 416 columns starts hidden, as does every label in the x
        ' 232 column.
        Me.LbLAverKalmanAver.Visible = False
        '
        'LbLMaxKalmanAver
        '
        Me.LbLMaxKalmanAver.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxKalmanAver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxKalmanAver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxKalmanAver.ForeColor = System.Drawing.Color.Red
        ' (322, 118) is the Average row of the third column, which lies inside the bounds of
        ' GrNewCorrectionFactor.
        Me.LbLMaxKalmanAver.Location = New System.Drawing.Point(322, 118)
        Me.LbLMaxKalmanAver.Name = "LbLMaxKalmanAver"
        Me.LbLMaxKalmanAver.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxKalmanAver.TabIndex = 24
        Me.LbLMaxKalmanAver.Text = "0"
        Me.LbLMaxKalmanAver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxKalmanAver.Visible = False
        '
        'LbLAverJacobAver
        '
        Me.LbLAverJacobAver.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLAverJacobAver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverJacobAver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverJacobAver.ForeColor = System.Drawing.Color.Red
        ' (135, 118) is the Average row of the first column.
        Me.LbLAverJacobAver.Location = New System.Drawing.Point(135, 118)
        Me.LbLAverJacobAver.Name = "LbLAverJacobAver"
        Me.LbLAverJacobAver.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverJacobAver.TabIndex = 23
        Me.LbLAverJacobAver.Text = "0"
        ' No Visible line follows, so this label keeps the default and is shown. Of the statistics
        ' columns, only the one at x 135 is visible at start.
        Me.LbLAverJacobAver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLMaxAvYefimAver
        '
        Me.LbLMaxAvYefimAver.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxAvYefimAver.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxAvYefimAver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxAvYefimAver.ForeColor = System.Drawing.Color.Red
        ' (232, 118) is the second column, whose left edge falls inside the unit labels' span of x
        ' 200–236.
        Me.LbLMaxAvYefimAver.Location = New System.Drawing.Point(232, 118)
        Me.LbLMaxAvYefimAver.Name = "LbLMaxAvYefimAver"
        Me.LbLMaxAvYefimAver.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxAvYefimAver.TabIndex = 22
        Me.LbLMaxAvYefimAver.Text = "0"
        Me.LbLMaxAvYefimAver.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxAvYefimAver.Visible = False
        '
        'btnStopStatistics
        '
        Me.btnStopStatistics.Enabled = False
        ' At (408, 18) with width 71, Stop ends at 479, level with the other two statistics
        ' buttons along y 18–52.
        Me.btnStopStatistics.Location = New System.Drawing.Point(408, 18)
        Me.btnStopStatistics.Name = "btnStopStatistics"
        Me.btnStopStatistics.Size = New System.Drawing.Size(71, 34)
        ' TabIndex 21 sits between Start (2) and Clear (30), so keyboard focus moves Start, then
        ' Stop, then Clear, even though Clear is drawn to the left of Stop.
        Me.btnStopStatistics.TabIndex = 21
        Me.btnStopStatistics.Text = "Stop Statistics"
        '
        'LbLAverKalmanCounter
        '
        Me.LbLAverKalmanCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ' The counter row is at y 168 for the two right-hand columns and the x 232 column.
        Me.LbLAverKalmanCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverKalmanCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverKalmanCounter.ForeColor = System.Drawing.Color.Red
        Me.LbLAverKalmanCounter.Location = New System.Drawing.Point(416, 168)
        ' (416, 168) puts this counter at the bottom of the rightmost column, three 26-pixel rows
        ' below the Average row at 118.
        Me.LbLAverKalmanCounter.Name = "LbLAverKalmanCounter"
        Me.LbLAverKalmanCounter.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverKalmanCounter.TabIndex = 20
        Me.LbLAverKalmanCounter.Text = "0"
        Me.LbLAverKalmanCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLAverKalmanCounter.Visible = False
        '
        'LbLMaxKalmanCounter
        '
        Me.LbLMaxKalmanCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxKalmanCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxKalmanCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxKalmanCounter.ForeColor = System.Drawing.Color.Red
        Me.LbLMaxKalmanCounter.Location = New System.Drawing.Point(322, 168)
        Me.LbLMaxKalmanCounter.Name = "LbLMaxKalmanCounter"
        Me.LbLMaxKalmanCounter.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxKalmanCounter.TabIndex = 19
        Me.LbLMaxKalmanCounter.Text = "0"
        Me.LbLMaxKalmanCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxKalmanCounter.Visible = False
        '
        'LbLAverJacobCounter
        '
        Me.LbLAverJacobCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLAverJacobCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverJacobCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverJacobCounter.ForeColor = System.Drawing.Color.Red
        ' Unlike the other counters, this one is at (131, 246). That puts it in the Success row, 4
        ' pixels left of its column's x 135.
        Me.LbLAverJacobCounter.Location = New System.Drawing.Point(131, 246)
        Me.LbLAverJacobCounter.Name = "LbLAverJacobCounter"
        Me.LbLAverJacobCounter.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverJacobCounter.TabIndex = 18
        Me.LbLAverJacobCounter.Text = "0"
        Me.LbLAverJacobCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Mnemonic parsing is off here, so a value containing "&" is drawn as-is.
        Me.LbLAverJacobCounter.UseMnemonic = False
        ' This counter starts hidden even though the rest of its column is visible.
        Me.LbLAverJacobCounter.Visible = False
        '
        'LbLMaxAvYefimCounter
        '
        Me.LbLMaxAvYefimCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxAvYefimCounter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxAvYefimCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxAvYefimCounter.ForeColor = System.Drawing.Color.Red
        ' (232, 168) is the second column's counter slot in the y 168 row.
        Me.LbLMaxAvYefimCounter.Location = New System.Drawing.Point(232, 168)
        Me.LbLMaxAvYefimCounter.Name = "LbLMaxAvYefimCounter"
        Me.LbLMaxAvYefimCounter.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxAvYefimCounter.TabIndex = 17
        Me.LbLMaxAvYefimCounter.Text = "0"
        Me.LbLMaxAvYefimCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Like the other counters, the ampersand is shown literally here.
        Me.LbLMaxAvYefimCounter.UseMnemonic = False
        Me.LbLMaxAvYefimCounter.Visible = False
        '
        'LbLAverKalmanCap
        '
        Me.LbLAverKalmanCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ' The caption row at y 62 labels each column. Captions share their column's tint so the
        ' header matches the cells below it.
        Me.LbLAverKalmanCap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverKalmanCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverKalmanCap.ForeColor = System.Drawing.Color.Red
        ' "Aver K" heads the column at x 416.
        Me.LbLAverKalmanCap.Location = New System.Drawing.Point(416, 62)
        Me.LbLAverKalmanCap.Name = "LbLAverKalmanCap"
        Me.LbLAverKalmanCap.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverKalmanCap.TabIndex = 16
        Me.LbLAverKalmanCap.Text = "Aver K"
        Me.LbLAverKalmanCap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLAverKalmanCap.Visible = False
        '
        'LbLMaxKalmanCap
        '
        Me.LbLMaxKalmanCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxKalmanCap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxKalmanCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxKalmanCap.ForeColor = System.Drawing.Color.Red
        ' "Max K" heads the column at x 322.
        Me.LbLMaxKalmanCap.Location = New System.Drawing.Point(322, 62)
        Me.LbLMaxKalmanCap.Name = "LbLMaxKalmanCap"
        Me.LbLMaxKalmanCap.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxKalmanCap.TabIndex = 15
        Me.LbLMaxKalmanCap.Text = "Max K"
        Me.LbLMaxKalmanCap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxKalmanCap.Visible = False
        '
        'LbLAverJacobCap
        '
        Me.LbLAverJacobCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLAverJacobCap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverJacobCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverJacobCap.ForeColor = System.Drawing.Color.Red
        ' At (107, 62) and 104 pixels wide, this caption spans x 107–211, wider than the 60-pixel
        ' values beneath it at 135–195, to fit "Aver(MxMn)".
        Me.LbLAverJacobCap.Location = New System.Drawing.Point(107, 62)
        Me.LbLAverJacobCap.Name = "LbLAverJacobCap"
        Me.LbLAverJacobCap.Size = New System.Drawing.Size(104, 20)
        Me.LbLAverJacobCap.TabIndex = 14
        ' The text is "Aver(MxMn)". It is the only caption not set to hidden, matching its visible
        ' column.
        Me.LbLAverJacobCap.Text = "Aver(MxMn)"
        Me.LbLAverJacobCap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLMaxAvYefimCap
        '
        Me.LbLMaxAvYefimCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxAvYefimCap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxAvYefimCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxAvYefimCap.ForeColor = System.Drawing.Color.Red
        ' Width 79 from x 222 covers 222–301, enclosing the column's 232–292 value cells so that
        ' "MaxAver" fits.
        Me.LbLMaxAvYefimCap.Location = New System.Drawing.Point(222, 62)
        Me.LbLMaxAvYefimCap.Name = "LbLMaxAvYefimCap"
        Me.LbLMaxAvYefimCap.Size = New System.Drawing.Size(79, 20)
        Me.LbLMaxAvYefimCap.TabIndex = 13
        Me.LbLMaxAvYefimCap.Text = "MaxAver"
        Me.LbLMaxAvYefimCap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxAvYefimCap.Visible = False
        '
        'LbLAverKalmanSD
        '
        Me.LbLAverKalmanSD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LbLAverKalmanSD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverKalmanSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverKalmanSD.ForeColor = System.Drawing.Color.Red
        ' The SD row uses y 142 for the hidden columns, two pixels above the visible column's 144.
        Me.LbLAverKalmanSD.Location = New System.Drawing.Point(416, 142)
        Me.LbLAverKalmanSD.Name = "LbLAverKalmanSD"
        Me.LbLAverKalmanSD.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverKalmanSD.TabIndex = 12
        Me.LbLAverKalmanSD.Text = "0"
        Me.LbLAverKalmanSD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLAverKalmanSD.Visible = False
        '
        'LbLMaxKalmanSD
        '
        Me.LbLMaxKalmanSD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxKalmanSD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxKalmanSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxKalmanSD.ForeColor = System.Drawing.Color.Red
        Me.LbLMaxKalmanSD.Location = New System.Drawing.Point(322, 142)
        Me.LbLMaxKalmanSD.Name = "LbLMaxKalmanSD"
        Me.LbLMaxKalmanSD.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxKalmanSD.TabIndex = 11
        Me.LbLMaxKalmanSD.Text = "0"
        Me.LbLMaxKalmanSD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxKalmanSD.Visible = False
        '
        'LbLAverJacobSD
        '
        Me.LbLAverJacobSD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLAverJacobSD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverJacobSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverJacobSD.ForeColor = System.Drawing.Color.Red
        ' The visible SD value sits at y 144, level with the Std.Dev. name and its "g" unit.
        Me.LbLAverJacobSD.Location = New System.Drawing.Point(135, 144)
        Me.LbLAverJacobSD.Name = "LbLAverJacobSD"
        Me.LbLAverJacobSD.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverJacobSD.TabIndex = 10
        Me.LbLAverJacobSD.Text = "0"
        Me.LbLAverJacobSD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLMaxAvYefimSD
        '
        Me.LbLMaxAvYefimSD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxAvYefimSD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxAvYefimSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxAvYefimSD.ForeColor = System.Drawing.Color.Red
        Me.LbLMaxAvYefimSD.Location = New System.Drawing.Point(232, 142)
        Me.LbLMaxAvYefimSD.Name = "LbLMaxAvYefimSD"
        Me.LbLMaxAvYefimSD.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxAvYefimSD.TabIndex = 9
        Me.LbLMaxAvYefimSD.Text = "0"
        Me.LbLMaxAvYefimSD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxAvYefimSD.Visible = False
        '
        'LbLAverKalman
        '
        Me.LbLAverKalman.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LbLAverKalman.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverKalman.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The value row at y 92 holds the per-item readings. Each column's value label uses the
        ' default black text, not red.
        Me.LbLAverKalman.Location = New System.Drawing.Point(416, 92)
        Me.LbLAverKalman.Name = "LbLAverKalman"
        Me.LbLAverKalman.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverKalman.TabIndex = 7
        Me.LbLAverKalman.Text = "0"
        Me.LbLAverKalman.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLAverKalman.Visible = False
        '
        'LbLMaxKalman
        '
        Me.LbLMaxKalman.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxKalman.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxKalman.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (322, 92) places this value inside GrNewCorrectionFactor's bounds, like every label in
        ' the x 322 column.
        Me.LbLMaxKalman.Location = New System.Drawing.Point(322, 92)
        Me.LbLMaxKalman.Name = "LbLMaxKalman"
        Me.LbLMaxKalman.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxKalman.TabIndex = 6
        Me.LbLMaxKalman.Text = "0"
        Me.LbLMaxKalman.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxKalman.Visible = False
        '
        'LbLAverJacob
        '
        Me.LbLAverJacob.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLAverJacob.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverJacob.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (135, 92) is the visible item value, followed by the "ton" unit at x 200.
        Me.LbLAverJacob.Location = New System.Drawing.Point(135, 92)
        Me.LbLAverJacob.Name = "LbLAverJacob"
        Me.LbLAverJacob.Size = New System.Drawing.Size(60, 20)
        Me.LbLAverJacob.TabIndex = 5
        Me.LbLAverJacob.Text = "0"
        Me.LbLAverJacob.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLMaxAvYefim
        '
        Me.LbLMaxAvYefim.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLMaxAvYefim.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLMaxAvYefim.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (232, 92) is the hidden second column's item value.
        Me.LbLMaxAvYefim.Location = New System.Drawing.Point(232, 92)
        Me.LbLMaxAvYefim.Name = "LbLMaxAvYefim"
        Me.LbLMaxAvYefim.Size = New System.Drawing.Size(60, 20)
        Me.LbLMaxAvYefim.TabIndex = 4
        Me.LbLMaxAvYefim.Text = "0"
        Me.LbLMaxAvYefim.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMaxAvYefim.Visible = False
        '
        'LbLCounterStatistiics
        '
        Me.LbLCounterStatistiics.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LbLCounterStatistiics.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLCounterStatistiics.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The counter caption at (12, 91) shares the y 92 row with the values. It starts as "Item
        ' #0" and is left-aligned, unlike the centered row names.
        Me.LbLCounterStatistiics.Location = New System.Drawing.Point(12, 91)
        Me.LbLCounterStatistiics.Name = "LbLCounterStatistiics"
        Me.LbLCounterStatistiics.Size = New System.Drawing.Size(114, 20)
        Me.LbLCounterStatistiics.TabIndex = 3
        Me.LbLCounterStatistiics.Text = "Item #0"
        Me.LbLCounterStatistiics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnStartStatistics
        '
        Me.btnStartStatistics.Location = New System.Drawing.Point(17, 18)
        ' Start has no Enabled line, so it starts clickable, and it has the page's lowest TabIndex
        ' among the three statistics buttons.
        Me.btnStartStatistics.Name = "btnStartStatistics"
        Me.btnStartStatistics.Size = New System.Drawing.Size(71, 34)
        Me.btnStartStatistics.TabIndex = 2
        Me.btnStartStatistics.Text = "Start Statistics"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GrCorrectionFactor2)
        ' GrCorrectionFactor2, the after-correction weight label, the counter label and the run
        ' button are all children of GroupBox1. Their positions below are measured from
        ' GroupBox1's corner.
        Me.GroupBox1.Controls.Add(Me.LbLDynWgtAfterCorrection)
        Me.GroupBox1.Controls.Add(Me.LbLCorrectionCounter)
        Me.GroupBox1.Controls.Add(Me.btnRunCalibProcess)
        ' Children of GroupBox1 that set no font inherit this 9.75-point regular face. btnStop,
        ' txtCorrectionFactor3 and btnSaveToBoardCorrFactor set none, so they use it.
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (4, 308) places the group near the page's lower left, under the counter and Success
        ' rows.
        Me.GroupBox1.Location = New System.Drawing.Point(4, 308)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(338, 192)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Static Weight"
        ' GroupBox1 starts hidden. Hiding a container hides every child inside it, so none of its
        ' controls show until this becomes True.
        Me.GroupBox1.Visible = False
        '
        'GrCorrectionFactor2
        '
        Me.GrCorrectionFactor2.Controls.Add(Me.btnStop)
        ' The nested group holds four controls: the current factor display, an entry box, and Save
        ' and Stop buttons.
        Me.GrCorrectionFactor2.Controls.Add(Me.txtCorrectionFactor3)
        Me.GrCorrectionFactor2.Controls.Add(Me.LbLCorrectionFactor)
        Me.GrCorrectionFactor2.Controls.Add(Me.btnSaveToBoardCorrFactor)
        ' (16, 72) inside GroupBox1 leaves space above for the after-correction weight label at y
        ' 24.
        Me.GrCorrectionFactor2.Location = New System.Drawing.Point(16, 72)
        Me.GrCorrectionFactor2.Name = "GrCorrectionFactor2"
        ' The nested group is 296x100, so its children must stay within x 0–296. The Save button
        ' reaches 284 and Stop reaches 286.
        Me.GrCorrectionFactor2.Size = New System.Drawing.Size(296, 100)
        Me.GrCorrectionFactor2.TabIndex = 7
        Me.GrCorrectionFactor2.TabStop = False
        Me.GrCorrectionFactor2.Text = "Correction Factor"
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(212, 62)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(74, 34)
        Me.btnStop.TabIndex = 10
        Me.btnStop.Text = "Stop"
        '
        'txtCorrectionFactor3
        '
        Me.txtCorrectionFactor3.Location = New System.Drawing.Point(16, 68)
        Me.txtCorrectionFactor3.Name = "txtCorrectionFactor3"
        Me.txtCorrectionFactor3.Size = New System.Drawing.Size(128, 22)
        Me.txtCorrectionFactor3.TabIndex = 9
        ' The initial text comes from the constant cDCorrectionFactor, so the box opens showing
        ' that default rather than "0".
        Me.txtCorrectionFactor3.Text = cDCorrectionFactor
        '
        'LbLCorrectionFactor
        '
        Me.LbLCorrectionFactor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' The factor display uses 20.25-point bold, the same size as the dynamic weight on the
        ' page, for the current value.
        Me.LbLCorrectionFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLCorrectionFactor.Location = New System.Drawing.Point(16, 20)
        Me.LbLCorrectionFactor.Name = "LbLCorrectionFactor"
        ' The 126x32 size matches the entry box's width almost exactly (128), so the value and its
        ' edit field line up in one column.
        Me.LbLCorrectionFactor.Size = New System.Drawing.Size(126, 32)
        Me.LbLCorrectionFactor.TabIndex = 8
        Me.LbLCorrectionFactor.Text = "0"
        Me.LbLCorrectionFactor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSaveToBoardCorrFactor
        '
        Me.btnSaveToBoardCorrFactor.Location = New System.Drawing.Point(166, 20)
        ' Save to Board spans x 166–284 on the factor label's row, y 20–54.
        Me.btnSaveToBoardCorrFactor.Name = "btnSaveToBoardCorrFactor"
        Me.btnSaveToBoardCorrFactor.Size = New System.Drawing.Size(118, 34)
        Me.btnSaveToBoardCorrFactor.TabIndex = 7
        Me.btnSaveToBoardCorrFactor.Text = "Save to Board"
        '
        'LbLDynWgtAfterCorrection
        '
        Me.LbLDynWgtAfterCorrection.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' The after-correction weight uses the same 20.25-point bold style as the other large
        ' readings.
        Me.LbLDynWgtAfterCorrection.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' (20, 24) places this label at the top of GroupBox1, above GrCorrectionFactor2, which
        ' starts at y 72.
        Me.LbLDynWgtAfterCorrection.Location = New System.Drawing.Point(20, 24)
        ' The Name string matches the field name, as with every other control in this method.
        Me.LbLDynWgtAfterCorrection.Name = "LbLDynWgtAfterCorrection"
    End Sub

End Class
