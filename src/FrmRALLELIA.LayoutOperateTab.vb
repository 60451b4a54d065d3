Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Lays out the operate tab and a few hidden helper controls by setting properties on controls
    ''' that are already fields of FrmRALLELIA. It constructs no controls itself, so every field
    ''' touched here must be assigned before this runs, or the first property access throws a
    ''' NullReferenceException. Parent and child links are made with Controls.Add, and each child's
    ''' Location is measured from its parent's client area, not from the form. DebuggerStepThrough
    ''' makes the debugger step over this method rather than into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeOperateTab()
        '
        ' clstPorts
        '
        Me.clstPorts.Location = New System.Drawing.Point(610, 242)
        ' With both TabStop and Visible off, the list box neither shows nor takes keyboard focus.
        ' It still keeps its name and its 73 by 34 bounds at (610, 242), so making it visible is
        ' enough to show it in that place.
        Me.clstPorts.Name = "clstPorts"
        Me.clstPorts.Size = New System.Drawing.Size(73, 34)
        ' TabIndex only orders focus among controls that share the same parent. The 148 here is
        ' compared with its siblings, not with the smaller numbers used inside the group boxes
        ' below.
        Me.clstPorts.TabIndex = 148
        Me.clstPorts.TabStop = False
        Me.clstPorts.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        ' Timer1 is a Windows Forms timer, so enabling it starts it. With an Interval of 500
        ' milliseconds it raises Tick about twice a second on the UI thread once the message loop
        ' is running. Changing Interval on a running timer takes effect for the next period, so
        ' the order of these two lines does not change the 500 ms rate.
        Me.Timer1.Interval = 500
        '
        'Cbx_Unit
        '
        Me.Cbx_Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        ' The items are added before Text is set, so the starting text "kg" already matches an
        ' entry, the second of the five. The list order g, kg, ton, oz, lb is also the index
        ' order, so SelectedIndex runs from 0 for g to 4 for lb.
        Me.Cbx_Unit.Items.AddRange(New Object() {"g", "kg", "ton", "oz", "lb"})
        Me.Cbx_Unit.Location = New System.Drawing.Point(520, 212)
        Me.Cbx_Unit.Name = "Cbx_Unit"
        Me.Cbx_Unit.Size = New System.Drawing.Size(47, 24)
        Me.Cbx_Unit.TabIndex = 149
        Me.Cbx_Unit.Text = "kg"
        ' The unit box starts hidden, like the LED display below. Setting Visible to True at run
        ' time is enough to show it at (520, 212) at its 47 by 24 size.
        Me.Cbx_Unit.Visible = False
        '
        'LED_CW_Wgt
        '
        Me.LED_CW_Wgt.BackColor = System.Drawing.Color.Black
        ' Both bevel borders are on and the style is Lowered, which gives the digit display a
        ' sunken frame around its black face.
        Me.LED_CW_Wgt.Bevel.InnerBorder = True
        Me.LED_CW_Wgt.Bevel.OutterBorder = True
        Me.LED_CW_Wgt.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Lowered
        ' Lit segments are red and unlit segments are black on a black background. Unlit segments
        ' therefore blend into the face, and only the active segments of each digit stand out.
        Me.LED_CW_Wgt.Digits.ActiveColor = System.Drawing.Color.Red
        Me.LED_CW_Wgt.Digits.AntiAlias = True
        ' Each digit cell is 16 pixels wide and 40 high, with 5 pixels between cells and 5-pixel
        ' segment strokes. Anti-aliasing smooths the segment edges.
        Me.LED_CW_Wgt.Digits.DigitHeight = 40
        Me.LED_CW_Wgt.Digits.DigitSpace = 5
        Me.LED_CW_Wgt.Digits.DigitWidth = 16
        Me.LED_CW_Wgt.Digits.InactiveColor = System.Drawing.Color.Black
        Me.LED_CW_Wgt.Digits.SegmentThickness = 5
        Me.LED_CW_Wgt.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LED_CW_Wgt.ForeColor = System.Drawing.Color.Black
        ' ImeMode Disable turns the input method editor off for this control, so no IME
        ' composition window opens while it has focus.
        Me.LED_CW_Wgt.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LED_CW_Wgt.Location = New System.Drawing.Point(396, 372)
        Me.LED_CW_Wgt.Name = "LED_CW_Wgt"
        Me.LED_CW_Wgt.Size = New System.Drawing.Size(32, 55)
        Me.LED_CW_Wgt.TabIndex = 151
        ' The starting digit string is shown only if the control is made visible before another
        ' value is written to its Text.
        Me.LED_CW_Wgt.Text = "78995439"
        Me.LED_CW_Wgt.Visible = False
        '
        'GrStatistics
        '
        Me.GrStatistics.Controls.Add(Me.txtWgt_is_Lower)
        Me.GrStatistics.Controls.Add(Me.txtWgt_is_Upper)
        Me.GrStatistics.Controls.Add(Me.txtWgt_is_Normal)
        Me.GrStatistics.Controls.Add(Me.LbLWgt_is_Upper)
        Me.GrStatistics.Controls.Add(Me.LbLWgt_is_Lower)
        Me.GrStatistics.Controls.Add(Me.LbLWgt_is_Normal)
        ' The group's bold font is ambient, so any child that sets no Font of its own inherits it.
        ' Each text box and caption below sets its own regular font, which keeps the bold to the
        ' group's title only.
        Me.GrStatistics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrStatistics.Location = New System.Drawing.Point(494, 256)
        Me.GrStatistics.Name = "GrStatistics"
        ' The 184 by 144 group holds its children with room to spare: the text boxes end at x 168,
        ' and the lowest one, txtWgt_is_Lower, ends at y 100.
        Me.GrStatistics.Size = New System.Drawing.Size(184, 144)
        Me.GrStatistics.TabIndex = 154
        ' TabStop is off for the group itself, so pressing Tab moves straight to the text boxes
        ' inside it.
        Me.GrStatistics.TabStop = False
        Me.GrStatistics.Text = "Statistics"
        '
        'txtWgt_is_Lower
        '
        Me.txtWgt_is_Lower.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtWgt_is_Lower.Location = New System.Drawing.Point(128, 80)
        Me.txtWgt_is_Lower.Name = "txtWgt_is_Lower"
        Me.txtWgt_is_Lower.Size = New System.Drawing.Size(40, 20)
        ' Within the group the tab order follows TabIndex: txtWgt_is_Normal (109), then
        ' txtWgt_is_Upper (110), then txtWgt_is_Lower (111). This differs from the top-to-bottom
        ' order on screen, which is Upper at y 36, Normal at y 60 and Lower at y 80.
        Me.txtWgt_is_Lower.TabIndex = 111
        ' The three boxes hold text, not numbers, so their starting values reach any reader of
        ' Text as the strings "4", "12" and "-5".
        Me.txtWgt_is_Lower.Text = "4"
        '
        'txtWgt_is_Upper
        '
        Me.txtWgt_is_Upper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtWgt_is_Upper.Location = New System.Drawing.Point(128, 36)
        Me.txtWgt_is_Upper.Name = "txtWgt_is_Upper"
        Me.txtWgt_is_Upper.Size = New System.Drawing.Size(40, 20)
        Me.txtWgt_is_Upper.TabIndex = 110
        Me.txtWgt_is_Upper.Text = "12"
        '
        'txtWgt_is_Normal
        '
        Me.txtWgt_is_Normal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtWgt_is_Normal.Location = New System.Drawing.Point(128, 60)
        Me.txtWgt_is_Normal.Name = "txtWgt_is_Normal"
        Me.txtWgt_is_Normal.Size = New System.Drawing.Size(40, 20)
        Me.txtWgt_is_Normal.TabIndex = 109
        ' The starting value "-5" shows that this box's text may begin with a minus sign. A
        ' TextBox places no limit on sign or digits.
        Me.txtWgt_is_Normal.Text = "-5"
        '
        'LbLWgt_is_Upper
        '
        Me.LbLWgt_is_Upper.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The captions start at x 8 and are right-aligned, so each one's text ends near its
        ' label's right edge. For this caption, x 8 plus width 108 gives 116, leaving 12 pixels
        ' before the text box at x 128.
        Me.LbLWgt_is_Upper.Location = New System.Drawing.Point(8, 40)
        Me.LbLWgt_is_Upper.Name = "LbLWgt_is_Upper"
        Me.LbLWgt_is_Upper.Size = New System.Drawing.Size(108, 16)
        Me.LbLWgt_is_Upper.TabIndex = 99
        Me.LbLWgt_is_Upper.Text = "Wgt_is_Upper"
        Me.LbLWgt_is_Upper.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbLWgt_is_Lower
        '
        Me.LbLWgt_is_Lower.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' Each caption's vertical band lies inside its box's 20-pixel band. Here the caption spans
        ' y 82 to 98, against the Lower box at y 80 to 100.
        Me.LbLWgt_is_Lower.Location = New System.Drawing.Point(8, 82)
        Me.LbLWgt_is_Lower.Name = "LbLWgt_is_Lower"
        Me.LbLWgt_is_Lower.Size = New System.Drawing.Size(100, 16)
        Me.LbLWgt_is_Lower.TabIndex = 98
        Me.LbLWgt_is_Lower.Text = "Wgt_is_Lower"
        Me.LbLWgt_is_Lower.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbLWgt_is_Normal
        '
        Me.LbLWgt_is_Normal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLWgt_is_Normal.Location = New System.Drawing.Point(8, 61)
        Me.LbLWgt_is_Normal.Name = "LbLWgt_is_Normal"
        ' This caption is 14 pixels high rather than 16, so it spans y 61 to 75. That fits it
        ' between the Upper caption, which ends at 56, and the Lower caption, which starts at 82.
        Me.LbLWgt_is_Normal.Size = New System.Drawing.Size(104, 14)
        Me.LbLWgt_is_Normal.TabIndex = 97
        Me.LbLWgt_is_Normal.Text = "Wgt_is_Normal"
        Me.LbLWgt_is_Normal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbLResolutionCap
        '
        Me.LbLResolutionCap.BackColor = System.Drawing.SystemColors.Control
        ' The caption and value labels form a pair: LbLResolutionCap carries the fixed text
        ' "Resolution = 1" and LbLResolution the bare value "1". Both start hidden and are added
        ' to TabOperate further down, so their coordinates are measured inside that tab page.
        Me.LbLResolutionCap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLResolutionCap.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLResolutionCap.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLResolutionCap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLResolutionCap.Location = New System.Drawing.Point(590, 70)
        Me.LbLResolutionCap.Name = "LbLResolutionCap"
        Me.LbLResolutionCap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLResolutionCap.Size = New System.Drawing.Size(106, 16)
        Me.LbLResolutionCap.TabIndex = 155
        Me.LbLResolutionCap.Text = "Resolution = 1"
        Me.LbLResolutionCap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LbLResolutionCap.Visible = False
        '
        'LbLResolution
        '
        Me.LbLResolution.BackColor = System.Drawing.SystemColors.Control
        Me.LbLResolution.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLResolution.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLResolution.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLResolution.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLResolution.Location = New System.Drawing.Point(694, 68)
        Me.LbLResolution.Name = "LbLResolution"
        Me.LbLResolution.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLResolution.Size = New System.Drawing.Size(28, 16)
        Me.LbLResolution.TabIndex = 156
        Me.LbLResolution.Text = "1"
        ' The value is centred in its 28-pixel box, while its caption is right-aligned toward it,
        ' so the two read as one phrase when shown.
        Me.LbLResolution.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLResolution.Visible = False
        '
        'TbC_CHW_Parameters
        '
        Me.TbC_CHW_Parameters.Controls.Add(Me.TabOperate)
        Me.TbC_CHW_Parameters.Controls.Add(Me.TabOperatorParamrters)
        Me.TbC_CHW_Parameters.Controls.Add(Me.TabGeneral)
        Me.TbC_CHW_Parameters.Controls.Add(Me.TabCalibration)
        ' HotTrack highlights a tab header while the mouse is over it.
        Me.TbC_CHW_Parameters.HotTrack = True
        ' The tab headers are 18 pixels high, so the page area begins below them; TabOperate's
        ' Location of (4, 22) sits just under the header strip.
        Me.TbC_CHW_Parameters.ItemSize = New System.Drawing.Size(50, 18)
        Me.TbC_CHW_Parameters.Location = New System.Drawing.Point(4, 122)
        Me.TbC_CHW_Parameters.Name = "TbC_CHW_Parameters"
        ' SelectedIndex 0 makes the form open on the first page added, TabOperate.
        Me.TbC_CHW_Parameters.SelectedIndex = 0
        ' On the form the tab control spans x 4 to 782 and y 122 to 516. The 770 by 368 page at
        ' (4, 22) inside it ends at x 774 and y 390, within those bounds.
        Me.TbC_CHW_Parameters.Size = New System.Drawing.Size(778, 394)
        Me.TbC_CHW_Parameters.TabIndex = 159
        '
        'TabOperate
        '
        Me.TabOperate.BackColor = System.Drawing.SystemColors.Control
        ' The Fixed3D border gives the page a sunken edge, and the system Control back color lets
        ' the page follow the Windows color scheme.
        Me.TabOperate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' Sixteen controls are added, and earlier ones lie in front of later ones. For example,
        ' GrTotalWeight (added second) and GrTotalSummery (added seventh) overlap between x 460
        ' and 652 and between y 169 and 193. If GrTotalWeight is made visible, it covers the
        ' bottom of the summary group.
        Me.TabOperate.Controls.Add(Me.GrProductNameOperate)
        Me.TabOperate.Controls.Add(Me.GrTotalWeight)
        Me.TabOperate.Controls.Add(Me.GrInputs)
        Me.TabOperate.Controls.Add(Me.LbLFail_Value)
        Me.TabOperate.Controls.Add(Me.LbLFailCounter)
        Me.TabOperate.Controls.Add(Me.GrErrors)
        Me.TabOperate.Controls.Add(Me.GrTotalSummery)
        Me.TabOperate.Controls.Add(Me.GrGraph)
        Me.TabOperate.Controls.Add(Me.GrOutputs)
        Me.TabOperate.Controls.Add(Me.GrLastSummery)
        Me.TabOperate.Controls.Add(Me.GrHistory)
        Me.TabOperate.Controls.Add(Me.LbLResolution)
        Me.TabOperate.Controls.Add(Me.LbLResolutionCap)
        Me.TabOperate.Controls.Add(Me.btnStartOperate)
        Me.TabOperate.Controls.Add(Me.LstbxHistoryWgt)
        Me.TabOperate.Controls.Add(Me.LbLStartOperate)
        Me.TabOperate.ForeColor = System.Drawing.Color.Black
        Me.TabOperate.Location = New System.Drawing.Point(4, 22)
        Me.TabOperate.Name = "TabOperate"
        Me.TabOperate.Size = New System.Drawing.Size(770, 368)
        ' TabIndex 2 does not move this page in the header strip. Page order comes from the
        ' Controls.Add sequence above, where this page comes first.
        Me.TabOperate.TabIndex = 2
        ' The caption comes from cTabNameOperate rather than a literal, so renaming the tab means
        ' changing that value where it is defined.
        Me.TabOperate.Text = cTabNameOperate
        '
        'GrProductNameOperate
        '
        Me.GrProductNameOperate.BackColor = System.Drawing.SystemColors.ControlDark
        ' The product-name banner spans the top of the page from x 207 to 752. Its single label
        ' fills 526 of the group's 545 pixels, starting 10 pixels in.
        Me.GrProductNameOperate.Controls.Add(Me.LbLProductNameOperate)
        Me.GrProductNameOperate.Location = New System.Drawing.Point(207, 4)
        Me.GrProductNameOperate.Name = "GrProductNameOperate"
        Me.GrProductNameOperate.Size = New System.Drawing.Size(545, 40)
        Me.GrProductNameOperate.TabIndex = 173
        Me.GrProductNameOperate.TabStop = False
        Me.GrProductNameOperate.Text = "Product Name"
        '
        'LbLProductNameOperate
        '
        Me.LbLProductNameOperate.BackColor = System.Drawing.Color.MediumBlue
        Me.LbLProductNameOperate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLProductNameOperate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLProductNameOperate.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLProductNameOperate.Location = New System.Drawing.Point(10, 15)
        Me.LbLProductNameOperate.Name = "LbLProductNameOperate"
        Me.LbLProductNameOperate.Size = New System.Drawing.Size(526, 20)
        Me.LbLProductNameOperate.TabIndex = 9
        Me.LbLProductNameOperate.Text = "0"
        Me.LbLProductNameOperate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrTotalWeight
        '
        Me.GrTotalWeight.BackColor = System.Drawing.SystemColors.ControlDark
        ' The total-weight group starts hidden, and a hidden container hides all its children. Its
        ' Clear button and green total label therefore stay out of sight until the group itself is
        ' shown.
        Me.GrTotalWeight.Controls.Add(Me.BtnClearTotalWeight)
        Me.GrTotalWeight.Controls.Add(Me.LbLTotalWeight)
        Me.GrTotalWeight.Location = New System.Drawing.Point(460, 169)
        Me.GrTotalWeight.Name = "GrTotalWeight"
        Me.GrTotalWeight.Size = New System.Drawing.Size(296, 110)
        Me.GrTotalWeight.TabIndex = 171
        Me.GrTotalWeight.TabStop = False
        Me.GrTotalWeight.Text = "Total Weight"
        Me.GrTotalWeight.Visible = False
        '
        'BtnClearTotalWeight
        '
        Me.BtnClearTotalWeight.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClearTotalWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Clear button (x 124 to 179) sits below the total label (x 36 to 264). Both are
        ' centred close to x 150 in the 296-pixel-wide group.
        Me.BtnClearTotalWeight.Location = New System.Drawing.Point(124, 76)
        Me.BtnClearTotalWeight.Name = "BtnClearTotalWeight"
        Me.BtnClearTotalWeight.Size = New System.Drawing.Size(55, 27)
        Me.BtnClearTotalWeight.TabIndex = 31
        Me.BtnClearTotalWeight.Text = "Clear"
        '
        'LbLTotalWeight
        '
        Me.LbLTotalWeight.BackColor = System.Drawing.Color.Green
        Me.LbLTotalWeight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLTotalWeight.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLTotalWeight.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLTotalWeight.Location = New System.Drawing.Point(36, 24)
        Me.LbLTotalWeight.Name = "LbLTotalWeight"
        Me.LbLTotalWeight.Size = New System.Drawing.Size(228, 42)
        Me.LbLTotalWeight.TabIndex = 30
        Me.LbLTotalWeight.Text = "0"
        Me.LbLTotalWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrInputs
        '
        Me.GrInputs.BackColor = System.Drawing.SystemColors.GrayText
        ' The four input lamps are added in reverse, 4 down to 1, so LbLInput4 has index 0 in
        ' GrInputs.Controls. Code that walks that collection by index meets them from 4 to 1, not
        ' from 1 to 4.
        Me.GrInputs.Controls.Add(Me.LbLInput4)
        Me.GrInputs.Controls.Add(Me.LbLInput3)
        Me.GrInputs.Controls.Add(Me.LbLInput2)
        Me.GrInputs.Controls.Add(Me.LbLInput1)
        Me.GrInputs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GrInputs.ForeColor = System.Drawing.Color.Black
        ' At (5, 293) and 188 by 43 pixels, the inputs group occupies the lower left of the page
        ' and ends at y 336.
        Me.GrInputs.Location = New System.Drawing.Point(5, 293)
        Me.GrInputs.Name = "GrInputs"
        Me.GrInputs.Size = New System.Drawing.Size(188, 43)
        Me.GrInputs.TabIndex = 170
        Me.GrInputs.TabStop = False
        Me.GrInputs.Text = "Inputs"
        '
        'LbLInput4
        '
        Me.LbLInput4.BackColor = System.Drawing.Color.Red
        Me.LbLInput4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLInput4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLInput4.ForeColor = System.Drawing.SystemColors.HighlightText
        ' The lamps sit about 29 to 30 pixels apart, at x 63, 92, 122 and 151. Each is 16 pixels
        ' wide (LbLInput1 is 15), and all sit at y 13 inside the 43-pixel-high group.
        Me.LbLInput4.Location = New System.Drawing.Point(151, 13)
        Me.LbLInput4.Name = "LbLInput4"
        Me.LbLInput4.Size = New System.Drawing.Size(16, 19)
        Me.LbLInput4.TabIndex = 15
        Me.LbLInput4.Text = "4"
        Me.LbLInput4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLInput3
        '
        Me.LbLInput3.BackColor = System.Drawing.Color.Red
        Me.LbLInput3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLInput3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLInput3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLInput3.Location = New System.Drawing.Point(122, 13)
        Me.LbLInput3.Name = "LbLInput3"
        Me.LbLInput3.Size = New System.Drawing.Size(16, 19)
        Me.LbLInput3.TabIndex = 14
        Me.LbLInput3.Text = "3"
        Me.LbLInput3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLInput2
        '
        Me.LbLInput2.BackColor = System.Drawing.Color.Red
        Me.LbLInput2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLInput2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLInput2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLInput2.Location = New System.Drawing.Point(92, 13)
        Me.LbLInput2.Name = "LbLInput2"
        Me.LbLInput2.Size = New System.Drawing.Size(16, 19)
        Me.LbLInput2.TabIndex = 13
        Me.LbLInput2.Text = "2"
        Me.LbLInput2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLInput1
        '
        Me.LbLInput1.BackColor = System.Drawing.Color.Red
        Me.LbLInput1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLInput1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLInput1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLInput1.Location = New System.Drawing.Point(63, 13)
        Me.LbLInput1.Name = "LbLInput1"
        Me.LbLInput1.Size = New System.Drawing.Size(15, 19)
        Me.LbLInput1.TabIndex = 12
        Me.LbLInput1.Text = "1"
        Me.LbLInput1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLFail_Value
        '
        Me.LbLFail_Value.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLFail_Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLFail_Value.ForeColor = System.Drawing.Color.Red
        Me.LbLFail_Value.Location = New System.Drawing.Point(614, 318)
        Me.LbLFail_Value.Name = "LbLFail_Value"
        Me.LbLFail_Value.Size = New System.Drawing.Size(59, 21)
        Me.LbLFail_Value.TabIndex = 168
        Me.LbLFail_Value.Text = "FailValue"
        Me.LbLFail_Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' This label is hidden, like LbLFailCounter below. The two share a column at x 614, with
        ' the counter at y 286 and this value at y 318.
        Me.LbLFail_Value.Visible = False
        '
        'LbLFailCounter
        '
        Me.LbLFailCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLFailCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLFailCounter.ForeColor = System.Drawing.Color.Red
        Me.LbLFailCounter.Location = New System.Drawing.Point(614, 286)
        Me.LbLFailCounter.Name = "LbLFailCounter"
        Me.LbLFailCounter.Size = New System.Drawing.Size(36, 21)
        Me.LbLFailCounter.TabIndex = 167
        Me.LbLFailCounter.Text = "failC"
        Me.LbLFailCounter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbLFailCounter.Visible = False
        '
        'GrErrors
        '
        Me.GrErrors.Controls.Add(Me.LbLErrorCode)
        Me.GrErrors.Controls.Add(Me.btnErrorClear)
        Me.GrErrors.Location = New System.Drawing.Point(670, 49)
        Me.GrErrors.Name = "GrErrors"
        Me.GrErrors.Size = New System.Drawing.Size(72, 70)
        Me.GrErrors.TabIndex = 166
        Me.GrErrors.TabStop = False
        Me.GrErrors.Text = "Errors"
        '
        'LbLErrorCode
        '
        Me.LbLErrorCode.BackColor = System.Drawing.Color.White
        Me.LbLErrorCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLErrorCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLErrorCode.ForeColor = System.Drawing.Color.Black
        Me.LbLErrorCode.Location = New System.Drawing.Point(11, 44)
        Me.LbLErrorCode.Name = "LbLErrorCode"
        Me.LbLErrorCode.Size = New System.Drawing.Size(49, 19)
        Me.LbLErrorCode.TabIndex = 164
        ' The error code label starts as "0", in black bold text centred on white.
        Me.LbLErrorCode.Text = "0"
        Me.LbLErrorCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnErrorClear
        '
        Me.btnErrorClear.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnErrorClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnErrorClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnErrorClear.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnErrorClear.Location = New System.Drawing.Point(10, 16)
        Me.btnErrorClear.Name = "btnErrorClear"
        Me.btnErrorClear.Size = New System.Drawing.Size(54, 26)
        Me.btnErrorClear.TabIndex = 163
        Me.btnErrorClear.Text = "Clear"
        '
        'GrTotalSummery
        '
        Me.GrTotalSummery.BackColor = System.Drawing.SystemColors.ControlDark
        ' The summary group is a small table built from labels. A header row at y 26 titles the
        ' columns Items (x 59), % (x 104) and Average (x 138). Below it come rows for Pass (y 46),
        ' Fail (65), Over (83), Under (101) and Total (120), each with a caption followed by
        ' count, percent and average cells.
        Me.GrTotalSummery.Controls.Add(Me.LbLTotalCapLT)
        Me.GrTotalSummery.Controls.Add(Me.LbLAverageTotalT)
        Me.GrTotalSummery.Controls.Add(Me.LbLPcentTotalT)
        Me.GrTotalSummery.Controls.Add(Me.LbLItemsTotalT)
        Me.GrTotalSummery.Controls.Add(Me.LbLUnderCapLT)
        Me.GrTotalSummery.Controls.Add(Me.LbLAverageUnderT)
        Me.GrTotalSummery.Controls.Add(Me.LbLPcentUnderT)
        Me.GrTotalSummery.Controls.Add(Me.LbLItemsUnderT)
        Me.GrTotalSummery.Controls.Add(Me.LbLOverCapLT)
        Me.GrTotalSummery.Controls.Add(Me.LbLAverageOverT)
        Me.GrTotalSummery.Controls.Add(Me.LbLPcentOverT)
        Me.GrTotalSummery.Controls.Add(Me.LbLItemsOverT)
        Me.GrTotalSummery.Controls.Add(Me.LbLFailCapLT)
        Me.GrTotalSummery.Controls.Add(Me.LbLAverageFailT)
        Me.GrTotalSummery.Controls.Add(Me.LbLPcentFailT)
        Me.GrTotalSummery.Controls.Add(Me.LbLItemsFailT)
        Me.GrTotalSummery.Controls.Add(Me.LbLPassCapLT)
        Me.GrTotalSummery.Controls.Add(Me.LbLAveragePassT)
        Me.GrTotalSummery.Controls.Add(Me.LbLPcentPassT)
        Me.GrTotalSummery.Controls.Add(Me.LbLItemsPassT)
        Me.GrTotalSummery.Controls.Add(Me.LbLAverageCapU)
        Me.GrTotalSummery.Controls.Add(Me.LbLPcentCapU)
        Me.GrTotalSummery.Controls.Add(Me.LbLItemsCapU)
        Me.GrTotalSummery.Controls.Add(Me.btnClearTotalSummery)
        ' At (438, 49) and 214 by 144 pixels, the group ends at x 652, leaving 18 pixels before
        ' GrErrors starts at x 670.
        Me.GrTotalSummery.Location = New System.Drawing.Point(438, 49)
        Me.GrTotalSummery.Name = "GrTotalSummery"
        Me.GrTotalSummery.Size = New System.Drawing.Size(214, 144)
        Me.GrTotalSummery.TabIndex = 165
        Me.GrTotalSummery.TabStop = False
        Me.GrTotalSummery.Text = "Total Summary"
        '
        'LbLTotalCapLT
        '
        Me.LbLTotalCapLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' In the Total row only the item count is visible, since its percent and average cells are
        ' hidden. Its count cell is 91 pixels wide, running from x 57 to 148, where the hidden
        ' percent cell sits.
        Me.LbLTotalCapLT.Location = New System.Drawing.Point(12, 120)
        Me.LbLTotalCapLT.Name = "LbLTotalCapLT"
        Me.LbLTotalCapLT.Size = New System.Drawing.Size(43, 15)
        Me.LbLTotalCapLT.TabIndex = 25
        Me.LbLTotalCapLT.Text = "Total:"
        '
        'LbLAverageTotalT
        '
        Me.LbLAverageTotalT.BackColor = System.Drawing.Color.Black
        Me.LbLAverageTotalT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageTotalT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageTotalT.ForeColor = System.Drawing.Color.White
        Me.LbLAverageTotalT.Location = New System.Drawing.Point(168, 120)
        Me.LbLAverageTotalT.Name = "LbLAverageTotalT"
        Me.LbLAverageTotalT.Size = New System.Drawing.Size(28, 15)
        Me.LbLAverageTotalT.TabIndex = 24
        Me.LbLAverageTotalT.Text = "0"
        Me.LbLAverageTotalT.Visible = False
        '
        'LbLPcentTotalT
        '
        Me.LbLPcentTotalT.BackColor = System.Drawing.Color.Black
        Me.LbLPcentTotalT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentTotalT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentTotalT.ForeColor = System.Drawing.Color.White
        Me.LbLPcentTotalT.Location = New System.Drawing.Point(148, 120)
        Me.LbLPcentTotalT.Name = "LbLPcentTotalT"
        Me.LbLPcentTotalT.Size = New System.Drawing.Size(16, 15)
        Me.LbLPcentTotalT.TabIndex = 23
        Me.LbLPcentTotalT.Text = "0"
        Me.LbLPcentTotalT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLPcentTotalT.Visible = False
        '
        'LbLItemsTotalT
        '
        Me.LbLItemsTotalT.BackColor = System.Drawing.Color.Black
        Me.LbLItemsTotalT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsTotalT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsTotalT.ForeColor = System.Drawing.Color.White
        Me.LbLItemsTotalT.Location = New System.Drawing.Point(57, 120)
        Me.LbLItemsTotalT.Name = "LbLItemsTotalT"
        Me.LbLItemsTotalT.Size = New System.Drawing.Size(91, 15)
        Me.LbLItemsTotalT.TabIndex = 22
        Me.LbLItemsTotalT.Text = "0"
        '
        'LbLUnderCapLT
        '
        Me.LbLUnderCapLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnderCapLT.Location = New System.Drawing.Point(17, 101)
        Me.LbLUnderCapLT.Name = "LbLUnderCapLT"
        Me.LbLUnderCapLT.Size = New System.Drawing.Size(38, 15)
        Me.LbLUnderCapLT.TabIndex = 21
        Me.LbLUnderCapLT.Text = "Under:"
        '
        'LbLAverageUnderT
        '
        Me.LbLAverageUnderT.BackColor = System.Drawing.Color.Red
        Me.LbLAverageUnderT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageUnderT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageUnderT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLAverageUnderT.Location = New System.Drawing.Point(138, 101)
        Me.LbLAverageUnderT.Name = "LbLAverageUnderT"
        Me.LbLAverageUnderT.Size = New System.Drawing.Size(60, 15)
        Me.LbLAverageUnderT.TabIndex = 20
        Me.LbLAverageUnderT.Text = "0"
        '
        'LbLPcentUnderT
        '
        Me.LbLPcentUnderT.BackColor = System.Drawing.Color.Red
        Me.LbLPcentUnderT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentUnderT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentUnderT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLPcentUnderT.Location = New System.Drawing.Point(100, 101)
        Me.LbLPcentUnderT.Name = "LbLPcentUnderT"
        Me.LbLPcentUnderT.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentUnderT.TabIndex = 19
        Me.LbLPcentUnderT.Text = "0"
        Me.LbLPcentUnderT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsUnderT
        '
        Me.LbLItemsUnderT.BackColor = System.Drawing.Color.Red
        Me.LbLItemsUnderT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsUnderT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsUnderT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLItemsUnderT.Location = New System.Drawing.Point(61, 101)
        Me.LbLItemsUnderT.Name = "LbLItemsUnderT"
        Me.LbLItemsUnderT.Size = New System.Drawing.Size(35, 15)
        Me.LbLItemsUnderT.TabIndex = 18
        Me.LbLItemsUnderT.Text = "0"
        '
        'LbLOverCapLT
        '
        Me.LbLOverCapLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOverCapLT.Location = New System.Drawing.Point(17, 83)
        Me.LbLOverCapLT.Name = "LbLOverCapLT"
        Me.LbLOverCapLT.Size = New System.Drawing.Size(38, 15)
        Me.LbLOverCapLT.TabIndex = 17
        Me.LbLOverCapLT.Text = "Over:"
        '
        'LbLAverageOverT
        '
        Me.LbLAverageOverT.BackColor = System.Drawing.Color.Red
        Me.LbLAverageOverT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageOverT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageOverT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLAverageOverT.Location = New System.Drawing.Point(138, 83)
        Me.LbLAverageOverT.Name = "LbLAverageOverT"
        Me.LbLAverageOverT.Size = New System.Drawing.Size(60, 15)
        Me.LbLAverageOverT.TabIndex = 16
        Me.LbLAverageOverT.Text = "0"
        '
        'LbLPcentOverT
        '
        Me.LbLPcentOverT.BackColor = System.Drawing.Color.Red
        Me.LbLPcentOverT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentOverT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentOverT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLPcentOverT.Location = New System.Drawing.Point(100, 83)
        Me.LbLPcentOverT.Name = "LbLPcentOverT"
        Me.LbLPcentOverT.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentOverT.TabIndex = 15
        Me.LbLPcentOverT.Text = "0"
        Me.LbLPcentOverT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsOverT
        '
        Me.LbLItemsOverT.BackColor = System.Drawing.Color.Red
        Me.LbLItemsOverT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsOverT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsOverT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLItemsOverT.Location = New System.Drawing.Point(61, 83)
        Me.LbLItemsOverT.Name = "LbLItemsOverT"
        Me.LbLItemsOverT.Size = New System.Drawing.Size(35, 15)
        Me.LbLItemsOverT.TabIndex = 14
        Me.LbLItemsOverT.Text = "0"
        '
        'LbLFailCapLT
        '
        Me.LbLFailCapLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLFailCapLT.Location = New System.Drawing.Point(12, 65)
        Me.LbLFailCapLT.Name = "LbLFailCapLT"
        Me.LbLFailCapLT.Size = New System.Drawing.Size(43, 15)
        Me.LbLFailCapLT.TabIndex = 13
        Me.LbLFailCapLT.Text = "Fail:"
        '
        'LbLAverageFailT
        '
        Me.LbLAverageFailT.BackColor = System.Drawing.Color.Red
        Me.LbLAverageFailT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageFailT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageFailT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLAverageFailT.Location = New System.Drawing.Point(138, 65)
        Me.LbLAverageFailT.Name = "LbLAverageFailT"
        Me.LbLAverageFailT.Size = New System.Drawing.Size(60, 15)
        Me.LbLAverageFailT.TabIndex = 12
        Me.LbLAverageFailT.Text = "0"
        ' In the Fail row the average cell is hidden, while its count and percent stay visible.
        ' The Over and Under rows show all three cells.
        Me.LbLAverageFailT.Visible = False
        '
        'LbLPcentFailT
        '
        Me.LbLPcentFailT.BackColor = System.Drawing.Color.Red
        Me.LbLPcentFailT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentFailT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentFailT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLPcentFailT.Location = New System.Drawing.Point(100, 65)
        Me.LbLPcentFailT.Name = "LbLPcentFailT"
        Me.LbLPcentFailT.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentFailT.TabIndex = 11
        Me.LbLPcentFailT.Text = "0"
        Me.LbLPcentFailT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsFailT
        '
        Me.LbLItemsFailT.BackColor = System.Drawing.Color.Red
        Me.LbLItemsFailT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsFailT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsFailT.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLItemsFailT.Location = New System.Drawing.Point(57, 65)
        Me.LbLItemsFailT.Name = "LbLItemsFailT"
        Me.LbLItemsFailT.Size = New System.Drawing.Size(40, 15)
        Me.LbLItemsFailT.TabIndex = 10
        Me.LbLItemsFailT.Text = "0"
        '
        'LbLPassCapLT
        '
        Me.LbLPassCapLT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPassCapLT.Location = New System.Drawing.Point(11, 48)
        Me.LbLPassCapLT.Name = "LbLPassCapLT"
        Me.LbLPassCapLT.Size = New System.Drawing.Size(29, 15)
        Me.LbLPassCapLT.TabIndex = 9
        Me.LbLPassCapLT.Text = "Pass:"
        '
        'LbLAveragePassT
        '
        Me.LbLAveragePassT.BackColor = System.Drawing.Color.Green
        Me.LbLAveragePassT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAveragePassT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAveragePassT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLAveragePassT.Location = New System.Drawing.Point(138, 46)
        Me.LbLAveragePassT.Name = "LbLAveragePassT"
        Me.LbLAveragePassT.Size = New System.Drawing.Size(60, 15)
        Me.LbLAveragePassT.TabIndex = 8
        Me.LbLAveragePassT.Text = "0"
        '
        'LbLPcentPassT
        '
        Me.LbLPcentPassT.BackColor = System.Drawing.Color.Green
        Me.LbLPcentPassT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentPassT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentPassT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLPcentPassT.Location = New System.Drawing.Point(100, 46)
        Me.LbLPcentPassT.Name = "LbLPcentPassT"
        Me.LbLPcentPassT.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentPassT.TabIndex = 7
        ' The pass percentage starts at "100", while every other value cell in the table starts at
        ' "0".
        Me.LbLPcentPassT.Text = "100"
        Me.LbLPcentPassT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsPassT
        '
        Me.LbLItemsPassT.BackColor = System.Drawing.Color.Green
        Me.LbLItemsPassT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsPassT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsPassT.ForeColor = System.Drawing.SystemColors.ControlLightLight
        ' The Pass count cell starts at x 44 and is 52 wide, wider than the other count cells. It
        ' ends at x 96, the same edge as the Over and Under count cells (61 + 35 = 96).
        Me.LbLItemsPassT.Location = New System.Drawing.Point(44, 46)
        Me.LbLItemsPassT.Name = "LbLItemsPassT"
        Me.LbLItemsPassT.Size = New System.Drawing.Size(52, 15)
        Me.LbLItemsPassT.TabIndex = 6
        Me.LbLItemsPassT.Text = "0"
        '
        'LbLAverageCapU
        '
        Me.LbLAverageCapU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageCapU.Location = New System.Drawing.Point(138, 26)
        Me.LbLAverageCapU.Name = "LbLAverageCapU"
        Me.LbLAverageCapU.Size = New System.Drawing.Size(70, 16)
        Me.LbLAverageCapU.TabIndex = 5
        Me.LbLAverageCapU.Text = "Average, ton"
        '
        'LbLPcentCapU
        '
        Me.LbLPcentCapU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentCapU.Location = New System.Drawing.Point(104, 26)
        Me.LbLPcentCapU.Name = "LbLPcentCapU"
        Me.LbLPcentCapU.Size = New System.Drawing.Size(28, 16)
        Me.LbLPcentCapU.TabIndex = 4
        Me.LbLPcentCapU.Text = "%"
        Me.LbLPcentCapU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsCapU
        '
        Me.LbLItemsCapU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsCapU.Location = New System.Drawing.Point(59, 26)
        Me.LbLItemsCapU.Name = "LbLItemsCapU"
        Me.LbLItemsCapU.Size = New System.Drawing.Size(36, 16)
        Me.LbLItemsCapU.TabIndex = 3
        Me.LbLItemsCapU.Text = "Items"
        '
        'btnClearTotalSummery
        '
        Me.btnClearTotalSummery.BackColor = System.Drawing.SystemColors.Control
        ' The Clear button takes the top-left corner of the table at (13, 24). It sits in the
        ' header row, above the column where the row captions begin.
        Me.btnClearTotalSummery.Location = New System.Drawing.Point(13, 24)
        Me.btnClearTotalSummery.Name = "btnClearTotalSummery"
        Me.btnClearTotalSummery.Size = New System.Drawing.Size(42, 20)
        Me.btnClearTotalSummery.TabIndex = 2
        Me.btnClearTotalSummery.Text = "Clear"
        '
        'GrGraph
        '
        Me.GrGraph.BackColor = System.Drawing.SystemColors.ControlDark
        ' Eight children are added: LbLGraphXscale, the HI, SP and LO label pairs, and LevelBar1.
        ' As elsewhere, a control added earlier is drawn in front where they overlap.
        Me.GrGraph.Controls.Add(Me.LbLGraphXscale)
        Me.GrGraph.Controls.Add(Me.LbLGraphHI_Limit)
        Me.GrGraph.Controls.Add(Me.LbLGraphSP_Value)
        Me.GrGraph.Controls.Add(Me.LbLGraphLO_Limit)
        Me.GrGraph.Controls.Add(Me.LbLGraphLo)
        Me.GrGraph.Controls.Add(Me.LbLGraphHI)
        Me.GrGraph.Controls.Add(Me.LevelBar1)
        Me.GrGraph.Controls.Add(Me.LbLGraphSP)
        ' The graph group is placed at (207, 196), in the same column as the product-name banner,
        ' which starts at x 207, and below that banner, which ends at y 44.
        Me.GrGraph.Location = New System.Drawing.Point(207, 196)
        Me.GrGraph.Name = "GrGraph"
    End Sub


End Class
