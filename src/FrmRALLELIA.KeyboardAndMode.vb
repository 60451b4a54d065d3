' Stores the on-screen keyboard choice and the check/catch weigher parameters in small text files
' in the working directory, and restores them from there. It builds the caption table used when
' the keyboard edits a field, and it switches which controls are visible or enabled for each
' operation mode. Many click handlers on tabs, group boxes, LED displays and labels all call
' frmKeyBoard_HideShow, which brings the keyboard window back to the front. Sensor-polarity and
' delay text changes go to the shared Txt_box_Changed routine with their min/max limits.
' Save_to_Board records tick counts in iTime_SavetoBoard, and Save_time later writes them out as
' durations.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

#Region "Keyboard"
    ''' <summary>
    ''' Reads only the first line of the file written by Save_User_Keyboard_Selection. If the line
    ''' has no ": ", the checkbox is left unchanged, and if the file is missing nothing happens.
    ''' </summary>
    Private Sub Load_User_Keyboard_Selection()
        If IO.File.Exists("User_Keyboard_Selection.txt") Then
            Dim intFile As Integer = FreeFile()

            FileOpen(intFile, "User_Keyboard_Selection.txt", OpenMode.Input)
            Dim myLine As String = LineInput(intFile)
            FileClose(intFile)
            Dim intNumber As Integer = myLine.IndexOf(": ")
            Dim strNumber As String
            If intNumber >= 0 Then
                ' Taking the substring from intNumber + 1 keeps the leading space, e.g. "Virtual
                ' Keyboard: 1" gives " 1", which CDbl still reads as 1. IndexOf finds the first ":
                ' ", so the checkbox caption itself must not contain ": ".
                strNumber = myLine.Substring(intNumber + 1)
                ' Only the value 1 (CheckState.Checked) checks the box; 0, or 2 for Indeterminate,
                ' both end up Unchecked.
                If CDbl(strNumber) = CheckState.Checked Then
                    ' Changing CheckState here raises CheckStateChanged, so a value that differs
                    ' from the current state is written straight back to the file.
                    ChkVirtualKeyBoard.CheckState = CheckState.Checked
                Else
                    ChkVirtualKeyBoard.CheckState = CheckState.Unchecked
                End If
            End If
        Else
        End If
    End Sub
    Private Sub Save_User_Keyboard_Selection()
        Dim myLine As String
        Dim intFile As Integer
        ' Writes "caption: N", where N is the integer value of CheckState. This is the same
        ' "caption: value" layout that Load_User_Keyboard_Selection parses.
        myLine = ChkVirtualKeyBoard.Text & ": " & CStr(ChkVirtualKeyBoard.CheckState)

        intFile = FreeFile()

        ' OpenMode.Output replaces the whole file, so it only ever holds one line.
        FileOpen(intFile, "User_Keyboard_Selection.txt", OpenMode.Output)
        PrintLine(intFile, myLine)
        FileClose(intFile)
    End Sub
    ''' <summary>
    ''' Every state change is saved at once, including the changes made while loading.
    ''' </summary>
    Private Sub ChkVirtualKeyBoard_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkVirtualKeyBoard.CheckStateChanged
        Save_User_Keyboard_Selection()
    End Sub
    ''' <summary>
    ''' Fills sdrSenderName, indexed by the sdrSender values, with "group / label" text made from
    ''' the current control captions. For example, if GrAutoZero shows "Auto Zero" and LbLZeroMax
    ''' shows "Max", the entry is "Auto Zero / Max". The strings are copied when this runs, so it
    ''' must be called again if captions change.
    ''' </summary>
    Public Sub Init_txt_names_VKB()
        sdrSenderName(sdrSender.SP1) = GrSetpoints.Text & " / " & Me.RB_SP1_is_Active.Text
        sdrSenderName(sdrSender.SP2) = GrSetpoints.Text & " / " & Me.RB_SP2_is_Active.Text
        sdrSenderName(sdrSender.SP3) = GrSetpoints.Text & " / " & Me.RB_SP3_is_Active.Text

        sdrSenderName(sdrSender.Tare) = GrTare.Text
        sdrSenderName(sdrSender.Material_Name) = Me.GrProoduct_Name.Text
        sdrSenderName(sdrSender.MinWgtLimit_P) = GrValidSetpointLimits.Text & " / " & Me.GrValidLimitMin.Text
        sdrSenderName(sdrSender.MaxWgtLimit_P) = GrValidSetpointLimits.Text & " / " & Me.GrValidLimitMax.Text

        sdrSenderName(sdrSender.OverWgtDelay) = GrOutputsTiming.Text & " / " & GrOutputsTimingOver.Text & " / " & Me.LbLOverWgtDelay.Text
        sdrSenderName(sdrSender.OverWgtDuration) = GrOutputsTiming.Text & " / " & GrOutputsTimingOver.Text & " / " & Me.LbLOverWgtDuration.Text
        sdrSenderName(sdrSender.NormalWgtDelay) = GrOutputsTiming.Text & " / " & GrOutputsTimingNormal.Text & " / " & Me.LbLNormalWgtDelay.Text
        sdrSenderName(sdrSender.NormalWgtDuration) = GrOutputsTiming.Text & " / " & GrOutputsTimingNormal.Text & " / " & Me.LbLNormalWgtDuration.Text
        sdrSenderName(sdrSender.UnderWgtDelay) = GrOutputsTiming.Text & " / " & GrOutputsTimingUnder.Text & " / " & Me.LbLUnderWgtDelay.Text
        sdrSenderName(sdrSender.UnderWgtDuration) = GrOutputsTiming.Text & " / " & GrOutputsTimingUnder.Text & " / " & Me.LbLUnderWgtDuration.Text


        sdrSenderName(sdrSender.OnScaleTime) = GrScaleTiming.Text & " / " & Me.LbLOnScaleTime.Text
        sdrSenderName(sdrSender.PreSensorIgnoreTime) = GrScaleTiming.Text & " / " & Me.LbLPreSensorIgnoreTime.Text
        sdrSenderName(sdrSender.SensorTimeout) = GrScaleTiming.Text & " / " & Me.LbLSensorTimeout.Text

        sdrSenderName(sdrSender.VolumeItems) = GrLastSummaryLimits.Text & " / " & Me.LbLVolumeItems.Text
        sdrSenderName(sdrSender.FailLimit) = GrLastSummaryLimits.Text & " / " & Me.LbLFail_Value.Text

        sdrSenderName(sdrSender.Filter1) = GrFiltering.Text & " / " & Me.LbLFilter1.Text
        sdrSenderName(sdrSender.Filter2) = GrFiltering.Text & " / " & Me.LbLFilter2.Text
        sdrSenderName(sdrSender.Decimator) = GrFiltering.Text & " / " & Me.LbLDecimator.Text

        sdrSenderName(sdrSender.ZeroMax) = GrAutoZero.Text & " / " & Me.LbLZeroMax.Text
        sdrSenderName(sdrSender.ZeroMin) = GrAutoZero.Text & " / " & Me.LbLZeroMin.Text
        sdrSenderName(sdrSender.AutoZero_TimeLimit) = GrAutoZero.Text & " / " & Me.LbLAutoTare_TimeLimit.Text
        sdrSenderName(sdrSender.RS485address) = GrCommunication.Text & " / " & Me.LbLRS485_address.Text

        sdrSenderName(sdrSender.StaticWeightCalib) = GrCorrectionFactor.Text & " / " & Me.LbLStaticWeightCalib.Text
        ' Unlike the other entries, this name is fixed text and does not come from a control
        ' caption.
        sdrSenderName(sdrSender.Log_File_Name) = "Log Fle Name:"
    End Sub
    ''' <summary>
    ''' Does nothing unless the keyboard checkbox is checked. Otherwise it opens the keyboard on the
    ''' clicked control's text for the log file name field.
    ''' </summary>
    Public Sub Click_Text_Box_String(ByVal Sender As Object, ByVal fraConteiner As System.Windows.Forms.Control)
        If ChkVirtualKeyBoard.CheckState = CheckState.Unchecked Then Exit Sub
        gsDigText = Sender.Text
        If IsNumeric2(gsDigText) Then
            Virt_keyBoard_Numeric = True
        Else
            Virt_keyBoard_Numeric = False
        End If
        ' Whatever IsNumeric2 decided above, this field is always opened in non-numeric mode.
        Virt_keyBoard_Numeric = False
        ' The sender identity is set before Show_VirtualKeyBoard so it is already in place when
        ' the keyboard opens.
        gsdrSender = sdrSender.Log_File_Name
        Show_VirtualKeyBoard(Sender, fraConteiner, Master_M_Form)
        ' These settings come after Show_VirtualKeyBoard, so they override what it set: the fixed
        ' title, an enabled Enter key, and the caret at iPointer with nothing selected.
        frmKeyBoard.LbLValueName.Text = "Log File Name"
        frmKeyBoard.cmdNumber(frmKeyBoardC.ciKeyEnter).Enabled = True
        frmKeyBoard.txtDigNumber.SelectionStart = frmKeyBoard.iPointer
        frmKeyBoard.txtDigNumber.SelectionLength = 0

    End Sub
    Private Sub TabGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabGeneral.Click
        frmKeyBoard_HideShow()
    End Sub

    ''' <summary>
    ''' Acts only when the keyboard is already open and the checkbox is checked. Any exception is
    ''' logged with the module and function name and is not passed on.
    ''' </summary>
    Private Sub frmKeyBoard_HideShow()
        Const csFuncM As String = "frmKeyBoard_HideShow"
        Dim sMsg As String
        sMsg = ""

        Try
            If Flag_VirtualKeyBoard_is_Open = False Then Exit Sub
            If Me.ChkVirtualKeyBoard.CheckState = CheckState.Checked Then
                ' Hiding and then showing again brings the keyboard window to the front, and
                ' setting Normal restores it if it was minimized.
                frmKeyBoard.Hide()
                frmKeyBoard.Show()
                frmKeyBoard.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            sMsg = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & csFuncM & " " & sMsg)
        End Try
    End Sub
    Private Sub TabOperatorParamrters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabOperatorParamrters.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub TabOperate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabOperate.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub TabCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabCalibration.Click
        frmKeyBoard_HideShow()
    End Sub
#End Region 'Keyboard
    ''' <summary>
    ''' Returns the log button to its start caption and colour, clears SaveToLog_Flag, and
    ''' re-enables Start Operate.
    ''' </summary>
    Private Sub RestoreStartLogButton()
        btnStartLog.Text = csStartLog
        btnStartLog.FaceColor = btnStartLog_StopFaceColor
        SaveToLog_Flag = False
        btnStartOperate.Enabled = True
    End Sub
    Private Sub RBNormalyOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBNormalyOpen.Click
        Select_SensorPolarity(sender)
    End Sub
    Private Sub TxtSensorPolarityIndex_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSensorPolarityIndex.TextChanged
        ' Passes the allowed index range and the backing field to the shared text-box handler.
        Txt_box_Changed(sender, iSensorPolarityIndex_min, iSensorPolarityIndex_max, iSensorPolarityIndex)
    End Sub
    ''' <summary>
    ''' Mirrors the index box's LightGray state onto both polarity radio buttons. LightGray is the
    ''' same colour Un_Do_Operate_parameters looks for.
    ''' </summary>
    Public Sub SetBackColorForSensorPolarity_Index()
        If TxtSensorPolarityIndex.BackColor.Equals(System.Drawing.Color.LightGray) Then
            RBNormalyOpen.BackColor = System.Drawing.Color.LightGray
            RBNormalyClose.BackColor = System.Drawing.Color.LightGray
        Else
            RBNormalyOpen.BackColor = GrSensorPolarity.BackColor
            RBNormalyClose.BackColor = GrSensorPolarity.BackColor
        End If
    End Sub

    Private Sub RBNormalyClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBNormalyClose.Click
        Select_SensorPolarity(sender)
    End Sub
    ''' <summary>
    ''' Enables or disables the parameter group boxes, the advanced labels and the log button
    ''' together, all with the same value.
    ''' </summary>
    Public Sub Set__GR__Enabled(ByVal FT As Boolean)

        GrFiltering.Enabled = FT

        GrAutoZero.Enabled = FT
        GrCommunication.Enabled = FT
        GrSetpoints.Enabled = FT
        GrActiveSP.Enabled = FT
        GrValidSetpointLimits.Enabled = FT
        GrOutputsTiming.Enabled = FT
        GrScaleTimingLastSumLimits.Enabled = FT
        GrCorrectionFactor.Enabled = FT
        GrNewCorrectionFactor.Enabled = FT
        LbLAdvanced.Enabled = FT
        LbLAverJacobAver.Enabled = FT
        GrSensorPolarity.Enabled = FT
        btnStartLog.Enabled = FT

    End Sub
    ''' <summary>
    ''' Writes the time between neighbouring tick samples, in seconds, to Savetime.txt, replacing
    ''' any earlier file. For example, ticks of 1000 and 1250 produce 0.25.
    ''' </summary>
    Public Sub Save_time()
        Dim ii As Integer
        Const cFlen As Integer = 10
        Dim intFile As Integer
        intFile = FreeFile()
        FileOpen(intFile, "Savetime.txt", OpenMode.Output)
        For ii = 1 To cFlen
            ' Each line holds the index and the duration in separate print zones. The first loop
            ' covers slots 0 to 10.
            PrintLine(intFile, ii, 1 * 0.001 * (iTime_SavetoBoard(ii) - iTime_SavetoBoard(ii - 1)))
        Next
        ' Copying slot 3 into slot 30 makes the first difference of the second loop (31 minus 30)
        ' be measured from slot 3. The array must reach index 38.
        iTime_SavetoBoard(30) = iTime_SavetoBoard(3)
        For ii = 31 To 38
            PrintLine(intFile, ii, 1 * 0.001 * (iTime_SavetoBoard(ii) - iTime_SavetoBoard(ii - 1)))
        Next
        FileClose(intFile)
    End Sub

    ''' <summary>
    ''' Like the tab handlers, every click on a group box, LED display or label below only brings
    ''' the keyboard window back to the front.
    ''' </summary>
    Private Sub GrActiveSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrActiveSP.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub GrAutoZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrAutoZero.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub GrFiltering_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrFiltering.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub GrCommunication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrCommunication.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub GrCurrentSetpoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrCurrentSetpoint.Click
        frmKeyBoard_HideShow()
    End Sub
    Private Sub GrCurWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrCurWeight.Click
        frmKeyBoard_HideShow()
    End Sub
    Private Sub GrLogFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrLogFileName.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub GrLogToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrLogToFile.Click
        frmKeyBoard_HideShow()
    End Sub
    Private Sub GrResultWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrResultWeight.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub DLED_CurWgt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLED_CurWgt.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub DLEDResultWeight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLEDResultWeight.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub DLED_CurSetpoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DLED_CurSetpoint.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub LbLUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbLUnit.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub LbLTotalCapLT_o_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbLTotalCapLT_o.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub LbLItemsTotalT_o_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbLItemsTotalT_o.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub LbLItemsFailT_o_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbLItemsFailT_o.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub LbLFailCapLT_o_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LbLFailCapLT_o.Click
        frmKeyBoard_HideShow()
    End Sub

    Private Sub TxtSensorEndDelay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSensorEndDelay.TextChanged
        Txt_box_Changed(sender, fSensorEndDelay_min, fSensorEndDelay_Max, fSensorEndDelay)
    End Sub

#Region "CHECK WEIGHER CATCH WEIGHER"
    ''' <summary>
    ''' Sender.Tag is read late-bound and must convert with CInt. Writing the text box fires
    ''' TxtSensorPolarityIndex_TextChanged before the colours are updated.
    ''' </summary>
    Public Sub Select_SensorPolarity23(ByVal sender As Object)
        Dim iSensorPolarity As Integer
        iSensorPolarity = CInt(sender.tag)
        Me.TxtSensorPolarityIndex.Text = CStr(iSensorPolarity)
        SetBackColorForSensorPolarity_Index()
    End Sub

    ''' <summary>
    ''' Tag 0 hides the fail/pass statistics and shows the total-weight box. Any other tag shows the
    ''' statistics and reapplies the limits of the active setpoint.
    ''' </summary>
    Public Sub Select_OperationMode(ByVal sender As Object)
        Dim bValue As Boolean
        Dim iNew_OperationMode As Integer
        iNew_OperationMode = CInt(sender.tag)
        ' The index box stores the inverse of the tag, so tag 1 writes "0" and tag 0 writes "1".
        txtOperatonModeIndex.Text = CStr(1 - iNew_OperationMode)
        If iNew_OperationMode = 0 Then
            bValue = False
        Else
            ' Active index values other than 1 to 3 skip the limit update but still set bValue to
            ' True.
            Select Case iSP_Active_Index
                Case 1
                    Call Do_Obj_SetpointsLimits(txtSP1)
                Case 2
                    Call Do_Obj_SetpointsLimits(txtSP2)
                Case 3
                    Call Do_Obj_SetpointsLimits(txtSP3)
            End Select
            bValue = True
        End If
        btnStartOperate.BringToFront()
        Me.LbLFailCapLLast.Visible = bValue
        Me.LbLFailCapLT.Visible = bValue
        Me.LbLItemsFailT.Visible = bValue
        Me.LbLItemsFailLast.Visible = bValue
        Me.LbLPcentFailLast.Visible = bValue
        Me.LbLPcentFailT.Visible = bValue
        Me.GrGraph.Visible = bValue
        Me.GrLastSummery.Visible = bValue

        Me.GrTotalSummery.Visible = bValue
        ' The operate-tab copies of the fail labels are updated only while that tab is current.
        If sCurrentTabName = cTabNameOperate Then
            Me.LbLFailCapLT_o.Visible = bValue
            Me.LbLItemsFailT_o.Visible = bValue
        End If
        Me.LbLFailLimit.Visible = bValue
        Me.TxtFailLimit.Visible = bValue
        Me.LblUnitFailLimit.Visible = bValue
        If bValue Then
            GrLastSummaryLimits.Text = "Last Summary Limits"
            Me.LbLTotalCapLT_o.Text = "Total:"
        Else
            Me.LbLTotalCapLT_o.Text = "Items:"
            GrLastSummaryLimits.Text = "Last History"
        End If
        ' Moves the I/O frames for the chosen mode before the remaining visibility changes.
        Locate_IO_Frames(bValue)


        ' The total-weight box is the only item here that is shown when the others are hidden.
        Me.GrTotalWeight.Visible = Not bValue
        Me.LbLOverCounterName.Visible = bValue
        Me.LbLOverCounter.Visible = bValue
        Me.LbLUnderCounterName.Visible = bValue
        Me.LbLUnderCounter.Visible = bValue


        Me.LbLPassCapLLast.Visible = bValue
        Me.LbLPassCapLT.Visible = bValue
        Me.LbLPcentCapULast.Visible = bValue
        Me.LbLPcentPassLast.Visible = bValue
        Me.LbLPcentCapU.Visible = bValue
        Me.LbLPcentPassT.Visible = bValue
    End Sub

    Private Sub RB_CatchWeigher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_CatchWeigher.Click
        Select_CatchWeigher_Mode(sender)
    End Sub

    Private Sub RB_CheckWeigher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_CheckWeigher.Click
        Select_CheckWeigher_Mode(sender)
    End Sub
    ''' <summary>
    ''' Reads the lines in the fixed order written by SaveToFileCheckCatchParameters: title, SP1,
    ''' SP2, SP3, index, max%, min%, delay, duration. An empty value leaves its text box unchanged.
    ''' </summary>
    Private Sub ReadFromFileCheckCatchParameters()
        Dim intFile As Integer
        Dim myLine As String
        Dim myString As String
        Try

            If IO.File.Exists("FileCheckCatchParameters.txt") Then
                intFile = FreeFile()
                FileOpen(intFile, "FileCheckCatchParameters.txt", OpenMode.Input)
                myLine = LineInput(intFile) 'title
                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtSP1.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtSP2.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtSP3.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtSetPoint_index.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtMaxWgtLimit_P.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtMinWgtLimit_P.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtNormalWgtDelay.Text = myString

                myLine = LineInput(intFile)
                myString = Get_fValue_After_Char(myLine)
                If myString <> "" Then txtNormalWgtDuration.Text = myString
                ' Reads and discards the end marker line. The application-name line after it is
                ' never read.
                myLine = LineInput(intFile)
                FileClose(intFile)
            End If
        Catch ex As Exception
            ' Any failure, such as the file ending early, only closes the file. Fields loaded
            ' before the failure keep their new values.
            FileClose(intFile)
        End Try
    End Sub
    ''' <summary>
    ''' Nothing is written unless all three setpoints are numeric and none equals fMaximumLoad
    ''' within fZERO. For example, with a maximum of 100 and SP2 set to "100", the old file stays as
    ''' it was.
    ''' </summary>
    Private Sub SaveToFileCheckCatchParameters()
        Dim x As Single
        Dim sMsg As String
        Const csFuncM As String = "SaveToFileCheckCatchParameters"
        sMsg = ""
        Try
            Dim myString As String = txtSP1.Text
            If IsNumeric2(myString) Then
                x = CSng(myString)
                If Math.Abs(x - fMaximumLoad) < fZERO Then Exit Sub
            Else
                Exit Sub
            End If

            myString = txtSP2.Text
            If IsNumeric2(myString) Then
                x = CSng(myString)
                If Math.Abs(x - fMaximumLoad) < fZERO Then Exit Sub
            Else
                Exit Sub
            End If

            myString = txtSP3.Text
            If IsNumeric2(myString) Then
                x = CSng(myString)
                If Math.Abs(x - fMaximumLoad) < fZERO Then Exit Sub
            Else
                Exit Sub
            End If

            Dim intFile As Integer = FreeFile()
            FileOpen(intFile, "FileCheckCatchParameters.txt", OpenMode.Output)
            PrintLine(intFile, "CheckCatchParameters: Begin")
            PrintLine(intFile, "SP1: " & txtSP1.Text)
            PrintLine(intFile, "SP2: " & txtSP2.Text)
            PrintLine(intFile, "SP3: " & txtSP3.Text)
            PrintLine(intFile, "SetPoint_index: " & txtSetPoint_index.Text)

            ' The max line comes before the min line, the same order the loader reads them in.
            PrintLine(intFile, "SPmax_Lim%: " & txtMaxWgtLimit_P.Text)
            PrintLine(intFile, "SPmin_Lim%: " & txtMinWgtLimit_P.Text)
            PrintLine(intFile, "NormalWgtDelay: " & txtNormalWgtDelay.Text)
            PrintLine(intFile, "NormalWgtDuration: " & txtNormalWgtDuration.Text)

            PrintLine(intFile, "CheckCatchParameters: End")
            PrintLine(intFile, "Application Name: " & sApplicationName)
            FileClose(intFile)

        Catch ex As Exception
            sMsg = ex.Message
            Add_to_ErrorLogFileName(sModule & " " & csFuncM & " " & sMsg)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' When showing, GrCurrentSetpoint appears only on the operate tab; when hiding, it is always
    ''' hidden. The other three groups simply follow FT.
    ''' </summary>
    Public Sub Show_Hide_CXW_mode(ByVal FT As Boolean)

        If FT Then
            If SelectedTab_Text = cTabNameOperate Then GrCurrentSetpoint.Visible = FT
        Else
            GrCurrentSetpoint.Visible = FT
        End If

        GrSetpoints.Visible = FT
        GrValidSetpointLimits.Visible = FT
        GrOutputsTiming.Visible = FT

    End Sub
    ''' <summary>
    ''' Does nothing while the form is hidden. For each LightGray control in Coll whose Tag is
    ''' numeric, sets the matching bReadAfterSave_Flag entry to 1, e.g. Tag "7" sets entry 7.
    ''' </summary>
    Public Sub Un_Do_Operate_parameters()
        If Not Me.Visible Then Exit Sub
        If lblErrMessage.Text <> "" Then
        End If
        For Each ctrl As System.Windows.Forms.Control In Coll
            If ctrl.BackColor.Equals(System.Drawing.Color.LightGray) Then
                Dim sTag As String = CStr(ctrl.Tag)
                If IsNumeric2(sTag) Then
                    bReadAfterSave_Flag(CInt(sTag)) = 1
                End If
            End If
        Next ctrl
    End Sub
    ''' <summary>
    ''' Checks the data and, if it passes, only sets Save_Board_Flag. Slots 0 and 1 of
    ''' iTime_SavetoBoard give the first duration that Save_time writes.
    ''' </summary>
    Public Sub Save_to_Board()
        ' Validation and checking before save th data to the board
        If btnStartOperate.Text = csStopOperate Then
            ' While operating, the message ending for an active operation is added to the info
            ' label.
            Me.LbLOperator_parameters_Info.Text = LbLGeneralInfo_Text & LbLGeneralInfo_Text_EndOperate
            Me.LbLOperator_parameters_Info.Visible = True
        End If
        iTime_SavetoBoard(0) = GetTickCount()
        ' Text boxes are disabled before validation. The early exits below return without enabling
        ' them again here.
        Do_txt_enabled(False)
        If Not Validation_Test_Before_save2board() Then Exit Sub
        ' if there is no problems with the data -> save it to the board
        If Are_data_With_Yellow_BC() Then
            Exit Sub
        End If
        Save_Board_Flag = True
        iTime_SavetoBoard(1) = GetTickCount()
    End Sub


End Class
