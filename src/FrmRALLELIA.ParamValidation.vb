' Reads and checks form parameters: library-file lines of the form "Name: value" are loaded into
' controls with format and range checks, typed entries are checked against a decimal format or a
' weight resolution, set-point and sensor-polarity indicators are colored, and one response is
' read from a serial port. The validators share lblErrMessage as a gate: they act only while it is
' empty, and the first error they write disables the other inputs until it is cleared.
' txtStaticWeightCalib_TextChanged reads that same label after validating to set its status flag.
' Any read that yields csInvLibFile resets the operator parameter tab.
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports System.Math
Imports NineRays.Win.Widgets

Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form

#Region " Read User Parameters "

    ''' <summary>
    ''' Members take the default values 0, 1 and 2 in declaration order.
    ''' </summary>
    Public Enum LibPrm
        FileName
        ProductName
        SP1
    End Enum

 
#End Region
#Region " Set BackColor for All Radio Buttons "

    ''' <summary>
    ''' read a parameter from file and set value
    ''' File defining structure : fields ended with ";"
    '''                                  line   = Param value ";" description
    '''                                   Param value  = Param_Name 
    '''                                                  | Param_Name ": " Value 
    '''                                                       Value = StringValue
    '''                                                                 |  fMinValue <= floatValue <= fMaxValue
    '''                                                                 |  iMinValue <= iValue <= iMaxValue
    '''                                                  | empty
    ''' if Value is not defined, or param_name isn't equal to param (name: string) then returns "--"
    ''' </summary>
    Public Function Read_Line_from_File_With_Limits(ByVal iFL As Integer, _
                                                    ByVal Param_Name As String, _
                                                    ByRef CTRL As Control, _
                                                    ByVal sFormat As String, _
                                                    ByVal fMinValue As Single, _
                                                    ByVal fMaxValue As Single) As String
        Dim sLine As String
        Dim iTagPos As Integer
        Dim iLineLen As Integer
        Dim iTagLen As Integer

        Dim fFloatValue As Single
        Dim s As String

        Read_Line_from_File_With_Limits = ""

        ' s starts as the invalid marker, so a line long enough but lacking the tag still returns
        ' csInvLibFile.
        s = csInvLibFile
        Try
            ' Each call consumes exactly one line of file number iFL, so callers must ask for
            ' parameters in the order they appear in the file; end of file or a read failure lands
            ' in the Catch and yields csInvLibFile.
            sLine = LineInput(iFL)
            iLineLen = Len(sLine)
            iTagLen = Len(Param_Name & ": ")
            If iLineLen >= iTagLen Then
                ' The tag may appear anywhere in the line, and the value is everything after it to
                ' the end of the line, untrimmed; with CTRL Nothing that raw text is returned
                ' without any checks.
                iTagPos = sLine.IndexOf(Param_Name & ": ")
                If iTagPos >= 0 Then
                    s = sLine.Substring(iTagPos + iTagLen)

                    If CTRL Is Nothing = False Then
                        ' The control flashes orange for about 100 ms while its value is loaded,
                        ' then goes back to black.
                        CTRL.ForeColor = System.Drawing.Color.Orange
                        CTRL.Refresh()

                        Delay(100)
                        ' A format containing "0" marks a numeric field; non-numeric text in such
                        ' a field is still copied to the control unchecked.
                        If sFormat.IndexOf("0") >= 0 Then
                            If IsNumeric2(s) Then
                                fFloatValue = Convert.ToSingle(s)
                                ' Round trip through the format: "1.234" with "0.00" becomes
                                ' "1.23", off by 0.004, and is rejected when that exceeds fZERO.
                                ' An accepted value is returned in its formatted form.
                                s = fFloatValue.ToString(sFormat)
                                If Math.Abs(CSng(s) - fFloatValue) > fZERO Then
                                    'Error - File has been modified
                                    Flag_Illegal_Chage_Lib_file = True
                                    s = csInvLibFile
                                Else
                                    ' Inclusive range; an out-of-range value leaves the control
                                    ' text unchanged and, unlike a precision mismatch, does not
                                    ' raise the illegal-change flag.
                                    If fMinValue <= fFloatValue And fFloatValue <= fMaxValue Then
                                        CTRL.Text = s
                                    Else
                                        s = csInvLibFile
                                    End If
                                End If
                            Else
                                CTRL.Text = s
                            End If
                        Else
                            CTRL.Text = s
                        End If
                        CTRL.ForeColor = System.Drawing.Color.Black
                        CTRL.Refresh()
                    End If
                End If
            Else
                s = csInvLibFile
            End If
        Catch excpt As Exception
            s = csInvLibFile
        End Try

        ' Any invalid result reinitialises the operator parameters and switches the tab control to
        ' its second page.
        If s = csInvLibFile Then
            'Illegal Operator file
            Init_Tab_OperatorParameters()
            TbC_CHW_Parameters.SelectedIndex = 1
        End If

        Return s
    End Function

    Public Sub Set_BackColor_for_RB_SP()
        ' Only the active button is grayed, and values outside "1" to "3" gray none; the other
        ' buttons' colors are not reset here.
        Select Case txtSetPoint_index.Text
            Case "1" : RB_SP1_is_Active.BackColor = Color.LightGray
            Case "2" : RB_SP2_is_Active.BackColor = Color.LightGray
            Case "3" : RB_SP3_is_Active.BackColor = Color.LightGray
        End Select

        RB_SP1_is_Active.Refresh()
        RB_SP2_is_Active.Refresh()
        RB_SP3_is_Active.Refresh()
    End Sub

#End Region
#Region " Select Sensor polarity "

    Public Sub Select_SensorPolarity(ByVal sender As Object)
        Dim index As Integer

        ' The polarity index comes from the sender's Tag through late binding; 0 shows "On" in red
        ' with the normally-closed tooltip, any other value shows "Off" in gray.
        index = CType(sender.tag, Integer)
        TxtSensorPolarityIndex.Text = index

        SetBackColorForSensorPolarity_Index()

        If (index = 0) Then
            LbLFreeSensor.BackColor = Color.Red
            LbLFreeSensor.ForeColor = Color.White
            LbLFreeSensor.Text = "On"

            toolTip1.SetToolTip(LbLFreeSensor, csNormallyCloseFreeSensor)
        Else
            LbLFreeSensor.BackColor = Color.Gray
            LbLFreeSensor.ForeColor = Color.White
            LbLFreeSensor.Text = "Off"

            toolTip1.SetToolTip(LbLFreeSensor, csNormallyOpenFreeSensor)
        End If
    End Sub

#End Region

#Region " Material Name Code Section "

    Private Sub txtMaterial_Name_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaterial_Name.Click
        ' Records which field is being edited in the shared gsdrSender before the common text-box
        ' click handling runs.
        gsdrSender = sdrSender.Material_Name
        Click_Text_Box(sender, GrProoduct_Name)
    End Sub

#End Region
#Region " User Parameters "
    Public Sub Do_TimeFormat_ms_Test(ByVal sender As Object, ByVal sFormat As String)
        If Activated_form_Flag = False Then Exit Sub

        Dim lResult As Boolean = False
        Dim sValueText As String

        sValueText = sender.text

        Dim sFormatText As String = ""
        Dim sErrText As String = ""

        sFormatText = " an integer."

        ' Runs only when no error is already shown, so the first error message is kept.
        If lblErrMessage.Text = "" Then
            Dim iL1, iL2 As Integer
            Dim n1, n2 As Single
            iL1 = sFormat.Length
            iL2 = sValueText.Length

            Dim iIndex_Format As Integer = sFormat.LastIndexOf(".")
            Dim iIndex_Name As Integer = sValueText.LastIndexOf(".")

            ' A decimal point after the first character marks a decimal format; its display text
            ' turns "0.00" into "x . xx".
            If iIndex_Format > 0 Then
                sFormatText = " defined in the format '" & sFormat.Replace("0", "x").Replace(".", " . ") & "'"

                'check the number
                n1 = CSng(sValueText)
                ' A value with more precision than the format changes when formatted, e.g. 1.25
                ' with "0.0" no longer equals 1.25 and is flagged.
                n2 = CSng(n1.ToString(sFormat))
                If Abs(n2 - n1) > 0 Then
                    'Illegal number
                    sErrText = sFormatText
                    lResult = True
                Else
                    If iIndex_Name > 0 Then
                        'compare the length of the decimal places
                        iL1 = iL1 - iIndex_Format
                        iL2 = iL2 - iIndex_Name
                        If iL2 > iL1 Then
                            sErrText = sFormatText
                            lResult = True
                        End If
                    End If
                End If
            Else
                ' For an integer format any ".", even a leading one, is an error.
                If iIndex_Name >= 0 Then
                    sErrText = " an integer."
                    lResult = True
                End If
            End If

            If lResult = True Then 'error in sFormat
                lblErrMessage.Text = "Illegal format. This parameter should be " & sErrText
                lblErrMessage.Visible = True

                Timer_counter = 1
                sender.BackColor = Color.Yellow
                ' Other inputs and the save button are disabled, then the offending box is
                ' re-enabled and focused so the user must correct it first.
                Do_txt_enabled(False)
                Do_btnSaveToBord_Enabled2(False)
                sender.Enabled = True
                sender.Focus()
            End If
        End If
    End Sub

    Public Sub Do_Weight_Resolution_Test(ByVal sender As Object)
        If Activated_form_Flag = False Then Exit Sub

        Dim lResult As Boolean = False
        Dim sValueText As String
        Dim sErrText As String = ""

        Dim sResolution As String

        sErrText = " an integer."

        ' Resolution text for the current index serves both for the message and for counting
        ' allowed decimal places.
        sResolution = ResolutionCalib(giResolIndex)

        sValueText = sender.text
        If lblErrMessage.Text = "" Then
            Dim f1 As Single

            f1 = sender.text
            ' Rounding the value to the resolution changes it only when it is not already on the
            ' resolution grid.
            f1 = CSng(Get_WeightInReosolutionFormat(f1, giResolIndex))

            Dim f2 As Single = sender.text

            If f1 <> f2 Then
                sErrText = " according to the resolution (" & sResolution & ")"
                lResult = True
            Else

                Dim iL1, iL2 As Integer

                iL1 = sResolution.Length
                iL2 = sValueText.Length

                Dim iIndex_Format As Integer = sResolution.IndexOf(".")
                ' Here the first "." is used, and a leading "." with an integer resolution is not
                ' flagged, unlike the ms-format check. Example: resolution "0.5" gives 2, value
                ' "2.50" gives 3, so it is rejected.
                Dim iIndex_Name As Integer = sValueText.IndexOf(".")

                If iIndex_Format > 0 Then
                    If iIndex_Name > 0 Then
                        'compare the length of the decimal places
                        iL1 = iL1 - iIndex_Format
                        iL2 = iL2 - iIndex_Name
                        If iL2 > iL1 Then
                            sErrText = " according to the resolution (" & sResolution & ")"
                            lResult = True
                        End If
                    End If
                Else
                    If iIndex_Name > 0 Then
                        sErrText = " an integer."
                        lResult = True
                    End If
                End If
            End If

            ' Unlike the ms-format check, this path leaves Timer_counter untouched.
            If lResult = True Then 'error in format
                lblErrMessage.Text = "Illegal format. This parameter should be " & sErrText
                lblErrMessage.Visible = True

                sender.BackColor = Color.Yellow
                Do_txt_enabled(False)
                Do_btnSaveToBord_Enabled2(False)
                sender.Enabled = True
                sender.Focus()
            End If
        End If
    End Sub

    Public Sub Show_Controls_with_Illegal_Format()
        Dim l_Illegal_Text_Box As Boolean = False
        Do_mm_button_Enabled(btnSaveToBoard, False)
        Do_mm_button_Enabled(btnUnDoAllChanges, False)
        For Each ctrl As Control In Coll
            Dim txt As String
            txt = ctrl.Name
            ' Only the first yellow control is handled; changing its Text and restoring it raises
            ' its TextChanged again so its validation reruns.
            If ctrl.BackColor.Equals(Color.Yellow) Then
                ctrl.Text = ctrl.Text & " "
                ctrl.Text = ctrl.Text.Trim()
                Delay(11)
                Exit For
            End If
        Next
    End Sub

#End Region

#Region " open and read ELRELIO WIM"

     
    Public Sub Open_AND_Read_ELRELIO_WIM(ByRef ResponseString)

        ' Closing first lets Open start from a fresh port state even if a previous session was
        ' left open.
        m_CommPort.Close()

        A2D_WGT_Flag = True

        m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

        Dim Stime As Long
        Dim iErrCounter As Integer

        Stime = 0
        iErrCounter = 0

        ResponseString = ""
        While True
            Try
                m_CommPort.ReadCOM(30)
            Catch exc As Exception
                ' Only this exact timeout message is retried: delays of 10, 20, 30 and 40 ms, then
                ' the fifth timeout closes the port and returns with ResponseString still empty.
                ' Any other exception ends the loop and the buffer is read anyway.
                If exc.Message = "Read Error: Timeout error" Then
                    iErrCounter += 1
                    If iErrCounter < 5 Then
                        Delay(10 * iErrCounter)
                        Continue While
                    Else
                        m_CommPort.Close()
                        Exit Sub
                    End If
                End If
            End Try
            Exit While
        End While

        Try
            ' A failure reading the buffer is ignored, leaving ResponseString empty.
            ResponseString = m_CommPort.InputStreamString
        Catch ex As Exception

        End Try

        m_CommPort.Close()
    End Sub

#End Region
#Region " User Answered 'No' on 'Reset all Parameters Message Box' Change Parameters Back to  Previous Parameters "

    Public Sub User_clicked_NO_After_Save_in_Advanced()
        OKCorrectionFactor_Flag2 = False

        ' The box is restored to the board's stored factor with four decimals, e.g. 1.5 becomes
        ' "1.5000".
        txtCorrectionFactor.Text = fBoard_CorrectionFactor.ToString("0.0000")
          
        btnOKCorrectionFactor.Enabled = True

        iSaveCorrectionFactorToboard_Flag = -1
        ' The run flag is set before StartOperate is called.
        RunOperate_Flag = True
        StartOperate()
    End Sub

#End Region

    Private Sub txtStaticWeightCalib_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStaticWeightCalib.TextChanged
        ' Status is reset first, then range and resolution checks run; if either leaves a message,
        ' including one already shown for another field, status becomes 123 and the timer counter
        ' is set to -30000.
        iFlag_Static_weight_Status = 0
        Txt_box_Changed(sender, fStaticWeightCalib_Min, fStaticWeightCalib_Max, fStaticWeightCalib)
        Do_Weight_Resolution_Test(sender)
        If lblErrMessage.Text <> "" Then
            Timer_counter = -30000
            iFlag_Static_weight_Status = 123
        Else
            iFlag_Static_weight_Status = 0
        End If
    End Sub

End Class
