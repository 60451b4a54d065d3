''' <summary>
''' Provides an on-screen numeric keypad and letter keyboard that edits one value. On Enter it
''' either writes the value into a text box on Master_M_Form chosen by gsdrSender, or stores it as a
''' log-file name. Load runs InitDKB to seed the text box and caret from gsDigText, builds the
''' numeric and control buttons (indices 0 to 15) and the letter buttons (16 to 41) in one cmdNumber
''' array, then retags the letter buttons so each tag encodes its letter. Every button click goes
''' through cmdNumberBase_Click to Number_Click, which dispatches by index to the editing routines.
''' Those routines share sNumberResult, iPointer and iCurLen, which must stay in step with
''' txtDigNumber.Text, and the Closed handler reports back through the shared global flags.
''' </summary>
Public Class frmKeyBoardC

    Private sModule As String = "frmKeyBoardC"
    ''' <summary>
    ''' Highest button index, and also the pixel width and height first given to every key, so the
    ''' arrays below hold 42 entries, 0 to 41.
    ''' </summary>
    Private Const ciMaxSizeArrBtn As Integer = 41
    ''' <summary>
    ''' Last index of the numeric and control keys, 0 to 15.
    ''' </summary>
    Private Const ciMaxSizeArrBtn_Num As Integer = 15
    ''' <summary>
    ''' First of the 26 letter-key indices, 16 to 41.
    ''' </summary>
    Private Const ciMinSizeArrBtn_char As Integer = 16

    Friend cmdNumber(ciMaxSizeArrBtn) As Button
    Friend iNumberLeft(ciMaxSizeArrBtn) As Integer
    Friend iNumberTop(ciMaxSizeArrBtn) As Integer
    ''' <summary>
    ''' For a letter key, maps the letter's offset from "A" to the button's array index; filled by
    ''' Init_Virt_keyBoard_index and read by cmdNumberBase_Click.
    ''' </summary>
    Friend iNumberIndex(ciMaxSizeArrBtn) As Integer
    Friend iNumberWidth(ciMaxSizeArrBtn) As Integer
    Friend iNumberHeight(ciMaxSizeArrBtn) As Integer
    Friend sNumberText(ciMaxSizeArrBtn) As String
    ''' <summary>
    ''' Stays False until Load finishes, so TextChanged events raised while the form is being set up
    ''' are ignored.
    ''' </summary>
    Private Activ_Flag As Boolean
    ''' <summary>
    ''' Working copy of the edited text; every editing routine rebuilds it and writes it back to
    ''' txtDigNumber, so the two must match.
    ''' </summary>
    Private sNumberResult As String
    Private sStringResult As String

    ''' <summary>
    ''' In numeric mode a text longer than this disables the digit, point and minus keys.
    ''' </summary>
    Private Const ciMaxLen As Integer = 10
    ''' <summary>
    ''' Key indices; for 0 to 9 the index is also the digit the key types.
    ''' </summary>
    Private Const ciKeyZero As Integer = 0
    Private Const ciKeyPoint As Integer = 10
    Private Const ciKeyLeft As Integer = 11
    Private Const ciKeyRight As Integer = 12
    Private Const ciKeyDel As Integer = 13
    Public Const ciKeyEnter As Integer = 14
    Private Const ciKeyMinus As Integer = 15

    ''' <summary>
    ''' Text length, recomputed from the text box after every edit; iPointer is the caret position
    ''' as the count of characters to its left, kept between 0 and this length.
    ''' </summary>
    Private iCurLen As Integer
    Public iPointer As Integer
    Private sLeftPart As String
    Private sRightPart As String
    Private KeyBoard_Flag As Boolean
    Private iPointIndex As Integer
    Private iH As Integer
    Private iW As Integer

    ''' <summary>
    ''' Fills the size, caption and position tables for letter buttons 16 to 41 only, and must run
    ''' before Init_Char_Buttons reads them. The captions set here are index numbers that
    ''' Init_Virt_keyBoard_index replaces with letters.
    ''' </summary>
    Public Sub Init_Char_ButtonsLocation()
        Dim i As Integer
        Dim xSP As Integer = 2
        Dim ySP As Integer = 2
        Dim ixLeft As Integer
        Dim iW As Integer
        Dim iH As Integer
        Dim ixLeft1 As Integer
        Dim ixLeft2 As Integer
        Dim iyTop1 As Integer
        Dim iyTop2 As Integer
        Dim iyTop3 As Integer

        ' Cleared here and in Init_ButtonsLocation so the Closed handler treats the form as
        ' cancelled unless Do_Enter sets it.
        GlobalConsts.gVKB_User_clicked_Enter = False

        iW = ciMaxSizeArrBtn
        iH = ciMaxSizeArrBtn
        ixLeft = 12
        ixLeft1 = ixLeft + iW + xSP
        ixLeft2 = ixLeft1 + iW + xSP
        iyTop1 = 32
        iyTop2 = iyTop1 + iH + ySP
        iyTop3 = iyTop2 + iH + ySP
        Dim iyTop4 As Integer = iyTop3 + iH + ySP

        LbLValueName.Text = GlobalConsts.gLbLValueName_Text
        LbLErrMessage.Text = ""

        For i = ciMinSizeArrBtn_char To ciMaxSizeArrBtn

            iNumberWidth(i) = iW
            iNumberHeight(i) = iH
            sNumberText(i) = i.ToString
        Next

        i = ciMinSizeArrBtn_char
        ' The positions form three staggered rows at tops 244, 290 and 336, with keys 44 pixels
        ' apart within a row.
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 100

        i = 17
        iNumberTop(i) = 244    'Row 5
        iNumberLeft(i) = 56

        i = 18
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 10

        i = 19
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 232

        i = 20
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 188

        i = 21
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 144

        i = 22
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 364

        i = 23
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 320

        i = 24
        iNumberTop(i) = 244     'Row 5
        iNumberLeft(i) = 276
        i = 25
        iNumberTop(i) = 290    'Row 6
        iNumberLeft(i) = 110


        i = 26
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 66

        i = 27
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 22

        i = 28
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 242

        i = 29
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 198

        i = 30
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 154

        i = 31
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 374

        i = 32
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 330

        i = 33
        iNumberTop(i) = 290     'Row 6
        iNumberLeft(i) = 286

        i = 34
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 128

        i = 35
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 84

        i = 36
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 40

        i = 37
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 260

        i = 38
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 216

        i = 39
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 172

        i = 40
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 304

        i = ciMaxSizeArrBtn
        iNumberTop(i) = 336     'Row 7
        iNumberLeft(i) = 348

    End Sub

    ''' <summary>
    ''' Computes the numeric keypad layout. Each column and row step is key size plus gap, 41 + 2 =
    ''' 43, so columns fall at 12, 55 and 98 and rows at 32, 75, 118 and 161.
    ''' </summary>
    Public Sub Init_ButtonsLocation()
        Dim i As Integer
        Dim xSP As Integer = 2
        Dim ySP As Integer = 2
        Dim ixLeft As Integer
        Dim iW As Integer
        Dim iH As Integer
        Dim ixLeft1 As Integer
        Dim ixLeft2 As Integer
        Dim iyTop1 As Integer
        Dim iyTop2 As Integer
        Dim iyTop3 As Integer
        Dim iyTop4 As Integer

        GlobalConsts.gVKB_User_clicked_Enter = False

        iW = ciMaxSizeArrBtn
        iH = ciMaxSizeArrBtn
        ixLeft = 12
        ixLeft1 = ixLeft + iW + xSP
        ixLeft2 = ixLeft1 + iW + xSP
        iyTop1 = 32
        iyTop2 = iyTop1 + iH + ySP
        iyTop3 = iyTop2 + iH + ySP
        iyTop4 = iyTop3 + iH + ySP

        LbLValueName.Text = GlobalConsts.gLbLValueName_Text
        LbLErrMessage.Text = ""


        For i = 0 To ciMaxSizeArrBtn_Num
            iNumberWidth(i) = iW
            iNumberHeight(i) = iH
            sNumberText(i) = i.ToString
        Next


        ' Digits 1 to 9 fill the 3 by 3 grid row by row, with 1 at top left.
        i = 1
        iNumberLeft(i) = ixLeft
        iNumberTop(i) = iyTop1

        i = 2
        iNumberLeft(i) = ixLeft1
        iNumberTop(i) = iyTop1

        i = 3
        iNumberLeft(i) = ixLeft2
        iNumberTop(i) = iyTop1

        i = 4
        iNumberLeft(i) = ixLeft
        iNumberTop(i) = iyTop2

        i = 5
        iNumberLeft(i) = ixLeft1
        iNumberTop(i) = iyTop2

        i = 6
        iNumberLeft(i) = ixLeft2
        iNumberTop(i) = iyTop2

        i = 7
        iNumberLeft(i) = ixLeft
        iNumberTop(i) = iyTop3

        i = 8
        iNumberLeft(i) = ixLeft1
        iNumberTop(i) = iyTop3

        i = 9
        iNumberLeft(i) = ixLeft2
        iNumberTop(i) = iyTop3

        i = ciKeyZero
        iNumberLeft(i) = ixLeft
        iNumberTop(i) = iyTop4

        i = ciKeyPoint
        iNumberLeft(i) = ixLeft2
        iNumberTop(i) = iyTop4
        sNumberText(i) = "."

        ' Minus shares the middle column with key 5, at left 55 on the bottom row between zero and
        ' point.
        i = ciKeyMinus
        iNumberLeft(i) = iNumberLeft(5)
        iNumberTop(i) = iyTop4
        sNumberText(i) = "-"

        i = ciKeyDel
        iNumberLeft(i) = 342
        iNumberTop(i) = iyTop1
        iNumberWidth(i) = 73
        sNumberText(i) = "<=Del"

        LbLValueName.Top = 4
        LbLValueName.Height = 25
        ' The keys placed after this read their positions from the text box, so it must be sized
        ' first; the right arrow, for example, lands at 152 + 181 - 41 = 292.
        txtDigNumber.Top = iyTop1 - 2
        txtDigNumber.Left = 152
        txtDigNumber.Width = 181
        txtDigNumber.Height = iH

        i = ciKeyLeft
        iNumberLeft(i) = txtDigNumber.Left
        iNumberTop(i) = iyTop2
        sNumberText(i) = "<-"


        i = ciKeyRight
        iNumberLeft(i) = txtDigNumber.Left + txtDigNumber.Width - iW
        iNumberTop(i) = iyTop2
        sNumberText(i) = ">"

        i = ciKeyEnter
        iNumberLeft(i) = txtDigNumber.Left
        iNumberTop(i) = iyTop3
        iNumberWidth(i) = txtDigNumber.Width
        ' Enter spans two rows plus the gap, 2 * 41 + 2 = 84 pixels, so it reaches from 118 to 202
        ' and the error label goes 5 pixels below, at 207.
        iNumberHeight(i) = 2 * iH + ySP
        sNumberText(i) = "Enter"
        LbLErrMessage.Top = iNumberTop(i) + iNumberHeight(i) + 5

    End Sub

    ''' <summary>
    ''' Creates the 26 letter buttons and routes their clicks to cmdNumberBase_Click; the Tag set
    ''' here is the array index and is rewritten by Init_Virt_keyBoard_index, which needs these
    ''' buttons to exist.
    ''' </summary>
    Public Sub Init_Char_Buttons()
        Dim i As Integer

        Init_Char_ButtonsLocation()
        For i = ciMinSizeArrBtn_char To ciMaxSizeArrBtn
            cmdNumber(i) = New Button
            With cmdNumber(i)
                .Font = New Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
                .Location = New System.Drawing.Point(iNumberLeft(i), iNumberTop(i))
                .Name = "cmdNumber(i)"
                .BackColor = SystemColors.Control
                .Size = New System.Drawing.Size(iNumberWidth(i), iNumberHeight(i))
                .Text = sNumberText(i)
                .Tag = i
                .Visible = True
                Me.Controls.Add(cmdNumber(i))
                AddHandler .Click, AddressOf Me.cmdNumberBase_Click
            End With
        Next
    End Sub

    ''' <summary>
    ''' Creates buttons 0 to 15, each tagged with its own index so a click passes that index
    ''' straight to Number_Click.
    ''' </summary>
    Private Sub Init_NumberButtons()
        Dim i As Integer

        Init_ButtonsLocation()
        For i = 0 To ciMaxSizeArrBtn_Num
            cmdNumber(i) = New Button
            With cmdNumber(i)
                .Font = New Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
                .Location = New System.Drawing.Point(iNumberLeft(i), iNumberTop(i))
                .Name = "cmdNumber(i)"
                .BackColor = SystemColors.Control
                .Size = New System.Drawing.Size(iNumberWidth(i), iNumberHeight(i))
                .TabIndex = 3
                .Text = sNumberText(i)
                .Tag = i
                .Visible = True
                Me.Controls.Add(cmdNumber(i))
                AddHandler .Click, AddressOf Me.cmdNumberBase_Click
            End With
        Next

        ' Records the starting value that txtDigNumber_TextChanged compares against; this relies
        ' on InitDKB having already put the value in the text box.
        If GlobalConsts.Virt_keyBoard_Numeric Then
            GlobalConsts.fSenderStart = txtDigNumber.Text
        Else
            GlobalConsts.sSenderStart = txtDigNumber.Text
        End If

        ' Enter starts disabled and is enabled only once the text differs from that starting
        ' value.
        cmdNumber(ciKeyEnter).Enabled = False
    End Sub

    'Index for Letters (41) 16+25=41 
    Private Sub cmdNumberBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNumberBase.Click
        ' Numeric and control keys carry their own index as tag, while letter keys carry 100 plus
        ' the letter offset, which iNumberIndex turns back into the button index. For example, W
        ' has tag 122, iNumberIndex(22) is 17, and Number_Click(17) types that button's caption.
        Dim Index As Integer = sender.tag

        If Index >= 100 Then
            Index = iNumberIndex(Index - 100)
        End If


        Number_Click(Index)
    End Sub

    ''' <summary>
    ''' Seeds the editor from gsDigText, using "0" when it is empty, and puts the caret after the
    ''' last character, so a value "12.5" starts with iPointer and iCurLen both 4.
    ''' </summary>
    Public Sub InitDKB()
        If gsDigText = "" Then
            gsDigText = "0"
        End If

        sNumberResult = gsDigText

        sStringResult = ""
        iPointer = ciMaxLen
        sLeftPart = sNumberResult
        sRightPart = ""

        txtDigNumber.Text = sNumberResult
        txtDigNumber.Visible = True
        txtDigNumber.Enabled = True
        iPointer = Len(txtDigNumber.Text)
        iCurLen = Len(txtDigNumber.Text)
        iH = Me.Height
        iW = Me.Width
        txtDigNumber.SelectionStart = iPointer
        txtDigNumber.SelectionLength = 0

    End Sub

    ''' <summary>
    ''' Applies one key press by index, then recomputes iCurLen from the text box, runs the length
    ''' check and moves the visible caret to iPointer. The arrow keys only move iPointer within 0 to
    ''' iCurLen, and the caret follows at the end.
    ''' </summary>
    Public Sub Number_Click(ByVal Index As Integer)
        Dim sNum As String = CStr(Index)

        Select Case Index
            Case ciKeyPoint
                Do_Point(sNum)
            Case ciKeyZero
                sNum = CStr(Index)
                Do_DigNum(sNum)
            Case ciKeyLeft
                'LEFT
                If iPointer > 0 Then
                    iPointer = iPointer - 1
                End If
            Case ciKeyRight
                'RIGHT
                If iPointer < iCurLen Then
                    iPointer = iPointer + 1
                End If
            Case ciKeyDel
                Do_Del(sNum)
            Case ciKeyMinus
                Do_Minus(sNum)
            ' Returns at once because Do_Enter closes the form, so nothing below touches the text
            ' box afterwards.
            Case ciKeyEnter
                Do_Enter()
                Exit Sub
            ' Indices 1 to 9 are digits; any other index reaching here is a letter button, 16 to
            ' 41, whose caption Do_String inserts.
            Case Else
                sNum = CStr(Index)
                If Index >= 1 And Index <= 9 Then
                    Do_DigNum(sNum)
                Else
                    Do_String(sNum)
                End If

        End Select
        iCurLen = Len(txtDigNumber.Text)

        LbLErrMessage.Text = ""
        If GlobalConsts.Virt_keyBoard_Numeric Then
            ' An 11th character is still accepted. After that, the digit, point and minus keys
            ' stay disabled until Del brings the length back to 10 or less, and this check leaves
            ' Del, the arrows and Enter untouched.
            If iCurLen > ciMaxLen Then
                LbLErrMessage.Text = "Number string is too long"
                LbLErrMessage.ForeColor = Color.Red
                Do_Numbers_Enabled(False)
            Else
                Do_Numbers_Enabled(True)
                LbLErrMessage.Text = ""
                LbLErrMessage.ForeColor = Color.Black
            End If

            LbLErrMessage.Visible = Not LbLErrMessage.Text = ""
        End If

        ' Focus is set first so the selection change shows as a caret in the text box.
        txtDigNumber.Focus()
        txtDigNumber.SelectionStart = iPointer
        Me.txtDigNumber.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Deletes the character left of the caret, like Backspace, and does nothing at position 0. For
    ''' "123" with the caret at 2, the left part is "1" and the right part is the last 2 - 1 = 1
    ''' character "3", giving "13" with the caret at 1.
    ''' </summary>
    Private Sub Do_Del(ByVal sNum As String)
        Dim sLeft, sRight, sCh As String

        If iPointer > 0 Then
            sCh = Mid(sNumberResult, iPointer, 1)
            iPointer = iPointer - 1
            iCurLen = iCurLen - 1
            sLeft = LeftVB6(sNumberResult, iPointer)
            sRight = RightVB6(sNumberResult, iCurLen - iPointer)
            sNumberResult = sLeft & sRight
            txtDigNumber.Text = sNumberResult

            iCurLen = Len(txtDigNumber.Text)
        End If
    End Sub

    ''' <summary>
    ''' Inserts a decimal point at the caret while keeping at most one: an existing point is removed
    ''' first, and the caret shifts back if that point was to its left. Nothing changes when the
    ''' existing point is the last character or sits just left of the caret. For "1.25" with the
    ''' caret at 0, the point is removed to give "125" and reinserted as ".125".
    ''' </summary>
    Private Sub Do_Point(ByVal sNum As String)
        Dim sLeft, sRight As String

        If sNum = "10" Then
            sNum = "."
        Else
            Exit Sub
        End If

        ' InStr is 1-based, so iPointIndex equals iPointer exactly when the point is the character
        ' just left of the caret.
        iPointIndex = InStr(1, sNumberResult, ".")

        If iPointIndex > 0 Then 'found point
            If iPointIndex = iCurLen Then
                Exit Sub
            End If
            If iPointIndex = iPointer Then
                Exit Sub
            End If
            sNumberResult = Replace(sNumberResult, ".", "")
            iCurLen = Len(sNumberResult)
            If iPointIndex < iPointer Then
                iPointer = iPointer - 1
            End If
        End If

        ' Guards the RightVB6 call below, which fails on a negative length.
        If iCurLen - iPointer < 0 Then
            Exit Sub
        End If

        sLeft = LeftVB6(sNumberResult, iPointer)
        sRight = RightVB6(sNumberResult, iCurLen - iPointer)
        sNumberResult = sLeft & sNum & sRight

        txtDigNumber.Text = sNumberResult

        iCurLen = Len(txtDigNumber.Text)
        iPointer = iPointer + 1

    End Sub

    ''' <summary>
    ''' Inserts the digit at the caret and advances the caret: "125" with the caret at 1 and key 7
    ''' becomes "1" &amp; "7" &amp; "25" = "1725", caret 2.
    ''' </summary>
    Private Sub Do_DigNum(ByVal sNum As String)
        Dim sLeft, sRight As String

        sLeft = LeftVB6(sNumberResult, iPointer)
        If iCurLen - iPointer < 0 Then
            'no insert
        Else
            sRight = RightVB6(sNumberResult, iCurLen - iPointer)
            iPointer = iPointer + 1
            sNumberResult = sLeft & sNum & sRight
        End If

        txtDigNumber.Text = sNumberResult
        iCurLen = Len(txtDigNumber.Text)
    End Sub

    ''' <summary>
    ''' Inserts the caption of button sNum rather than sNum itself. Letters therefore follow the
    ''' current Shift case, and when Do_Minus passes "15" the minus key's "-" is typed.
    ''' </summary>
    Private Sub Do_String(ByVal sNum As String)
        Dim sLeft, sRight As String

        sLeft = LeftVB6(sNumberResult, iPointer)
        If iCurLen - iPointer < 0 Then
            'no insert
        Else
            sRight = RightVB6(sNumberResult, iCurLen - iPointer)
            iPointer = iPointer + 1
            Dim sText As String = cmdNumber(CInt(sNum)).Text

            sNumberResult = sLeft & sText & sRight
        End If

        txtDigNumber.Text = sNumberResult
        iCurLen = Len(txtDigNumber.Text)
    End Sub

    ''' <summary>
    ''' In numeric mode toggles a sign at the front: any "-" in the text is removed, otherwise one
    ''' is prepended and the caret moves right to stay beside the same digit. In other modes the "-"
    ''' is typed at the caret like a letter.
    ''' </summary>
    Public Sub Do_Minus(ByVal sNum As String)
        If GlobalConsts.Virt_keyBoard_Numeric Then
            Dim sStringResult As String

            sStringResult = txtDigNumber.Text

            If sStringResult.IndexOf("-") >= 0 Then
                'remove "-"; a caret before it stays at the start
                txtDigNumber.Text = sStringResult.Replace("-", "")
                If iPointer > 0 Then iPointer = iPointer - 1
                iCurLen = iCurLen - 1

            Else
                'insert "-"
                txtDigNumber.Text = "-" & sStringResult
                iPointer = iPointer + 1
                iCurLen = iCurLen + 1

            End If
            ' Syncs the working copy, since this branch edited the text box directly.
            sNumberResult = txtDigNumber.Text
        Else
            Do_String(sNum)
        End If
    End Sub

    ''' <summary>
    ''' Hands the result back to Master_M_Form and closes this form.
    ''' </summary>
    Public Sub Do_Enter()
        ' Any text that IsNumeric2 accepts takes this branch, unless it is a log-file name. Only
        ' other text reaches the material-name and log-file handling below.
        If IsNumeric2(txtDigNumber.Text) And gsdrSender <> GlobalConsts.sdrSender.Log_File_Name Then
            ' Set before closing so the Closed handler leaves the caller's text-box colour as it
            ' is.
            gVKB_User_clicked_Enter = True
            ' A sender with no case here still closes the form with the flag set, but copies
            ' nothing.
            Select Case gsdrSender
                Case GlobalConsts.sdrSender.SP1
                    Master_M_Form.txtSP1.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.SP2
                    Master_M_Form.txtSP2.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.SP3
                    Master_M_Form.txtSP3.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Tare
                    Master_M_Form.txtTare.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Material_Name
                    Master_M_Form.txtMaterial_Name.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.MinWgtLimit_P
                    Master_M_Form.txtMinWgtLimit_P.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.MaxWgtLimit_P
                    Master_M_Form.txtMaxWgtLimit_P.Text = txtDigNumber.Text

                Case GlobalConsts.sdrSender.StaticWeightCalib
                    Master_M_Form.txtStaticWeightCalib.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.OverWgtDelay
                    Master_M_Form.txtOverWgtDelay.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.OverWgtDuration
                    Master_M_Form.txtOverWgtDuration.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.NormalWgtDelay
                    Master_M_Form.txtNormalWgtDelay.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.NormalWgtDuration
                    Master_M_Form.txtNormalWgtDuration.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.UnderWgtDelay
                    Master_M_Form.txtUnderWgtDelay.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.UnderWgtDuration
                    Master_M_Form.txtUnderWgtDuration.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.VolumeItems
                    Master_M_Form.txtVolumeItems.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.FailLimit
                    Master_M_Form.TxtFailLimit.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Wgt_is_Upper
                    Master_M_Form.txtWgt_is_Upper.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Wgt_is_Normal
                    Master_M_Form.txtWgt_is_Normal.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Wgt_is_Lower
                    Master_M_Form.txtWgt_is_Lower.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.ZeroMin
                    Master_M_Form.txtZeroMin.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.ZeroMax
                    Master_M_Form.txtZeroMax.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.AutoZero_TimeLimit
                    Master_M_Form.txtAutoZero_TimeLimit.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.RS485address
                    Master_M_Form.txtRS485address.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Filter1
                    Master_M_Form.txtFilter1.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Filter2
                    Master_M_Form.txtFilter2.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Decimator
                    Master_M_Form.txtDecimator.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.CorrectionFactor
                    Master_M_Form.txtCorrectionFactor.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.OnScaleTime
                    Master_M_Form.txtOnScaleTime.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.PreSensorIgnoreTime
                    Master_M_Form.txtPreSensorIgnoreTime.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.SensorTimeout
                    Master_M_Form.txtSensorTimeout.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.Sensitivity
                    Master_M_Form.txtSensitivity.Text = txtDigNumber.Text
                Case GlobalConsts.sdrSender.BufferSize
                    Master_M_Form.txtBufferSize.Text = txtDigNumber.Text
            End Select
        Else
            If GlobalConsts.sdrSender.Material_Name = gsdrSender Then
                gVKB_User_clicked_Enter = True
                Master_M_Form.txtMaterial_Name.Text = txtDigNumber.Text
                Me.Close()
                Exit Sub
            Else
                ' Reached by the log-file sender whatever its text, and by every sender other than
                ' Material_Name whose text IsNumeric2 rejects. gVKB_User_clicked_Enter stays
                ' False, so the Closed handler also restores the back colour.
                gsFile_Name_from_VKB = txtDigNumber.Text
                Master_M_Form.Flag_CreateLogFile = True
            End If
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Fully qualified because inside a form a bare Left names the form's Left property, not the
    ''' string function. The library call returns the whole string when iLength exceeds its length
    ''' and throws on a negative length, which is why Do_Point, Do_DigNum and Do_String check
    ''' iCurLen - iPointer first.
    ''' </summary>
    Public Function LeftVB6(ByVal sText As String, ByVal iLength As Integer) As String
        Return Microsoft.VisualBasic.Left(sText, iLength)
    End Function

    ''' <summary>
    ''' Returns the last iLength characters, the whole string when iLength is larger, and "" for 0.
    ''' </summary>
    Public Function RightVB6(ByVal sText As String, ByVal iLength As Integer) As String
        Return Microsoft.VisualBasic.Right(sText, iLength)
    End Function

    ''' <summary>
    ''' The order matters. InitDKB fills the text box before Init_NumberButtons records the starting
    ''' value, and Init_Char_Buttons creates the letter buttons that Init_Virt_keyBoard_index
    ''' retags. Activ_Flag is set last, so TextChanged reacts only once everything exists. Any
    ''' exception is written to the error log and the form keeps whatever was built.
    ''' </summary>
    Private Sub frmKeyBoardC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sCurProcedure As String = "frmKeyBoardC_Load"
        Dim sErrDescription As String = ""

        Try
            InitDKB()
            gsFile_Name_from_VKB = ""

            Init_NumberButtons()
            Init_Char_Buttons()
            Init_Virt_keyBoard_index()
            Activ_Flag = True

            Flag_VirtualKeyBoard_is_Open = True
            Flag_User_not_wonts2saveLogFile = False

        Catch Ex As Exception
            sErrDescription = Ex.Message
            Add_to_ErrorLogFileName(sModule & " " & sCurProcedure & " " & sErrDescription)
        End Try

    End Sub

    ''' <summary>
    ''' Runs for Enter and for any other way the form is closed, and without Enter the caller's
    ''' highlighted text box gets its colour back. The change command is re-enabled and the open
    ''' flag cleared in both cases.
    ''' </summary>
    Private Sub frmKeyBoardC_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        If False = gVKB_User_clicked_Enter Then
            Master_M_Form.RestoreBackColor4LastTxtBox_VirtKeyBoard()
        End If

        Master_M_Form.Do_cmd_Change_Enabled(True)
        Flag_VirtualKeyBoard_is_Open = False
        Flag_User_not_wonts2saveLogFile = True
    End Sub

    Private Sub txtDigNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDigNumber.TextChanged
        If Not Activ_Flag Then
            Exit Sub
        End If

        ' Enter is enabled only when the text differs from the value recorded at start: numeric
        ' text is compared after Convert.ToSingle, other text as a string.
        Dim tmpS As String = sender.Text
        Dim fTyped As Single

        If IsNumeric2(tmpS) Then
            fTyped = Convert.ToSingle(tmpS)

            If fTyped <> fSenderStart Then
                cmdNumber(ciKeyEnter).Enabled = True
            Else
                cmdNumber(ciKeyEnter).Enabled = False
            End If
        Else
            If tmpS <> sSenderStart Then
                cmdNumber(ciKeyEnter).Enabled = True
            Else
                cmdNumber(ciKeyEnter).Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Assigns letters to the letter buttons and sets the Shift and Clear buttons and the form
    ''' height for the current mode; it needs Init_Char_Buttons to have run first. By left position
    ''' the rows read Q to O, A to L, and Z to M followed by P.
    ''' </summary>
    Public Sub Init_Virt_keyBoard_index()
        Dim i, j As Integer
        Dim sCurProcedure As String = "Init_Virt_keyBoard_index"
        Dim sErrDescription As String = ""

        ChkShift.Visible = Not (GlobalConsts.Virt_keyBoard_Numeric)  'Numeric KeyBoard - No Shift Button

        ' Each tag here is the letter's offset from "A" (E is 4); some are written as key
        ' constants with the same value, such as ciKeyLeft, 11, for L.
        i = ciMinSizeArrBtn_char
        cmdNumber(i).Tag = 4
        cmdNumber(i).Text = "E"
        iNumberIndex(cmdNumber(i).Tag) = i

        i = 17
        cmdNumber(i).Tag = 22
        cmdNumber(i).Text = "W"

        i = 18
        cmdNumber(i).Tag = 16
        cmdNumber(i).Text = "Q"


        i = 19
        cmdNumber(i).Tag = 24
        cmdNumber(i).Text = "Y"

        i = 20
        cmdNumber(i).Tag = 19
        cmdNumber(i).Text = "T"

        i = 21
        cmdNumber(i).Tag = 17
        cmdNumber(i).Text = "R"

        i = 22
        cmdNumber(i).Tag = 14
        cmdNumber(i).Text = "O"

        i = 23
        cmdNumber(i).Tag = 8
        cmdNumber(i).Text = "I"

        i = 24
        cmdNumber(i).Tag = 20
        cmdNumber(i).Text = "U"

        i = 25
        cmdNumber(i).Tag = 3
        cmdNumber(i).Text = "D"

        i = 26
        cmdNumber(i).Tag = 18
        cmdNumber(i).Text = "S"

        i = 27
        cmdNumber(i).Tag = 0
        cmdNumber(i).Text = "A"

        i = 28
        cmdNumber(i).Tag = 7
        cmdNumber(i).Text = "H"

        i = 29
        cmdNumber(i).Tag = 6
        cmdNumber(i).Text = "G"

        i = 30
        cmdNumber(i).Tag = 5
        cmdNumber(i).Text = "F"

        i = 31
        cmdNumber(i).Tag = ciKeyLeft
        cmdNumber(i).Text = "L"

        i = 32
        cmdNumber(i).Tag = 10
        cmdNumber(i).Text = "K"

        i = 33
        cmdNumber(i).Tag = 9
        cmdNumber(i).Text = "J"

        i = 34
        cmdNumber(i).Tag = 2
        cmdNumber(i).Text = "C"

        i = 35
        cmdNumber(i).Tag = 23
        cmdNumber(i).Text = "X"

        i = 36
        cmdNumber(i).Tag = 25
        cmdNumber(i).Text = "Z"

        i = 37
        cmdNumber(i).Tag = ciKeyDel
        cmdNumber(i).Text = "N"

        i = 38
        cmdNumber(i).Tag = 1
        cmdNumber(i).Text = "B"

        i = 39
        cmdNumber(i).Tag = 21
        cmdNumber(i).Text = "V"

        i = 40
        cmdNumber(i).Tag = ciKeyRight
        cmdNumber(i).Text = "M"

        i = ciMaxSizeArrBtn
        cmdNumber(i).Tag = 15
        cmdNumber(i).Text = "P"


        Try
            ' For every letter the tag equals its offset, so each tag is raised to 100 plus the
            ' offset, and iNumberIndex gets the reverse map. This keeps letter tags apart from the
            ' 0 to 15 key indices in cmdNumberBase_Click; E, for example, ends with tag 104 and
            ' iNumberIndex(4) = 16.
            For i = ciMinSizeArrBtn_char To ciMaxSizeArrBtn
                iNumberIndex(cmdNumber(i).Tag) = i
                j = Asc(cmdNumber(i).Text) - 65 'Asc("A")
                If cmdNumber(i).Tag = j Then
                    cmdNumber(i).Tag = cmdNumber(i).Tag + 100
                End If

                ' Captions are rebuilt from the offset, so they start uppercase.
                cmdNumber(i).Text = Chr(j + 65)
            Next

            ' The height cuts the letter rows off in numeric mode: 161 + 2 * 41 = 243 pixels,
            ' against 336 + 82 = 418 with letters.
            If Virt_keyBoard_Numeric Then
                Me.Height = cmdNumber(ciMaxSizeArrBtn_Num).Top + 2 * cmdNumber(ciMaxSizeArrBtn_Num).Height

            Else
                Me.Height = cmdNumber(ciMaxSizeArrBtn).Top + 2 * cmdNumber(ciMaxSizeArrBtn).Height

                'Shift button 
                ChkShift.Visible = True
                ' Shift lines up with the bottom edge of Enter, below Del, and Clear sits directly
                ' above Shift.
                ChkShift.Top = cmdNumber(ciKeyEnter).Top + cmdNumber(ciKeyEnter).Height - ChkShift.Height
                ChkShift.Left = cmdNumber(ciKeyDel).Left

                BtnClear.Visible = True
                BtnClear.Top = ChkShift.Top - BtnClear.Height
                BtnClear.Left = ChkShift.Left


            End If
        Catch Ex As Exception
            sErrDescription = Ex.Message
            Add_to_ErrorLogFileName(sModule & " " & sCurProcedure & " " & sErrDescription)
        End Try
    End Sub

    ''' <summary>
    ''' Recaptions the letter keys, in upper case for 2 and lower case for anything else, by
    ''' subtracting 100 from each tag, so Init_Virt_keyBoard_index must already have raised the
    ''' tags. The Q key, tag 116, becomes Chr(16 + 97) = "q" in lower case.
    ''' </summary>
    Public Sub Set_Virt_keyBorad_CHAR(ByVal Up2Lo1case As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim iFirstChar As Integer

        If Up2Lo1case = 2 Then
            iFirstChar = Asc("A")
        Else
            iFirstChar = Asc("a")
        End If

        For i = ciMinSizeArrBtn_char To ciMaxSizeArrBtn
            j = -100 + cmdNumber(i).Tag
            cmdNumber(i).Text = Chr(j + iFirstChar)
            cmdNumber(i).Refresh()
        Next
    End Sub

    Private Sub ChkShift_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShift.Click

        If Me.ChkShift.CheckState = CheckState.Checked Then
            Me.Set_Virt_keyBorad_CHAR(2)
        Else
            Me.Set_Virt_keyBorad_CHAR(1)
        End If


    End Sub

    ''' <summary>
    ''' Empties the text and resets all caret state together, since the editing routines rely on
    ''' these values matching the text box.
    ''' </summary>
    Private Sub BtnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        iPointer = 0
        sNumberResult = ""
        iCurLen = 0
        Me.txtDigNumber.Text = ""
    End Sub

    ''' <summary>
    ''' Indices 0 to 10 cover the digits and the point, and minus, index 15, is set separately,
    ''' while the arrows, Del and Enter keep their state.
    ''' </summary>
    Public Sub Do_Numbers_Enabled(ByVal FT As Boolean)
        For i As Integer = 0 To ciKeyPoint  'Set Number, after 10 index Start Set "A"
            cmdNumber(i).Enabled = FT
        Next

        cmdNumber(ciKeyMinus).Enabled = FT
    End Sub

End Class
