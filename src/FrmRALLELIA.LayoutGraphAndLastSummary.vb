Imports SDMan
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Ports


Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Sets position, size, fonts, colours, captions and parent-child links for the graph panel,
    ''' the four output lamps, the last-summary grid, the history lists, the start button and part
    ''' of the operator-parameters tab. It never creates a control with New, so every field it
    ''' touches must already hold an instance before this runs; otherwise the first property access
    ''' throws a NullReferenceException. The DebuggerStepThrough attribute makes the debugger step
    ''' over this body instead of into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeGraphAndLastSummary()
        '
        'GrGraph
        '
        Me.GrGraph.Size = New System.Drawing.Size(243, 140)
        ' Setting Size on the line above keeps the group's Location and Text as they were. Only
        ' its size, tab rank and caption are set here.
        Me.GrGraph.TabIndex = 164
        ' A GroupBox cannot take focus itself, so TabStop False has no effect on keyboard
        ' movement. TabIndex 164 only ranks the group among the other controls of its container.
        Me.GrGraph.TabStop = False
        Me.GrGraph.Text = "Graph"
        '
        'LbLGraphXscale
        '
        Me.LbLGraphXscale.BackColor = System.Drawing.Color.White
        ' The last Font argument is the GDI character-set byte. This label asks for 177 while most
        ' fonts in this method ask for 204, so copying a font line from one control to another can
        ' change the requested character set as well as the face.
        Me.LbLGraphXscale.Font = New System.Drawing.Font("Miriam Fixed", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLGraphXscale.ForeColor = System.Drawing.Color.Black
        ' The strip starts at x 46, just right of the level bar that spans x 42 to 54, and runs
        ' 328 pixels to x 374.
        Me.LbLGraphXscale.Location = New System.Drawing.Point(46, 74)
        Me.LbLGraphXscale.Name = "LbLGraphXscale"
        Me.LbLGraphXscale.Size = New System.Drawing.Size(328, 9)
        Me.LbLGraphXscale.TabIndex = 32
        ' The text is a run of pipe characters on a 328 by 9 pixel white strip, so each character
        ' acts as one tick of the horizontal scale. Tick spacing comes from the face and size set
        ' in the Font line, so changing that font moves every tick.
        Me.LbLGraphXscale.Text = "||||||||||||||||||||||||"
        Me.LbLGraphXscale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLGraphHI_Limit
        '
        Me.LbLGraphHI_Limit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        ' The HI, SP and LO tags share this 8.25-point bold font with character set 204. The !
        ' suffix marks the size as a Single literal.
        Me.LbLGraphHI_Limit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' Red text on a background of red 255, green 192, blue 192 ties this tag visually to the
        ' red 3-pixel rule LbLGraphHI.
        Me.LbLGraphHI_Limit.ForeColor = System.Drawing.Color.Red
        ' Each tag's top sits 6 or 7 pixels below the rule it names: HI at y 35 under the rule at
        ' 28, SP at 68 under 62, LO at 96 under 90. Moving a rule without its tag breaks that
        ' pairing.
        Me.LbLGraphHI_Limit.Location = New System.Drawing.Point(6, 35)
        Me.LbLGraphHI_Limit.Name = "LbLGraphHI_Limit"
        ' All three tags are 36 by 21 at x 6, forming a legend column that ends at x 42, where the
        ' level bar begins.
        Me.LbLGraphHI_Limit.Size = New System.Drawing.Size(36, 21)
        Me.LbLGraphHI_Limit.TabIndex = 31
        Me.LbLGraphHI_Limit.Text = "HI"
        Me.LbLGraphHI_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLGraphSP_Value
        '
        Me.LbLGraphSP_Value.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ' This tag uses background red 192, green 255, blue 192 with black text, while its rule
        ' LbLGraphSP is Gold, so the SP colour pairing differs from HI and LO.
        Me.LbLGraphSP_Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLGraphSP_Value.ForeColor = System.Drawing.Color.Black
        Me.LbLGraphSP_Value.Location = New System.Drawing.Point(6, 68)
        Me.LbLGraphSP_Value.Name = "LbLGraphSP_Value"
        Me.LbLGraphSP_Value.Size = New System.Drawing.Size(36, 21)
        Me.LbLGraphSP_Value.TabIndex = 30
        Me.LbLGraphSP_Value.Text = "SP"
        Me.LbLGraphSP_Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLGraphLO_Limit
        '
        Me.LbLGraphLO_Limit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLGraphLO_Limit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' Blue text on red 255, green 255, blue 192 matches the blue LbLGraphLo rule.
        Me.LbLGraphLO_Limit.ForeColor = System.Drawing.Color.Blue
        Me.LbLGraphLO_Limit.Location = New System.Drawing.Point(6, 96)
        Me.LbLGraphLO_Limit.Name = "LbLGraphLO_Limit"
        Me.LbLGraphLO_Limit.Size = New System.Drawing.Size(36, 21)
        Me.LbLGraphLO_Limit.TabIndex = 29
        Me.LbLGraphLO_Limit.Text = "LO"
        Me.LbLGraphLO_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLGraphLo
        '
        Me.LbLGraphLo.BackColor = System.Drawing.Color.Blue
        Me.LbLGraphLo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' This label has a solid BackColor, a height of 3 pixels and no text, so it draws as a
        ' horizontal rule rather than a caption.
        Me.LbLGraphLo.Location = New System.Drawing.Point(72, 90)
        Me.LbLGraphLo.Name = "LbLGraphLo"
        Me.LbLGraphLo.Size = New System.Drawing.Size(305, 3)
        Me.LbLGraphLo.TabIndex = 28
        ' The LO rule starts hidden while the HI and SP rules start visible. Nothing in this
        ' method makes it visible.
        Me.LbLGraphLo.Visible = False
        '
        'LbLGraphHI
        '
        Me.LbLGraphHI.BackColor = System.Drawing.Color.Red
        Me.LbLGraphHI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The rules' extents are set one by one: HI runs from x 78 to 362, SP from 82 to 388 and
        ' LO from 72 to 377. Resizing one does not move the others.
        Me.LbLGraphHI.Location = New System.Drawing.Point(78, 28)
        Me.LbLGraphHI.Name = "LbLGraphHI"
        Me.LbLGraphHI.Size = New System.Drawing.Size(284, 3)
        Me.LbLGraphHI.TabIndex = 27
        '
        'LevelBar1
        '
        Me.LevelBar1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Stencil
        Me.LevelBar1.EndColor = System.Drawing.Color.Lime
        ' At y 28 with height 98 the bar spans y 28 to 126, so its top is level with the HI rule
        ' at y 28 and its body reaches below the LO tag, which ends at 117.
        Me.LevelBar1.Location = New System.Drawing.Point(42, 28)
        Me.LevelBar1.Name = "LevelBar1"
        Me.LevelBar1.Size = New System.Drawing.Size(12, 98)
        Me.LevelBar1.Smooth = True
        Me.LevelBar1.TabIndex = 1
        ' The bar starts at Value 100, drawn smoothly with a Lime end colour. It is hidden at
        ' start, so that value is not seen until Visible is set elsewhere.
        Me.LevelBar1.Value = 100
        Me.LevelBar1.Visible = False
        '
        'LbLGraphSP
        '
        Me.LbLGraphSP.BackColor = System.Drawing.Color.Gold
        Me.LbLGraphSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLGraphSP.Location = New System.Drawing.Point(82, 62)
        Me.LbLGraphSP.Name = "LbLGraphSP"
        Me.LbLGraphSP.Size = New System.Drawing.Size(306, 3)
        Me.LbLGraphSP.TabIndex = 26
        '
        'GrOutputs
        '
        Me.GrOutputs.BackColor = System.Drawing.SystemColors.GrayText
        ' The lamps are added from 4 down to 1. In Windows Forms the first control added sits at
        ' the front of the z-order, which only matters if lamps are moved so that they overlap.
        Me.GrOutputs.Controls.Add(Me.LbLOutput4)
        Me.GrOutputs.Controls.Add(Me.LbLOutput3)
        Me.GrOutputs.Controls.Add(Me.LbLOutput2)
        Me.GrOutputs.Controls.Add(Me.LbLOutput1)
        Me.GrOutputs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GrOutputs.ForeColor = System.Drawing.Color.Black
        ' At (5, 240) the group shares the left edge x 5 with GrHistory, which covers y 4 to 232,
        ' leaving an 8-pixel gap. Its 43-pixel height ends it at y 283.
        Me.GrOutputs.Location = New System.Drawing.Point(5, 240)
        Me.GrOutputs.Name = "GrOutputs"
        Me.GrOutputs.Size = New System.Drawing.Size(188, 43)
        Me.GrOutputs.TabIndex = 163
        Me.GrOutputs.TabStop = False
        Me.GrOutputs.Text = "Outputs"
        '
        'LbLOutput4
        '
        Me.LbLOutput4.BackColor = System.Drawing.Color.Red
        ' Fixed3D gives each lamp a sunken frame, so even a 15 or 16 pixel wide label reads as a
        ' separate indicator.
        Me.LbLOutput4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOutput4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOutput4.ForeColor = System.Drawing.SystemColors.HighlightText
        ' Lamps sit at x 150, 121, 91 and 62 for outputs 4 to 1, a pitch of 29 or 30 pixels. All
        ' are at y 13 and 19 pixels tall, so they fit inside the 43-pixel group.
        Me.LbLOutput4.Location = New System.Drawing.Point(150, 13)
        Me.LbLOutput4.Name = "LbLOutput4"
        Me.LbLOutput4.Size = New System.Drawing.Size(16, 19)
        Me.LbLOutput4.TabIndex = 15
        Me.LbLOutput4.Text = "4"
        Me.LbLOutput4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLOutput3
        '
        Me.LbLOutput3.BackColor = System.Drawing.Color.Red
        Me.LbLOutput3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOutput3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOutput3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLOutput3.Location = New System.Drawing.Point(121, 13)
        Me.LbLOutput3.Name = "LbLOutput3"
        Me.LbLOutput3.Size = New System.Drawing.Size(16, 19)
        Me.LbLOutput3.TabIndex = 14
        Me.LbLOutput3.Text = "3"
        Me.LbLOutput3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLOutput2
        '
        Me.LbLOutput2.BackColor = System.Drawing.Color.Red
        Me.LbLOutput2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOutput2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOutput2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLOutput2.Location = New System.Drawing.Point(91, 13)
        Me.LbLOutput2.Name = "LbLOutput2"
        Me.LbLOutput2.Size = New System.Drawing.Size(16, 19)
        Me.LbLOutput2.TabIndex = 13
        Me.LbLOutput2.Text = "2"
        Me.LbLOutput2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLOutput1
        '
        Me.LbLOutput1.BackColor = System.Drawing.Color.Red
        Me.LbLOutput1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOutput1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOutput1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLOutput1.Location = New System.Drawing.Point(62, 13)
        Me.LbLOutput1.Name = "LbLOutput1"
        ' Output 1 is 15 pixels wide while the other three lamps are 16.
        Me.LbLOutput1.Size = New System.Drawing.Size(15, 19)
        Me.LbLOutput1.TabIndex = 12
        ' Each lamp's Text is simply its output number as a string, centred by the next line.
        Me.LbLOutput1.Text = "1"
        Me.LbLOutput1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrLastSummery
        '
        Me.GrLastSummery.BackColor = System.Drawing.SystemColors.ControlDark
        ' Children are added bottom row first: Last, Under, Over, Fail, Pass, then the header
        ' captions and finally the Clear button. This order sets the z-order and the Controls
        ' collection order only; each child's position comes from its own Location.
        Me.GrLastSummery.Controls.Add(Me.LbLLastCapLLast)
        Me.GrLastSummery.Controls.Add(Me.LbLAverageLastLast)
        Me.GrLastSummery.Controls.Add(Me.LbLPcentLastLast)
        Me.GrLastSummery.Controls.Add(Me.LbLItemsTotalLast)
        Me.GrLastSummery.Controls.Add(Me.LbLUnderCapLLast)
        Me.GrLastSummery.Controls.Add(Me.LbLAverageUnderLast)
        Me.GrLastSummery.Controls.Add(Me.LbLPcentUnderLast)
        Me.GrLastSummery.Controls.Add(Me.LbLItemsUnderLast)
        Me.GrLastSummery.Controls.Add(Me.LbLOverCapLLast)
        Me.GrLastSummery.Controls.Add(Me.LbLAverageOverLast)
        Me.GrLastSummery.Controls.Add(Me.LbLPcentOverLast)
        Me.GrLastSummery.Controls.Add(Me.LbLItemsOverLast)
        Me.GrLastSummery.Controls.Add(Me.LbLFailCapLLast)
        Me.GrLastSummery.Controls.Add(Me.LbLAverageFailLast)
        Me.GrLastSummery.Controls.Add(Me.LbLPcentFailLast)
        Me.GrLastSummery.Controls.Add(Me.LbLItemsFailLast)
        Me.GrLastSummery.Controls.Add(Me.LbLPassCapLLast)
        Me.GrLastSummery.Controls.Add(Me.LbLAveragePassLast)
        Me.GrLastSummery.Controls.Add(Me.LbLPcentPassLast)
        Me.GrLastSummery.Controls.Add(Me.LbLItemsPassLast)
        Me.GrLastSummery.Controls.Add(Me.LbLAverageCapULast)
        Me.GrLastSummery.Controls.Add(Me.LbLPcentCapULast)
        Me.GrLastSummery.Controls.Add(Me.LbLItemsCapULast)
        Me.GrLastSummery.Controls.Add(Me.btnClearLastSummery)
        ' The 214 by 144 group holds a header row at y 24 to 26 and five data rows at about y 46,
        ' 65, 83, 101 and 120, spaced 18 to 19 pixels apart.
        Me.GrLastSummery.Location = New System.Drawing.Point(207, 49)
        Me.GrLastSummery.Name = "GrLastSummery"
        Me.GrLastSummery.Size = New System.Drawing.Size(214, 144)
        Me.GrLastSummery.TabIndex = 159
        Me.GrLastSummery.TabStop = False
        Me.GrLastSummery.Text = "Last Summary"
        '
        'LbLLastCapLLast
        '
        Me.LbLLastCapLLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The bottom row holds a "Last:" caption, an item count at x 55, a "Std.Dev.:" caption at
        ' x 102 and one value at x 157. It has no percentage cell, unlike the four rows above.
        Me.LbLLastCapLLast.Location = New System.Drawing.Point(12, 120)
        Me.LbLLastCapLLast.Name = "LbLLastCapLLast"
        Me.LbLLastCapLLast.Size = New System.Drawing.Size(43, 15)
        Me.LbLLastCapLLast.TabIndex = 25
        Me.LbLLastCapLLast.Text = "Last:"
        '
        'LbLAverageLastLast
        '
        Me.LbLAverageLastLast.BackColor = System.Drawing.Color.Black
        Me.LbLAverageLastLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageLastLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageLastLast.ForeColor = System.Drawing.Color.White
        ' This value cell starts at x 157 and, being 48 wide, ends at 205. The average cells of
        ' the other rows run from 138 to 198.
        Me.LbLAverageLastLast.Location = New System.Drawing.Point(157, 120)
        Me.LbLAverageLastLast.Name = "LbLAverageLastLast"
        Me.LbLAverageLastLast.Size = New System.Drawing.Size(48, 15)
        Me.LbLAverageLastLast.TabIndex = 24
        Me.LbLAverageLastLast.Text = "0"
        '
        'LbLPcentLastLast
        '
        Me.LbLPcentLastLast.BackColor = System.Drawing.SystemColors.ControlDark
        ' Unlike the percentage cells above it, this label has no border, uses the group's
        ' ControlDark background and shows fixed caption text.
        Me.LbLPcentLastLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentLastLast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLPcentLastLast.Location = New System.Drawing.Point(102, 120)
        Me.LbLPcentLastLast.Name = "LbLPcentLastLast"
        Me.LbLPcentLastLast.Size = New System.Drawing.Size(53, 15)
        Me.LbLPcentLastLast.TabIndex = 23
        Me.LbLPcentLastLast.Text = "Std.Dev.:"
        Me.LbLPcentLastLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsTotalLast
        '
        Me.LbLItemsTotalLast.BackColor = System.Drawing.Color.Black
        Me.LbLItemsTotalLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsTotalLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsTotalLast.ForeColor = System.Drawing.Color.White
        ' At x 55 and 36 wide, the total item count ends at x 91, four to five pixels short of the
        ' item cells in the Pass and Fail rows.
        Me.LbLItemsTotalLast.Location = New System.Drawing.Point(55, 120)
        Me.LbLItemsTotalLast.Name = "LbLItemsTotalLast"
        Me.LbLItemsTotalLast.Size = New System.Drawing.Size(36, 15)
        Me.LbLItemsTotalLast.TabIndex = 22
        Me.LbLItemsTotalLast.Text = "0"
        '
        'LbLUnderCapLLast
        '
        Me.LbLUnderCapLLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnderCapLLast.Location = New System.Drawing.Point(17, 101)
        Me.LbLUnderCapLLast.Name = "LbLUnderCapLLast"
        Me.LbLUnderCapLLast.Size = New System.Drawing.Size(38, 15)
        Me.LbLUnderCapLLast.TabIndex = 21
        Me.LbLUnderCapLLast.Text = "Under:"
        '
        'LbLAverageUnderLast
        '
        Me.LbLAverageUnderLast.BackColor = System.Drawing.Color.Red
        Me.LbLAverageUnderLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageUnderLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageUnderLast.ForeColor = System.Drawing.SystemColors.HighlightText
        ' The average column starts at x 138 and is 60 wide for the Pass, Fail, Over and Under
        ' rows, ending at x 198, inside the 214-pixel group.
        Me.LbLAverageUnderLast.Location = New System.Drawing.Point(138, 101)
        Me.LbLAverageUnderLast.Name = "LbLAverageUnderLast"
        Me.LbLAverageUnderLast.Size = New System.Drawing.Size(60, 15)
        Me.LbLAverageUnderLast.TabIndex = 20
        Me.LbLAverageUnderLast.Text = "0"
        '
        'LbLPcentUnderLast
        '
        Me.LbLPcentUnderLast.BackColor = System.Drawing.Color.Red
        Me.LbLPcentUnderLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentUnderLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentUnderLast.ForeColor = System.Drawing.SystemColors.HighlightText
        ' The percentage column starts at x 100, is 33 wide and centres its text, so values of up
        ' to three digits fit.
        Me.LbLPcentUnderLast.Location = New System.Drawing.Point(100, 101)
        Me.LbLPcentUnderLast.Name = "LbLPcentUnderLast"
        Me.LbLPcentUnderLast.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentUnderLast.TabIndex = 19
        Me.LbLPcentUnderLast.Text = "0"
        Me.LbLPcentUnderLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsUnderLast
        '
        Me.LbLItemsUnderLast.BackColor = System.Drawing.Color.Red
        Me.LbLItemsUnderLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' The Under and Over item cells use a regular font and sit at x 59 with width 36. The Fail
        ' and Pass item cells are bold at x 55 with width 41. Both variants end at x 95 or 96.
        Me.LbLItemsUnderLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsUnderLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLItemsUnderLast.Location = New System.Drawing.Point(59, 101)
        Me.LbLItemsUnderLast.Name = "LbLItemsUnderLast"
        Me.LbLItemsUnderLast.Size = New System.Drawing.Size(36, 15)
        Me.LbLItemsUnderLast.TabIndex = 18
        Me.LbLItemsUnderLast.Text = "0"
        '
        'LbLOverCapLLast
        '
        Me.LbLOverCapLLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOverCapLLast.Location = New System.Drawing.Point(17, 83)
        Me.LbLOverCapLLast.Name = "LbLOverCapLLast"
        Me.LbLOverCapLLast.Size = New System.Drawing.Size(38, 15)
        Me.LbLOverCapLLast.TabIndex = 17
        Me.LbLOverCapLLast.Text = "Over:"
        '
        'LbLAverageOverLast
        '
        Me.LbLAverageOverLast.BackColor = System.Drawing.Color.Red
        Me.LbLAverageOverLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageOverLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageOverLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLAverageOverLast.Location = New System.Drawing.Point(138, 83)
        Me.LbLAverageOverLast.Name = "LbLAverageOverLast"
        Me.LbLAverageOverLast.Size = New System.Drawing.Size(60, 15)
        Me.LbLAverageOverLast.TabIndex = 16
        Me.LbLAverageOverLast.Text = "0"
        '
        'LbLPcentOverLast
        '
        Me.LbLPcentOverLast.BackColor = System.Drawing.Color.Red
        Me.LbLPcentOverLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentOverLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentOverLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLPcentOverLast.Location = New System.Drawing.Point(100, 83)
        Me.LbLPcentOverLast.Name = "LbLPcentOverLast"
        Me.LbLPcentOverLast.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentOverLast.TabIndex = 15
        Me.LbLPcentOverLast.Text = "0"
        Me.LbLPcentOverLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsOverLast
        '
        Me.LbLItemsOverLast.BackColor = System.Drawing.Color.Red
        Me.LbLItemsOverLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsOverLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsOverLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLItemsOverLast.Location = New System.Drawing.Point(59, 83)
        Me.LbLItemsOverLast.Name = "LbLItemsOverLast"
        Me.LbLItemsOverLast.Size = New System.Drawing.Size(36, 15)
        Me.LbLItemsOverLast.TabIndex = 14
        Me.LbLItemsOverLast.Text = "0"
        '
        'LbLFailCapLLast
        '
        Me.LbLFailCapLLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLFailCapLLast.Location = New System.Drawing.Point(12, 65)
        Me.LbLFailCapLLast.Name = "LbLFailCapLLast"
        Me.LbLFailCapLLast.Size = New System.Drawing.Size(43, 15)
        Me.LbLFailCapLLast.TabIndex = 13
        Me.LbLFailCapLLast.Text = "Fail:"
        '
        'LbLAverageFailLast
        '
        Me.LbLAverageFailLast.BackColor = System.Drawing.Color.Red
        Me.LbLAverageFailLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAverageFailLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageFailLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLAverageFailLast.Location = New System.Drawing.Point(138, 65)
        Me.LbLAverageFailLast.Name = "LbLAverageFailLast"
        Me.LbLAverageFailLast.Size = New System.Drawing.Size(60, 15)
        Me.LbLAverageFailLast.TabIndex = 12
        Me.LbLAverageFailLast.Text = "0"
        ' The Fail row's average cell starts hidden, so by default that row shows only its item
        ' count and percentage.
        Me.LbLAverageFailLast.Visible = False
        '
        'LbLPcentFailLast
        '
        Me.LbLPcentFailLast.BackColor = System.Drawing.Color.Red
        Me.LbLPcentFailLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentFailLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentFailLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLPcentFailLast.Location = New System.Drawing.Point(100, 65)
        Me.LbLPcentFailLast.Name = "LbLPcentFailLast"
        Me.LbLPcentFailLast.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentFailLast.TabIndex = 11
        Me.LbLPcentFailLast.Text = "0"
        Me.LbLPcentFailLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsFailLast
        '
        Me.LbLItemsFailLast.BackColor = System.Drawing.Color.Red
        Me.LbLItemsFailLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsFailLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsFailLast.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLItemsFailLast.Location = New System.Drawing.Point(55, 65)
        Me.LbLItemsFailLast.Name = "LbLItemsFailLast"
        Me.LbLItemsFailLast.Size = New System.Drawing.Size(41, 15)
        Me.LbLItemsFailLast.TabIndex = 10
        Me.LbLItemsFailLast.Text = "0"
        '
        'LbLPassCapLLast
        '
        Me.LbLPassCapLLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' The Pass caption sits at x 11 and is 33 wide. The other captions start at x 12 or 17 and
        ' are 38 or 43 wide, so their right edges all fall near x 44 to 55.
        Me.LbLPassCapLLast.Location = New System.Drawing.Point(11, 48)
        Me.LbLPassCapLLast.Name = "LbLPassCapLLast"
        Me.LbLPassCapLLast.Size = New System.Drawing.Size(33, 15)
        Me.LbLPassCapLLast.TabIndex = 9
        Me.LbLPassCapLLast.Text = "Pass:"
        '
        'LbLAveragePassLast
        '
        Me.LbLAveragePassLast.BackColor = System.Drawing.Color.Green
        Me.LbLAveragePassLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLAveragePassLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAveragePassLast.ForeColor = System.Drawing.SystemColors.ControlLightLight
        ' The Pass row's value cells sit at y 46, two pixels above their caption at y 48, while
        ' the other rows align captions and cells on the same y.
        Me.LbLAveragePassLast.Location = New System.Drawing.Point(138, 46)
        Me.LbLAveragePassLast.Name = "LbLAveragePassLast"
        Me.LbLAveragePassLast.Size = New System.Drawing.Size(60, 15)
        Me.LbLAveragePassLast.TabIndex = 8
        Me.LbLAveragePassLast.Text = "0"
        '
        'LbLPcentPassLast
        '
        Me.LbLPcentPassLast.BackColor = System.Drawing.Color.Green
        Me.LbLPcentPassLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLPcentPassLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentPassLast.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLPcentPassLast.Location = New System.Drawing.Point(100, 46)
        Me.LbLPcentPassLast.Name = "LbLPcentPassLast"
        Me.LbLPcentPassLast.Size = New System.Drawing.Size(33, 15)
        Me.LbLPcentPassLast.TabIndex = 7
        ' The Pass percentage starts as "100" while every other numeric cell in the grid starts as
        ' "0", so an untouched summary shows all items as passing.
        Me.LbLPcentPassLast.Text = "100"
        Me.LbLPcentPassLast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsPassLast
        '
        Me.LbLItemsPassLast.BackColor = System.Drawing.Color.Green
        Me.LbLItemsPassLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLItemsPassLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsPassLast.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LbLItemsPassLast.Location = New System.Drawing.Point(55, 46)
        Me.LbLItemsPassLast.Name = "LbLItemsPassLast"
        Me.LbLItemsPassLast.Size = New System.Drawing.Size(41, 15)
        Me.LbLItemsPassLast.TabIndex = 6
        Me.LbLItemsPassLast.Text = "0"
        '
        'LbLAverageCapULast
        '
        Me.LbLAverageCapULast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAverageCapULast.Location = New System.Drawing.Point(138, 26)
        Me.LbLAverageCapULast.Name = "LbLAverageCapULast"
        Me.LbLAverageCapULast.Size = New System.Drawing.Size(70, 16)
        Me.LbLAverageCapULast.TabIndex = 5
        Me.LbLAverageCapULast.Text = "Average, ton"
        '
        'LbLPcentCapULast
        '
        Me.LbLPcentCapULast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLPcentCapULast.Location = New System.Drawing.Point(100, 26)
        Me.LbLPcentCapULast.Name = "LbLPcentCapULast"
        Me.LbLPcentCapULast.Size = New System.Drawing.Size(33, 16)
        Me.LbLPcentCapULast.TabIndex = 4
        Me.LbLPcentCapULast.Text = "%"
        Me.LbLPcentCapULast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLItemsCapULast
        '
        Me.LbLItemsCapULast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLItemsCapULast.Location = New System.Drawing.Point(60, 26)
        Me.LbLItemsCapULast.Name = "LbLItemsCapULast"
        Me.LbLItemsCapULast.Size = New System.Drawing.Size(31, 16)
        Me.LbLItemsCapULast.TabIndex = 3
        Me.LbLItemsCapULast.Text = "Items"
        '
        'btnClearLastSummery
        '
        Me.btnClearLastSummery.BackColor = System.Drawing.SystemColors.Control
        ' The Clear button takes the header row's first cell at (13, 24), above the caption column
        ' where the data rows show their row names.
        Me.btnClearLastSummery.Location = New System.Drawing.Point(13, 24)
        Me.btnClearLastSummery.Name = "btnClearLastSummery"
        Me.btnClearLastSummery.Size = New System.Drawing.Size(42, 20)
        ' Labels are not selectable, so inside this group keyboard Tab only reaches this button.
        ' Its TabIndex 2 ranks it among the group's children.
        Me.btnClearLastSummery.TabIndex = 2
        Me.btnClearLastSummery.Text = "Clear"
        '
        'GrHistory
        '
        Me.GrHistory.BackColor = System.Drawing.SystemColors.ControlDark
        ' The history group holds only the list box. At 189 by 228 it leaves a 9-pixel margin at
        ' the left and 10 at the top around the list.
        Me.GrHistory.Controls.Add(Me.LstbxHistory)
        Me.GrHistory.Location = New System.Drawing.Point(5, 4)
        Me.GrHistory.Name = "GrHistory"
        Me.GrHistory.Size = New System.Drawing.Size(189, 228)
        Me.GrHistory.TabIndex = 142
        Me.GrHistory.TabStop = False
        Me.GrHistory.Text = "Last History"
        '
        'LstbxHistory
        '
        Me.LstbxHistory.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' With ItemHeight 16 and a height of 180, the list shows 11 full rows (176 pixels) with 4
        ' pixels left over. Changing the font without changing ItemHeight alters that count.
        Me.LstbxHistory.ItemHeight = 16
        Me.LstbxHistory.Location = New System.Drawing.Point(9, 18)
        Me.LstbxHistory.Name = "LstbxHistory"
        Me.LstbxHistory.Size = New System.Drawing.Size(169, 180)
        Me.LstbxHistory.TabIndex = 0
        '
        'btnStartOperate
        '
        Me.btnStartOperate.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Button
        Me.btnStartOperate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStartOperate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnStartOperate.HighlightColor = System.Drawing.Color.LightSteelBlue
        ' The button spans x 671 to 743 and y 125 to 189, a 72 by 64 block.
        Me.btnStartOperate.Location = New System.Drawing.Point(671, 125)
        Me.btnStartOperate.Name = "btnStartOperate"
        Me.btnStartOperate.Size = New System.Drawing.Size(72, 64)
        Me.btnStartOperate.TabIndex = 161
        ' The caption comes from the csStartOperate value rather than a literal, so changing that
        ' value relabels the button.
        Me.btnStartOperate.Text = csStartOperate
        '
        'LstbxHistoryWgt
        '
        Me.LstbxHistoryWgt.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' ItemHeight 18 suits the 12-point bold Courier New font. A height of 256 gives 14 full
        ' rows (252 pixels) with 4 to spare.
        Me.LstbxHistoryWgt.ItemHeight = 18
        Me.LstbxHistoryWgt.Location = New System.Drawing.Point(692, 18)
        Me.LstbxHistoryWgt.Name = "LstbxHistoryWgt"
        Me.LstbxHistoryWgt.Size = New System.Drawing.Size(71, 256)
        Me.LstbxHistoryWgt.TabIndex = 169
        ' The weight history list starts hidden. It sits at x 692 to 763 and y 18 to 274, which
        ' covers the start button's area from x 692 to 743.
        Me.LstbxHistoryWgt.Visible = False
        '
        'LbLStartOperate
        '
        Me.LbLStartOperate.Location = New System.Drawing.Point(571, 88)
        Me.LbLStartOperate.Name = "LbLStartOperate"
        Me.LbLStartOperate.Size = New System.Drawing.Size(172, 64)
        Me.LbLStartOperate.TabIndex = 172
        ' The text is just the control's own name, and the label starts hidden, so nothing reads
        ' it on screen until code sets both Text and Visible.
        Me.LbLStartOperate.Text = "LbLStartOperate"
        Me.LbLStartOperate.Visible = False
        '
        'TabOperatorParamrters
        '
        Me.TabOperatorParamrters.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        ' Twelve children are attached to this tab page in this order, which sets their z-order.
        ' Those at the front of the list are drawn on top where bounds overlap.
        Me.TabOperatorParamrters.Controls.Add(Me.GrTare)
        Me.TabOperatorParamrters.Controls.Add(Me.GrProoduct_Name)
        Me.TabOperatorParamrters.Controls.Add(Me.GrOperationMode)
        Me.TabOperatorParamrters.Controls.Add(Me.GrLogFileName)
        Me.TabOperatorParamrters.Controls.Add(Me.GrCorrectionFactor)
        Me.TabOperatorParamrters.Controls.Add(Me.LbLOperator_parameters_Info)
        Me.TabOperatorParamrters.Controls.Add(Me.GrScaleTimingLastSumLimits)
        Me.TabOperatorParamrters.Controls.Add(Me.GrOutputsTiming)
        Me.TabOperatorParamrters.Controls.Add(Me.GrSetpoints)
        Me.TabOperatorParamrters.Controls.Add(Me.GrValidSetpointLimits)
        Me.TabOperatorParamrters.Controls.Add(Me.txtActiveSP)
        Me.TabOperatorParamrters.Controls.Add(Me.GrAveraging)
        ' At (4, 22) with size 770 by 368, the page fills the tab control's client area below the
        ' tab strip.
        Me.TabOperatorParamrters.Location = New System.Drawing.Point(4, 22)
        Me.TabOperatorParamrters.Name = "TabOperatorParamrters"
        Me.TabOperatorParamrters.Size = New System.Drawing.Size(770, 368)
        Me.TabOperatorParamrters.TabIndex = 0
        ' The tab caption comes from cTabNameOperatorParameters, so the visible tab name follows
        ' that value rather than a literal.
        Me.TabOperatorParamrters.Text = cTabNameOperatorParameters
        '
        'GrTare
        '
        Me.GrTare.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrTare.Controls.Add(Me.txtTare)
        ' GrTare covers x 394 to 468 and y 4 to 73. The text box inside at (14, 36) and 45 wide
        ' leaves 15 pixels on its right.
        Me.GrTare.Location = New System.Drawing.Point(394, 4)
        Me.GrTare.Name = "GrTare"
        Me.GrTare.Size = New System.Drawing.Size(74, 69)
        Me.GrTare.TabIndex = 172
        Me.GrTare.TabStop = False
        Me.GrTare.Text = "Tare"
        '
        'txtTare
        '
        Me.txtTare.Location = New System.Drawing.Point(14, 36)
        Me.txtTare.Name = "txtTare"
        Me.txtTare.Size = New System.Drawing.Size(45, 20)
        Me.txtTare.TabIndex = 9
        ' Tare starts as the text "0". Any arithmetic use has to parse the text, and an empty or
        ' non-numeric entry has to be handled by the code that reads it.
        Me.txtTare.Text = "0"
        '
        'GrProoduct_Name
        '
        Me.GrProoduct_Name.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrProoduct_Name.Controls.Add(Me.txtMaterial_Name)
        Me.GrProoduct_Name.Controls.Add(Me.txtProductName2)
        Me.GrProoduct_Name.Controls.Add(Me.btnLibrary)
        Me.GrProoduct_Name.Controls.Add(Me.txtLibFileName)
        ' This group spans x 15 to 349 and y 270 to 331. GrCorrectionFactor at (358, 270) shares
        ' the same height, so the two form one row with a 9-pixel gap.
        Me.GrProoduct_Name.Location = New System.Drawing.Point(15, 270)
        Me.GrProoduct_Name.Name = "GrProoduct_Name"
        Me.GrProoduct_Name.Size = New System.Drawing.Size(334, 61)
        Me.GrProoduct_Name.TabIndex = 171
        Me.GrProoduct_Name.TabStop = False
        Me.GrProoduct_Name.Text = "Prooduct Name"
        '
        'txtMaterial_Name
        '
        Me.txtMaterial_Name.BackColor = System.Drawing.Color.MediumBlue
        ' The material name uses 12-point bold highlight text on MediumBlue, with GDI character
        ' set 177 rather than the 204 used by most labels in this method.
        Me.txtMaterial_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtMaterial_Name.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtMaterial_Name.Location = New System.Drawing.Point(8, 22)
        Me.txtMaterial_Name.Name = "txtMaterial_Name"
        ' At (8, 22) and 26 tall, the material box covers y 22 to 48. Its right edge at 186 leaves
        ' 5 pixels before the library button at x 191.
        Me.txtMaterial_Name.Size = New System.Drawing.Size(178, 26)
        Me.txtMaterial_Name.TabIndex = 14
        ' The same Tag "3" is also set on txtProductName2 and txtLibFileName. Tag holds a String
        ' here, so code comparing it needs string comparison or a conversion.
        Me.txtMaterial_Name.Tag = "3"
        Me.txtMaterial_Name.Text = ""
        '
        'txtProductName2
        '
        Me.txtProductName2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtProductName2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        ' The hidden second name box at (10, 38) would overlap the lower part of txtMaterial_Name,
        ' y 38 to 48, if it were shown.
        Me.txtProductName2.Location = New System.Drawing.Point(10, 38)
        Me.txtProductName2.Name = "txtProductName2"
        Me.txtProductName2.Size = New System.Drawing.Size(168, 20)
        Me.txtProductName2.TabIndex = 12
        Me.txtProductName2.Tag = "3"
        Me.txtProductName2.Text = ""
        Me.txtProductName2.Visible = False
        '
        'btnLibrary
        '
        Me.btnLibrary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        ' The library button spans x 191 to 321 inside the 334-pixel group, and its 32-pixel
        ' height runs from y 21 to 53.
        Me.btnLibrary.Location = New System.Drawing.Point(191, 21)
        Me.btnLibrary.Name = "btnLibrary"
        Me.btnLibrary.Size = New System.Drawing.Size(130, 32)
        Me.btnLibrary.TabIndex = 13
        Me.btnLibrary.Text = "Get a Library File"
        '
        'txtLibFileName
        '
        Me.txtLibFileName.Location = New System.Drawing.Point(200, -6)
        Me.txtLibFileName.Name = "txtLibFileName"
        Me.txtLibFileName.Size = New System.Drawing.Size(166, 20)
        Me.txtLibFileName.TabIndex = 15
        Me.txtLibFileName.Tag = "3"
        Me.txtLibFileName.Text = ""
        Me.txtLibFileName.Visible = False
        '
        'GrOperationMode
        '
        Me.GrOperationMode.BackColor = System.Drawing.SystemColors.ControlDark
        ' The operation-mode group is hidden at start. A hidden parent hides all its children
        ' regardless of their own Visible value, so both radio buttons and the index box stay
        ' unseen until the group is shown.
        Me.GrOperationMode.Controls.Add(Me.txtOperatonModeIndex)
        Me.GrOperationMode.Controls.Add(Me.RB_CatchWeigher)
        Me.GrOperationMode.Controls.Add(Me.RB_CheckWeigher)
        Me.GrOperationMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GrOperationMode.Location = New System.Drawing.Point(476, 344)
        Me.GrOperationMode.Name = "GrOperationMode"
        Me.GrOperationMode.Size = New System.Drawing.Size(339, 60)
        Me.GrOperationMode.TabIndex = 170
        Me.GrOperationMode.TabStop = False
        Me.GrOperationMode.Text = "Operation Mode"
        Me.GrOperationMode.Visible = False
        '
        'txtOperatonModeIndex
        '
        Me.txtOperatonModeIndex.BackColor = System.Drawing.SystemColors.Info
        ' The mode index box sits at y 5 inside the group, over its caption band, and is hidden.
        ' Its text starts as "0".
        Me.txtOperatonModeIndex.Location = New System.Drawing.Point(117, 5)
        Me.txtOperatonModeIndex.Name = "txtOperatonModeIndex"
        Me.txtOperatonModeIndex.Size = New System.Drawing.Size(24, 20)
        Me.txtOperatonModeIndex.TabIndex = 165
        Me.txtOperatonModeIndex.Text = "0"
        Me.txtOperatonModeIndex.Visible = False
        '
        'RB_CatchWeigher
        '
        Me.RB_CatchWeigher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RB_CatchWeigher.Location = New System.Drawing.Point(202, 26)
        Me.RB_CatchWeigher.Name = "RB_CatchWeigher"
        Me.RB_CatchWeigher.Size = New System.Drawing.Size(126, 20)
        Me.RB_CatchWeigher.TabIndex = 2
        ' The two mode buttons carry the string Tags "0" for catch and "1" for check, which code
        ' can read from whichever button is checked.
        Me.RB_CatchWeigher.Tag = "0"
        Me.RB_CatchWeigher.Text = "Catch Weigher"
        '
        'RB_CheckWeigher
        '
        Me.RB_CheckWeigher.Checked = True
        Me.RB_CheckWeigher.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RB_CheckWeigher.Location = New System.Drawing.Point(12, 26)
        Me.RB_CheckWeigher.Name = "RB_CheckWeigher"
        Me.RB_CheckWeigher.Size = New System.Drawing.Size(126, 20)
        Me.RB_CheckWeigher.TabIndex = 1
        ' TabStop True goes on the checked button, so Tab into the group lands on the current
        ' choice.
        Me.RB_CheckWeigher.TabStop = True
        Me.RB_CheckWeigher.Tag = "1"
        Me.RB_CheckWeigher.Text = "Check Weigher"
        '
        'GrLogFileName
        '
        Me.GrLogFileName.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GrLogFileName.Controls.Add(Me.txtLogFileName)
        ' The log-file group at (250, 348) is hidden at start, so its text box is hidden with it.
        Me.GrLogFileName.Location = New System.Drawing.Point(250, 348)
        Me.GrLogFileName.Name = "GrLogFileName"
        Me.GrLogFileName.Size = New System.Drawing.Size(218, 48)
        Me.GrLogFileName.TabIndex = 169
        Me.GrLogFileName.TabStop = False
        Me.GrLogFileName.Text = "Log File Name"
        Me.GrLogFileName.Visible = False
        '
        'txtLogFileName
        '
        Me.txtLogFileName.Location = New System.Drawing.Point(20, 20)
        Me.txtLogFileName.Name = "txtLogFileName"
        Me.txtLogFileName.Size = New System.Drawing.Size(184, 20)
        Me.txtLogFileName.TabIndex = 15
        ' The log file name starts with a fixed default text, which stays in effect unless other
        ' code or the user replaces it.
        Me.txtLogFileName.Text = "ChW_Log_File_Name"
        '
        'GrCorrectionFactor
        '
        Me.GrCorrectionFactor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrCorrectionFactor.Controls.Add(Me.txtCorrectionFactor)
        ' The correction group covers x 358 to 468, ending at the same right edge, 468, as GrTare
        ' above it.
        Me.GrCorrectionFactor.Location = New System.Drawing.Point(358, 270)
        Me.GrCorrectionFactor.Name = "GrCorrectionFactor"
        Me.GrCorrectionFactor.Size = New System.Drawing.Size(110, 61)
        Me.GrCorrectionFactor.TabIndex = 168
        Me.GrCorrectionFactor.TabStop = False
        Me.GrCorrectionFactor.Text = "Correction Factor"
        '
        'txtCorrectionFactor
        '
        Me.txtCorrectionFactor.Location = New System.Drawing.Point(26, 26)
        Me.txtCorrectionFactor.Name = "txtCorrectionFactor"
        Me.txtCorrectionFactor.Size = New System.Drawing.Size(54, 20)
        Me.txtCorrectionFactor.TabIndex = 9
        ' The starting correction factor text comes from cDCorrectionFactor, so the default
        ' follows that value rather than a literal.
        Me.txtCorrectionFactor.Text = cDCorrectionFactor
        '
        'LbLOperator_parameters_Info
        '
        Me.LbLOperator_parameters_Info.BackColor = System.Drawing.SystemColors.Info
        ' An Info background with a Fixed3D border marks this as a message panel, in bold
        ' 9.75-point text.
        Me.LbLOperator_parameters_Info.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOperator_parameters_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        ' At x 474 it starts 6 pixels right of GrTare, which ends at x 468, at the same top y of
        ' 4.
        Me.LbLOperator_parameters_Info.Location = New System.Drawing.Point(474, 4)
        Me.LbLOperator_parameters_Info.Name = "LbLOperator_parameters_Info"
    End Sub

#End Region

End Class
