' Opens and closes the serial/USB link, hosts hidden keyboard shortcuts, and tracks which settings
' on the form the user has edited or entered badly. Edits are tracked by background color:
' handlers paint an edited control LightGray, and a control whose value is out of range or set by
' default is Yellow. Are_data_changed, Are_data_With_Yellow_BC and Are_data_Invalid then scan the
' controls gathered by Create_Coll to decide whether Save and Undo are enabled, so Create_Coll
' must run before any of these scans. The validation functions compare pairs of numeric text boxes
' and report the broken relation in lblErrMessage.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.ControlChars
Imports System.runtime.interopservices

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns True once the port opens; it returns False if Close or Open throws, and also when
  ''' Flag_Virtual_ELRELIO is True, because the function result is then never assigned.
  ''' </summary>
  Public Function OpenPort(ByVal port As Integer, ByVal i_BaudRate As Integer) As Boolean
    If Flag_Virtual_ELRELIO = False Then
      Try
        ' Closing first lets the same object be reopened on another port or baud rate without an
        ' error for a port that is already open.
        m_CommPort.Close()
        m_CommPort.Port = port
        If m_CommPort.sPortType = "COM" Then
          m_CommPort.Open(port, i_BaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        Else
          ' Non-COM devices are picked by serial number, indexed from the 1-based port, so port 1
          ' uses Serial_Number(0).
          m_CommPort.SerialNumber = Serial_Number(port - 1)
          m_CommPort.Open(port, i_BaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        End If
        OpenPort = True
      Catch e As Exception
        OpenPort = False
      End Try
    Else
    End If 'Flag_Virtual_ELRELIO = False
  End Function

  ''' <summary>
  ''' Gives False both when Close throws and when Flag_Virtual_ELRELIO is True, since the result
  ''' stays at its default.
  ''' </summary>
  Public Function ClosePort(ByVal port As Integer) As Boolean
    If Flag_Virtual_ELRELIO = False Then
      Try
        m_CommPort.Close()
        ClosePort = True
      Catch e As Exception
        ClosePort = False
      End Try
    Else
    End If   'Flag_Virtual_ELRELIO = False
  End Function

#Region "variables global"
  Private Function GetRadioButtonActiveIndex() As Byte 'SPCI
  End Function
#End Region

#Region "general subs"

  ''' <summary>
  ''' Compares the value chosen on the PC with the value read from the card, marks the sender
  ''' LightGray when they differ, and turns Save and Undo on or off to match.
  ''' </summary>
  Private Sub RadioButtonChangedTest(ByVal sender As Object, ByVal iStart_by_PC_only_Card_par As Integer _
                                                  , ByRef iStart_by_PC_only_PC_par As Integer)
    ' Skipping changes made before activation stops values loaded into the controls from counting
    ' as user edits.
    If Activated_form_Flag = False Then
      Exit Sub
    End If

    If iStart_by_PC_only_PC_par <> iStart_by_PC_only_Card_par Then
      ' The late-bound property access through Object works only because Option Strict is Off.
      sender.Backcolor = Color.LightGray
      Do_btnSaveToBord_Enabled2(True)
    Else
      sender.backcolor = System.Drawing.SystemColors.Control
      Do_btnSaveToBord_Enabled2(False)
    End If
  End Sub
  Private Sub ChkGetResultsimmediately_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGetResultsimmediately.Click
    ChkGetResultsimmediately__Click()
  End Sub
  Private Sub ChkGetResultsimmediately__Click()
    Exit Sub
  End Sub

  Private Sub ChkWithPC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkWithPC.Click
    If Activated_form_Flag = False Then
      Exit Sub
    End If

    ' Maps the check box to 1 or 0 so it can be compared with txt_With_PC, the value it is checked
    ' against.
    If ChkWithPC.CheckState = CheckState.Checked Then
      i_With_PC = 1
    Else
      i_With_PC = 0
    End If
    If i_With_PC <> txt_With_PC Then
      sender.backcolor = Color.LightGray
      Data1_are_changed_Flag = True
    Else
      Data1_are_changed_Flag = False
      sender.backcolor = Me.BackColor
    End If
    ' Passing 0 makes Are_data_changed return at once while an error message is showing, which
    ' leaves Save and Undo disabled.
    Are_data_changed(0)
  End Sub
  Private Sub ChkStartsByReset__Click()
    Exit Sub
  End Sub
  Private Sub Set_Gr_CowParam()
  End Sub
  Private Sub Set_Gr_CW_WAM_Param()
    Do_Small_w()
  End Sub
  ''' <summary>
  ''' Ends at Set_Gr_WimParam, so the only effect is that GrWim_Parameters_Flag is set.
  ''' </summary>
  Private Sub Set_Gr_CW_Param()
    Set_Gr_WimParam()
  End Sub
  Private Sub Set_Gr_WimParam()
    GrWim_Parameters_Flag = True
  End Sub

  ''' <summary>
  ''' Finds the culture's decimal separator by formatting 2.5: "2.5" gives ".", and "2,5" gives the
  ''' character at index 1, which is ",".
  ''' </summary>
  Private Function Get_DecSymbol() As String
    Dim z As Single
    Dim s As String            'Szam formatum

    z = 2.5
    s = z.ToString

    If s = "2.5" Then
      Get_DecSymbol = "."
    Else
      Get_DecSymbol = s.Substring(1, 1)
    End If
  End Function

#End Region

#Region "Key evaluations"

  ''' <summary>
  ''' Besides the Ctrl shortcuts, this handles a recording mode: Ctrl+Shift arms it, a later key
  ''' with code 76 (L) starts it, and after that every key code is appended to ChW_sismatext as a
  ''' character.
  ''' </summary>
  Private Sub Control_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
    Dim KeyCode As Integer
    ' Static, so the Ctrl+B toggle state is kept between key presses for the whole life of the
    ' form.
    Static Control_B As Boolean
    ' This test runs before recording can start further down, so the L key that starts recording
    ' is not captured itself.
    If ChW_sisma_Flag = True Then
      KeyCode = e.KeyCode
      ChW_sismatext = ChW_sismatext & Chr(KeyCode)
    End If
    If ChW_sisma_CTRL_AND_SHIFT = True Then
      If e.KeyCode = 76 Then
        ChW_sisma_Flag = True
        ChW_sismatext = ""
        ' The form turns yellow and is disabled while recording, and ChW_sismaStartTime stores the
        ' tick count when recording began.
        Me.BackColor = Color.Yellow
        Me.Enabled = False
        ChW_sismaStartTime = GetTickCount()
        ChW_sisma_CTRL_AND_SHIFT = False
      End If
    End If

    Dim PressedKey As Keys = e.KeyCode
    If e.Control Then
      If e.KeyCode = Keys.B Then
        ' Ctrl+B works only while the mouse is over GrPortName; MouseLeave sets both coordinates
        ' to -1, which fails these tests.
        If 0 <= Cursor_Xb Then
          If Cursor_Xb < GrPortName.Width Then
            If 0 <= Cursor_Yb Then
              If Cursor_Yb <= GrPortName.Height Then
                ' The first press clears the tooltip and sets Control_B, the second shows
                ' "Baudrate =" and the current rate, and later presses keep alternating.
                If Control_B = True Then
                  toolTip1.SetToolTip(GrPortName, "Baudrate =" & iBaudRateCur)
                Else
                  toolTip1.SetToolTip(GrPortName, "")
                End If
                Control_B = Not Control_B
              End If
            End If
          End If
        End If
      Else
        Select Case PressedKey
          Case Keys.S
          Case Keys.I
            ' Every internal control takes the opposite of btnSuspendResume's current visibility,
            ' so they always show and hide together.
            Dim bVisible As Boolean = Not btnSuspendResume.Visible
            btnSuspendResume.Visible = bVisible
            txtBufferSize.Visible = bVisible
            TxtSensorEndDelay.Visible = bVisible
            GrAveraging.Visible = bVisible
            Set_Intenal_parameters()
          Case Keys.G
            G_Flag = True
          Case Keys.T  'Show/hide Taskbar
            TaskBarHideShow(True)
          Case Keys.P  'Disable the P button
            P_Flag2 = 1
            iG = 0
          Case Keys.D  'Show/hide LbLAverageLastLast (D)
            If LbLAverageLastLast.Visible = True Then
              LbLAverageLastLast.Visible = False
              LbLPcentLastLast.Visible = False
            Else
              LbLAverageLastLast.Visible = True
              LbLPcentLastLast.Visible = True
            End If
        End Select
      End If
      ' Shift together with Ctrl arms recording only when ChW_sisma_Exist_Flag is False.
      If e.Shift Then
        If ChW_sisma_Exist_Flag = False Then
          ChW_sisma_CTRL_AND_SHIFT = True
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same shortcuts as Control_KeyDown, except that Ctrl+Shift+L starts recording within a single
  ''' event and does not turn the form yellow.
  ''' </summary>
  Private Sub Control_KeyUp_OLD(ByVal e As System.Windows.Forms.KeyEventArgs)
    Dim KeyCode As Integer
    Static Control_B As Boolean
    If ChW_sisma_Flag = True Then
      KeyCode = e.KeyCode
      ChW_sismatext = ChW_sismatext & Chr(KeyCode)
    End If
    Dim PressedKey As Keys = e.KeyCode
    If e.Control Then
      If e.KeyCode = Keys.B Then
        If 0 <= Cursor_Xb Then
          If Cursor_Xb < GrPortName.Width Then
            If 0 <= Cursor_Yb Then
              If Cursor_Yb <= GrPortName.Height Then
                If Control_B = True Then
                  toolTip1.SetToolTip(GrPortName, "Baudrate =" & iBaudRateCur)
                Else
                  toolTip1.SetToolTip(GrPortName, "")
                End If
                Control_B = Not Control_B
              End If
            End If
          End If
        End If
      Else
        Select Case PressedKey
          Case Keys.S
          Case Keys.I
            Dim bVisible As Boolean = Not btnSuspendResume.Visible
            btnSuspendResume.Visible = bVisible
            txtBufferSize.Visible = bVisible
            TxtSensorEndDelay.Visible = bVisible
            GrAveraging.Visible = bVisible
            Set_Intenal_parameters()
          Case Keys.G
            G_Flag = True
          Case Keys.T  'Show/hide Taskbar
            TaskBarHideShow(True)
          Case Keys.P  'Disable the P button
            P_Flag2 = 1
            iG = 0
          Case Keys.D  'Show/hide LbLAverageLastLast (D)
            If LbLAverageLastLast.Visible = True Then
              LbLAverageLastLast.Visible = False
              LbLPcentLastLast.Visible = False
            Else
              LbLAverageLastLast.Visible = True
              LbLPcentLastLast.Visible = True
            End If
        End Select
      End If
      If e.Shift Then
        If ChW_sisma_Exist_Flag = False Then
          If e.KeyCode = Keys.L Then
            ChW_sisma_Flag = True
            ChW_sismatext = ""
            Me.Enabled = False
            ChW_sismaStartTime = GetTickCount()
          End If
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Sends every key press on the form to the shared shortcut handler.
  ''' </summary>
  Private Sub FrmELRELIO_WIM_SETTINGS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Control_KeyDown(e)
  End Sub
  Private Sub GrPortName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
  End Sub
  ''' <summary>
  ''' Stores the cursor position that Ctrl+B checks against the bounds of GrPortName.
  ''' </summary>
  Private Sub GrPortName_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrPortName.MouseMove
    Cursor_Xb = e.X
    Cursor_Yb = e.Y
  End Sub
  Private Sub GrPortName_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrPortName.MouseLeave
    Cursor_Xb = -1
    Cursor_Yb = -1
  End Sub
  ''' <summary>
  ''' The three auto-zero limit fields can be edited only while auto zero is checked, and the
  ''' tooltip states the current mode.
  ''' </summary>
  Private Sub ChkAutoZeroAct__Click()
    If Activated_form_Flag = False Then
      Exit Sub
    End If

    If chkAutoZeroAct.Enabled = True Then
      If chkAutoZeroAct.CheckState = CheckState.Checked Then
        txtZeroMin.Enabled = True
        txtZeroMax.Enabled = True
        txtAutoZero_TimeLimit.Enabled = True
        i_AutoZeroAct = 1
        toolTip1.SetToolTip(chkAutoZeroAct, ("The 'Auto Zero' mechanism is ENABLED"))
      Else
        txtZeroMin.Enabled = False
        txtZeroMax.Enabled = False
        txtAutoZero_TimeLimit.Enabled = False
        i_AutoZeroAct = 0
        toolTip1.SetToolTip(chkAutoZeroAct, ("The 'Auto Zero' mechanism is DISABLED"))
      End If
    End If

    ' LightGray marks a value that differs from the loaded txt_AutoZeroAct; going back to the
    ' loaded value clears the mark.
    If i_AutoZeroAct <> txt_AutoZeroAct Then
      chkAutoZeroAct.BackColor = Color.LightGray
      Data1_are_changed_Flag = True
    Else
      Data1_are_changed_Flag = False
      chkAutoZeroAct.BackColor = Me.BackColor
    End If
    ' Passing 1 makes Are_data_changed recheck the buttons even while an error message is showing.
    Are_data_changed(1)
  End Sub
  ''' <summary>
  ''' Sets i_AutoZeroAct and the auto-zero check box's tooltip and color from the state of
  ''' ChkmodeStartsByReSet, not from chkAutoZeroAct.
  ''' </summary>
  Private Sub ChkModeRunByReset__Click()
    If Activated_form_Flag = False Then
      Exit Sub
    End If

    If ChkmodeStartsByReSet.Enabled = True Then
      If ChkmodeStartsByReSet.CheckState = CheckState.Checked Then
        i_AutoZeroAct = 1
        toolTip1.SetToolTip(chkAutoZeroAct, ("The 'Auto Zero' mechanism is ENABLED"))
      Else
        txtZeroMin.Enabled = False
        txtZeroMax.Enabled = False
        txtAutoZero_TimeLimit.Enabled = False
        i_AutoZeroAct = 0
        toolTip1.SetToolTip(chkAutoZeroAct, ("The 'Auto Zero' mechanism is DISABLED"))
      End If
    End If

    If i_AutoZeroAct <> txt_AutoZeroAct Then
      chkAutoZeroAct.BackColor = Color.LightGray
      Data1_are_changed_Flag = True
    Else
      Data1_are_changed_Flag = False
      chkAutoZeroAct.BackColor = Me.BackColor
    End If
    Are_data_changed(1)
  End Sub
  Private Sub chkAutoZeroAct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoZeroAct.Click
    ChkAutoZeroAct__Click()
  End Sub
  ''' <summary>
  ''' Returns True when at least one Yellow control leaves a message in lblErrMessage. Save and Undo
  ''' are disabled first and are not turned back on here.
  ''' </summary>
  Private Function Are_data_With_Yellow_BC() As Boolean
    Dim ctrl As Windows.Forms.Control
    Dim Strmsg As String
    Dim iYellowCount As Integer = 0
    Strmsg = ""

    Call Do_mm_button_Enabled(btnUnDoAllChanges, False)
    Call Do_mm_button_Enabled(btnSaveToBoard, False)
    For Each ctrl In Coll
      Dim sname As String = ctrl.Text
      If ctrl.Name = "txtRS485address" Then Continue For 'does not need to be checked

      If (Not ((ctrl.BackColor) = Color.Yellow)) Then
      Else
        ' Setting a different text and then restoring it raises TextChanged twice while leaving
        ' the value unchanged. lblErrMessage is read after that.
        ctrl.Text = "???"
        ctrl.Text = sname
        iYellowCount += 1
        Strmsg = lblErrMessage.Text
      End If
    Next

    ' One Yellow control keeps its own message, and two or more get the generic out-of-range text;
    ' a Yellow control that leaves lblErrMessage empty does not make the result True.
    If strmsg <> "" Then
      lblErrMessage.Visible = True
      If iYellowCount = 1 Then
        lblErrMessage.Text = strmsg
      Else
        lblErrMessage.Text = ("Value out of range (See corresponding tip)")
      End If
      Are_data_With_Yellow_BC = True
    Else
      Are_data_With_Yellow_BC = False
    End If

  End Function


  ''' <summary>
  ''' Unlike Are_data_With_Yellow_BC, this resets the text of every scanned control and reads its
  ''' color afterwards, so the result reflects any color change made while the text was being reset.
  ''' </summary>
  Private Function Are_data_Invalid() As Boolean
    Dim ctrl As Windows.Forms.Control
    Dim Strmsg As String
    Dim iwiat As Integer = 0
    Strmsg = ""

    Call Do_mm_button_Enabled(btnSaveToBoard, False)
    Call Do_mm_button_Enabled(btnUnDoAllChanges, False)
    For Each ctrl In Coll
      Dim SText As String = ctrl.Text
      If ctrl.Name = "txtRS485address" Then Continue For  'does not need to be checked
      ctrl.Text = "???"
      ctrl.Text = SText
      If (ctrl.BackColor <> Color.Yellow) Then
      Else
        iwiat += 1
        Strmsg = lblErrMessage.Text
      End If
    Next

    If strmsg <> "" Then
      If iwiat = 1 Then
        lblErrMessage.Text = strmsg
      Else
        lblErrMessage.Text = ("Value out of range (See corresponding tip)")
      End If
      lblErrMessage.Visible = True
      Are_data_Invalid = True
    Else
      Are_data_Invalid = False
    End If
  End Function
  ''' <summary>
  ''' Returns whether any scanned control is LightGray, and enables Save and Undo only when one is
  ''' and OKCorrectionFactor_Flag2 is False. It returns False with the buttons untouched while the
  ''' form is hidden.
  ''' </summary>
  Private Function Are_data_changed(ByVal iType As Integer) As Boolean
    Dim ctrl As Windows.Forms.Control
    Dim s As Boolean
    If Me.Visible = False Then
      Exit Function
    End If

    ' With an error message showing, type 0 reports "changed" at once and keeps the buttons as
    ' they were, so an invalid edit cannot enable saving.
    If lblErrMessage.Text <> "" Then
      If iType = 0 Then
        Return True
      End If
    End If

    s = False
    Do_mm_button_Enabled(btnSaveToBoard, False)
    Do_mm_button_Enabled(btnUnDoAllChanges, False)
    For Each ctrl In Coll
      Dim s_Name As String = ctrl.Name
      If (ctrl.BackColor = Color.LightGray) Then
        s = True
        If Not OKCorrectionFactor_Flag2 Then
          Do_mm_button_Enabled(btnSaveToBoard, True)
          Do_mm_button_Enabled(btnUnDoAllChanges, True)
          Exit For
        End If
      End If
    Next
    Are_data_changed = s
  End Function
  ''' <summary>
  ''' Order of Add is the order the scans visit. txtRS485address is included, but both Yellow scans
  ''' skip it, while Are_data_changed still checks it.
  ''' </summary>
  Private Sub Create_Coll()
    Coll = New Microsoft.VisualBasic.Collection
    Coll.Add(txtDecimator)
    Coll.Add(txtFilter1)
    Coll.Add(txtFilter2)
    Coll.Add(txtZeroMax)
    Coll.Add(txtZeroMin)
    Coll.Add(txtAutoZero_TimeLimit)
    Coll.Add(txtRS485address)
    Coll.Add(chkAutoZeroAct)
    Coll.Add(ChkGetResultsimmediately)
    Coll.Add(ChkmodeStartsByReSet)
    Coll.Add(txtMaterial_Name)
    ' The font of ChkmodeStartsByReSet is saved here, before any later changes to it, so other
    ' code can restore it.
    Font_ChkmodeStartsByReSet = ChkmodeStartsByReSet.Font
    Coll.Add(txtOverWgtDelay)
    Coll.Add(txtOverWgtDuration)
    Coll.Add(txtUnderWgtDelay)
    Coll.Add(txtUnderWgtDuration)
    Coll.Add(txtNormalWgtDelay)
    Coll.Add(txtNormalWgtDuration)
    Coll.Add(txtSP1)
    Coll.Add(txtSP2)
    Coll.Add(txtSP3)
    ' Tare is tracked only for cards at or above ciMinValidCardVersion, so older cards never
    ' enable saving through it.
    If iCard_version1000 >= ciMinValidCardVersion Then
      Coll.Add(txtTare)
    End If
    Coll.Add(txtMinWgtLimit_P)
    Coll.Add(txtMaxWgtLimit_P)
    Coll.Add(txtOneOrTowRejects)
    Coll.Add(txtSetPoint_index)
    Coll.Add(RB_SP1_is_Active)
    Coll.Add(RB_SP2_is_Active)
    Coll.Add(RB_SP3_is_Active)


    Coll.Add(txtVolumeItems)
    Coll.Add(TxtFailLimit)
    Coll.Add(txtOnScaleTime)
    Coll.Add(txtPreSensorIgnoreTime)
    Coll.Add(txtSensorTimeout)
    Coll.Add(txtCorrectionFactor)
    Coll.Add(txtSensitivity)
    Coll.Add(txtBufferSize)
    Coll.Add(TxtSensorEndDelay)
    Coll.Add(TxtSensorPolarityIndex)
    Coll.Add(txtShow_Reliability_Estimate)
  End Sub

  ''' <summary>
  ''' Returns False only when ValidationTest2 rejects the zero maximum against the zero minimum; a
  ''' caught exception is logged and still ends in True.
  ''' </summary>
  Private Function Validation_Test_Before_save2board() As Boolean
    Dim bb As Boolean
    Dim S As String
    Const sPrg As String = "Validation_Test_Before_save2board"
    S = ""
    bb = True

    Try

      If ValidationTest2(txtZeroMax, txtZeroMin, LbLZeroMax, LbLZeroMin, cLess) = False Then
        Return False
      End If

      ' When setpoint 1's minimum is greater than its maximum, all three setpoint minimums fall
      ' back to f_AutoZeroMax and the setpoint boxes lose their highlight and tooltips.
      If fSetpoint1_min > fSetpoint1_Max Then
        fSetpoint1_min = f_AutoZeroMax
        txtSP1.BackColor = Color.White
        txtSP2.BackColor = Color.White
        txtSP3.BackColor = Color.White
        fSetpoint2_min = f_AutoZeroMax
        fSetpoint3_min = f_AutoZeroMax
        toolTip1.SetToolTip(txtSP1, "")
        toolTip1.SetToolTip(txtSP2, "")
        toolTip1.SetToolTip(txtSP3, "")
      End If

    Catch e As Exception
      S = e.Message
      Add_to_ErrorLogFileName(sModule & " " & sPrg & " " & S)
    End Try

    Restore_Forecolor_4_textbox()
    Return True

  End Function


  ''' <summary>
  ''' Blinks the given control on Timer_counter: red bold italic at multiples of 20 and black
  ''' regular at other multiples of 10, so 20 is red, 30 black and 40 red again.
  ''' </summary>
  Private Sub ShowLBLErrorMessage(ByVal TxtlblErrorMsg As Windows.Forms.Control)
    If lblErrMessage.Text = "" Then Exit Sub
    ' The default "Invalid Data" message and generic out-of-range messages are left steady.
    If lblErrMessage.Text = ("Invalid Data") Then Exit Sub
    If lblErrMessage.Text.IndexOf("Value out of range") = 0 Then Exit Sub
    If Timer_counter Mod 20 = 0 Then
      TxtlblErrorMsg.ForeColor = Color.Red
      TxtlblErrorMsg.Font = New Font("Arial", 8.25!, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
    Else
      If Timer_counter Mod 10 = 0 Then
        TxtlblErrorMsg.ForeColor = Color.Black
        TxtlblErrorMsg.Font = New Font("Arial", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      End If
    End If
  End Sub
  ''' <summary>
  ''' Passes when the high value is greater than the low value, and passes on equality only when L_E
  ''' is cLess_and_EQ. A failure gives lblErrMessage the two label texts joined by " &lt; " or " =
  ''' ".
  ''' </summary>
  Private Function ValidationTest2(ByVal txtHiContr As Windows.Forms.Control, ByVal txtLoContr As Windows.Forms.Control _
                                          , ByVal LbLHiContr As Windows.Forms.Control, ByVal LblLoContr As Windows.Forms.Control _
                                          , ByVal L_E As Integer) As Boolean
    Dim f1, f2 As Single
    Dim S As String
    Const sPrg As String = "ValidationTest2"
    S = ""
    Try

      ' Text that cannot be parsed throws, which is logged, and the function then returns the
      ' default False.
      f2 = Convert.ToSingle(txtLoContr.Text)
      f1 = Convert.ToSingle(txtHiContr.Text)
      If f1 > f2 Then
        Return True
      End If

      If f1 = f2 Then
        If L_E = cLess_and_EQ Then
          Call Do_txt_enabled(True)
          Return True

        End If
      End If

      ' All text boxes are disabled and then only the failing pair is enabled again, so the user
      ' can correct just those two fields; ErrorHiControl and ErrorLoControl keep a reference to
      ' them.
      Call Do_txt_enabled(False)
      Dim sRelation As String
      If f1 < f2 Then
        sRelation = " < "
      Else
        sRelation = " = "
      End If
      lblErrMessage.Text = LbLHiContr.Text & sRelation & LblLoContr.Text
      lblErrMessage.Visible = True

      ErrorHiControl = txtHiContr
      ErrorLoControl = txtLoContr

      txtHiContr.Enabled = True
      txtLoContr.Enabled = True

      Return False

    Catch e As Exception
      S = e.Message
      Add_to_ErrorLogFileName(sModule & " " & sPrg & " " & S)
    End Try

  End Function
  ''' <summary>
  ''' Scales the high value by 1000 before comparing, so a high value of "1.5" (1500) passes against
  ''' a low value of "1200". Equality fails, and the message always uses " &lt; ".
  ''' </summary>
  Private Function ValidationTest33(ByVal txtHiContr_x_1000 As Windows.Forms.Control, ByVal txtLoContr As Windows.Forms.Control _
                                          , ByVal LbLHiContr As Windows.Forms.Control, ByVal LblLoContr As Windows.Forms.Control) As Boolean
    Dim f1, f2 As Single
    Dim S As String
    Const sPrg As String = "ValidationTest33"
    S = ""
    Try

      f2 = Convert.ToSingle(txtLoContr.Text)
      f1 = 1000.0 * Convert.ToSingle(txtHiContr_x_1000.Text)
      If f1 > f2 Then
        Return True
      End If

      lblErrMessage.Text = LbLHiContr.Text & " < " & LblLoContr.Text
      lblErrMessage.Visible = True

      ErrorHiControl = txtHiContr_x_1000
      ErrorLoControl = txtLoContr

      Return False

    Catch e As Exception
      S = e.Message
      Add_to_ErrorLogFileName(sModule & " " & sPrg & " " & S)
    End Try
  End Function

  Public Sub Do_BackColor4Options(ByVal ft As Boolean)
  End Sub
  ''' <summary>
  ''' Red text on Yellow marks a value filled in by default, and the Yellow scans count it like an
  ''' out-of-range value.
  ''' </summary>
  Private Sub Do_defaultValue(ByRef txtControl As Windows.Forms.Control, ByVal defaultValue As String)
    txtControl.Text = defaultValue
    txtControl.ForeColor = Color.Red
    txtControl.BackColor = Color.Yellow
    Is_Default_Value = True
    lblErrMessage.Text = ("Red parameters are set by default.")
  End Sub
  ''' <summary>
  ''' Undo always copies Save's enabled state and colors, so the two buttons can never disagree.
  ''' </summary>
  Private Sub Do_btnSaveToBord_Enabled2(ByVal FT As Boolean)
    If FT = True Then
      Me.btnSaveToBoard.Enabled = True
      Me.btnSaveToBoard.ForeColor = Color.Black
      btnSaveToBoard.FaceColor = Color.LightSteelBlue
    Else
      Me.btnSaveToBoard.Enabled = False
      Me.btnSaveToBoard.ForeColor = Color.LightGray
      btnSaveToBoard.FaceColor = Color.White
    End If
    Me.btnUnDoAllChanges.Enabled = Me.btnSaveToBoard.Enabled
    Me.btnUnDoAllChanges.ForeColor = Me.btnSaveToBoard.ForeColor
    btnUnDoAllChanges.FaceColor = btnSaveToBoard.FaceColor
  End Sub

  ''' <summary>
  ''' ResolutionIndex gives both the resolution string and the decimals string. GetNewFormat is
  ''' passed these to work out the format parts, and GetFinalStrain is passed Strain with those
  ''' parts and with s_final, which is then returned.
  ''' </summary>
  Private Function Get_WeightInReosolutionFormat(ByVal Strain As Single, ByVal ResolutionIndex As Byte) As String
    Dim i_Decimals As Byte
    Dim s_Resolution, s_resultFormat As String
    Dim minus_sign, result_before_decimal_point As String
    Dim ss As String
    Dim s_final As String

    GetFinalResolution(ResolutionIndex, s_Resolution)
    ss = GetDecimals(ResolutionIndex)

    ''Read the format
    GetNewFormat(ss, s_Resolution, i_Decimals, minus_sign, result_before_decimal_point, s_resultFormat)
    ''Write THE Strain and the format
    GetFinalStrain(Strain, ss, i_Decimals, minus_sign, s_resultFormat _
                          , result_before_decimal_point, s_final)

    Return s_final
  End Function

#End Region

End Class
