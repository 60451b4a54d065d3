' AddressScan reopens the serial port and sends a query, then sweeps the address check boxes while
' it waits. It then reads the reply and sorts it into a catch-mode banner, a direct single-board
' answer (returned as "RS232adr0") or an address list marked by "*" that is handed to the address
' form. Failed reads are first retried, then the whole attempt is restarted, and finally the baud
' rate is changed through Do_NewAtt or Do_New_Baudrate. Once a board is known,
' CreateItemsForConMenu builds one menu item per checked address, and SelectRS485address_Click
' switches the active address, rereads parameters through Read_Param_from_Board and updates the
' captions. The Read_ELRELIO_WIM_* helpers only read an address whose bReadAfterSave_Flag entry is
' 1 and then clear it, so Init_ReadAfterSave_Flag(1) has to run before a full reread.
Imports NineRays.Win.Widgets
Imports System.ComponentModel
Imports System.Math
Imports System.Threading


Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns "UserStoppedAddScan", "RS232adr0", the reply text containing "*", or an empty string
    ''' when retries and baud changes give up. The outer Do reopens the port for each attempt. The
    ''' inner While only loops again through Continue While after a failed ReadCOM; every other path
    ''' continues the outer Do or leaves the function.
    ''' </summary>
    Friend Function AddressScan(ByVal NewAddress As Integer) As String

        ' iFuncStep records the step that was running, so the Catch can tell a failing ReadCOM
        ' (step 4) apart from a failure in the later steps.
        Dim iFuncStep, iWaitingTimeAddress, CurrentTicks, iCount As Integer
        Dim Good_baudrate2 As Boolean
        Dim SumInpStr, InpStr As String
        Dim i, j, k, iCounterReadRetry, iReadCount As Integer

        Dim iMaxAddressCounter As Integer


        iCount = 0
        iWaitingTimeAddress = 66

        iMaxAddressCounter = 65 * iWaitingTimeAddress

        CurrentTicks = 0
        j = 0
        ' iCounterReadRetry is not cleared when the outer loop restarts, so one attempt is
        ' repeated until the counter reaches 3. Values 1 and 2 restart, and 3 resets the counter
        ' and moves on to a baud change.
        iCounterReadRetry = 0


        Do 'Re start # 3
            Good_baudrate2 = False
            iCount = 0
            ' The port is closed and reopened on every attempt so it runs at the current
            ' iBaudRateCur, which the Catch branch and Do_NewAtt may have just changed.
            GlobalConsts.m_CommPort.Close()
            j = 0
            A2D_WGT_Flag = True
            GlobalConsts.TotalAddressNumber = 0

            F_SEL_RS485Address.LbLMsg.Text = "Please, Wait..."

            GlobalConsts.m_CommPort.Open(m_ELRELIOPort, GlobalConsts.iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            iFuncStep = 1

            SumInpStr = ""
            CurrentTicks = GetTickCount

            GlobalConsts.m_CommPort.WriteCOM(":::::::::::::::::::")
            Delay(10)
            GlobalConsts.m_CommPort.WriteCOM("999" + Chr(13))

            iFuncStep = 3
            ' k counts read failures within one attempt and is cleared only when the outer loop
            ' restarts.
            k = 0
            While True
                ' The stop flag is cleared as it is taken, so the next scan does not end at once.
                If GlobalConsts.Flag_UserStoppedAddressScanning Then
                    GlobalConsts.Flag_UserStoppedAddressScanning = False
                    AddressScan = "UserStoppedAddScan"
                    Exit Function
                End If
                ' A disabled Stop button ends the scan: the manual address list is shown and
                ' SumInpStr is returned, which is still empty on the first pass.
                If Not F_SEL_RS485Address.btnStop.Enabled Then
                    Call Do_Manual_Address_Selection()
                    AddressScan = SumInpStr
                    Exit Function
                End If


                ' Every box not already marked detected is flashed: it is set to the unchecked
                ' colour, repainted, then given the not-detected colour. The sweep stops at
                ' giMaximalAddress or 64. At 66 ms per box, a full 64-box sweep takes about 4.2 s
                ' before the 2 s wait below.
                j = 1 'EVERYTHING BETWEEN 1 and 64
                Do
                    If F_SEL_RS485Address.chkAddressList(j).BackColor.Equals(GlobalConsts.ColChecked_And_Detected) Then
                    Else
                        F_SEL_RS485Address.chkAddressList(j).BackColor = GlobalConsts.ColUnchecked
                        F_SEL_RS485Address.chkAddressList(j).Refresh()
                        F_SEL_RS485Address.chkAddressList(j).BackColor = GlobalConsts.ColChecked_And_Not_Detected
                    End If

                    Delay(iWaitingTimeAddress)
                    ' DoEvents keeps the form painting and lets Stop clicks set the flags that are
                    ' checked at the top of the next pass.
                    System.Windows.Forms.Application.DoEvents()

                    If j >= GlobalConsts.giMaximalAddress Then
                        Exit Do
                    End If
                    j = j + 1
                Loop Until j > 64

                Try
                    Delay(2000)

                    iFuncStep = 4

                    ' ReadCOM returns a count and InputStreamString holds the text; the Substring
                    ' trims the text to that count. If the count is larger than the text,
                    ' Substring throws and the Catch runs with iFuncStep 6.
                    iReadCount = (m_CommPort.ReadCOM(50))

                    iFuncStep = 5
                    InpStr = GlobalConsts.m_CommPort.InputStreamString

                    iFuncStep = 6
                    InpStr = InpStr.Substring(0, iReadCount)

                    iFuncStep = 7
                    ' The catch-mode banner is tested first, then the direct-answer markers, and
                    ' only then the accumulated "*" list.
                    If InpStr.IndexOf("Catch-mode") >= 0 Then
                        Good_baudrate2 = True
                        ' A result of 1 from Exit_From_XXX_mode is treated as a single board at
                        ' address 0; any other result stops.
                        i = Exit_From_XXX_mode(InpStr, "Catch-mode")
                        If i = 1 Then
                            GlobalConsts.SerialPortAddr0_FLag = True
                            AddressScan = "RS232adr0"
                            Exit Function
                        Else
                            DoStop()
                        End If

                    ElseIf (InpStr.IndexOf("00 OK") >= 0) Or (InpStr.IndexOf("FALSE") >= 0) Or (InpStr.IndexOf("RS485") >= 0) Then

                        ' Any of the three markers means one board answered directly. The address
                        ' is recorded as 0, and automatic baud mode is switched on if it was off.
                        Good_baudrate2 = True
                        GlobalConsts.SerialPortAddr0_FLag = True
                        iFirstRS485Address = 0
                        If F_SEL_PRT.Flag_Baudrate_Auto = 0 Then F_SEL_PRT.Flag_Baudrate_Auto = 1
                        AddressScan = "RS232adr0"
                        Exit Function
                    End If

                    ' SumInpStr is cleared at each outer restart, so the "*" test only sees text
                    ' from the current attempt.
                    SumInpStr = SumInpStr + InpStr

                    If SumInpStr <> "" Then

                        ' A "*" marks an address list. The form parses it, and the port is saved
                        ' as the last one used before the list is returned.
                        If SumInpStr.IndexOf("*") >= 0 Then
                            Good_baudrate2 = True
                            F_SEL_RS485Address.AddressesScanning(SumInpStr)
                            F_SEL_PRT.Save_LastPort_Config(m_ELRELIOPort)
                            AddressScan = SumInpStr
                            Exit Function
                        End If

                        iCounterReadRetry = iCounterReadRetry + 1
                        If iCounterReadRetry <= 2 Then Continue Do
                        iCounterReadRetry = 0

                        ' Do_NewAtt returns True only after a successful baud change that leaves
                        ' the rate above 9600; in that case the scan restarts at the new rate.
                        If Do_NewAtt(Good_baudrate2) Then
                            Continue Do 'Re start # 3
                        Else
                            AddressScan = ""
                            Exit Function
                        End If
                    Else
                        iCounterReadRetry = iCounterReadRetry + 1
                        If iCounterReadRetry <= 2 Then Continue Do
                        iCounterReadRetry = 0
                        If Do_NewAtt(Good_baudrate2) Then
                            Continue Do 'Re start # 3
                        Else
                            AddressScan = ""
                        End If
                    End If

                Catch ex As Exception
                    ' A throwing ReadCOM is retried without resending the query. For k = 1 and 2
                    ' the sweep and the 2 s wait run again; at k = 3 it falls through to the
                    ' attempt counter.
                    If iFuncStep = 4 Then
                        k = k + 1
                        If k < 3 Then
                            Application.DoEvents()
                            Continue While
                        End If
                    End If

                    iCounterReadRetry = iCounterReadRetry + 1
                    If iCounterReadRetry <= 2 Then Continue Do

                    iCounterReadRetry = 0
                    ' The first time no good baud has been seen at 19200 or below, the rate jumps
                    ' to 115200 and the user is asked to reset the board before the restart. Above
                    ' 19200 Do_New_Baudrate picks the next rate, and a rate of 9600 or below ends
                    ' the scan.
                    If Not Good_baudrate2 Then
                        If iBaudRateCur <= 19200 Then
                            iBaudRateCur = 115200
                            Dim Msg As String
                            Msg = "The application can't communicate with the board." + Chr(10) + Chr(13)
                            Msg = Msg + "Probably board's baud rate is more than 19200," + Chr(10) + Chr(13)
                            Msg = Msg + "                  or the port # is incorrect." + Chr(10) + Chr(13)
                            Msg = Msg + "    Please reset the board." + Chr(10) + Chr(13)
                            Msg = Msg + "Board's actual baud rate will be displayed on " + Chr(10) + Chr(13)
                            Msg = Msg + "the LED display (Sb xxxxx). Then click 'OK'. " + Chr(10) + Chr(13)
                            Msg = Msg + "In case the port # is incorrect, click 'Stop' and redefine the port #."
                            MessageBox.Show(Msg, "Attention!!!", System.Windows.Forms.MessageBoxButtons.OK) 'OKOnly
                            F_SEL_RS485Address.LbLPCBaudrate.Text = "PC Baudrate = " + CStr(iBaudRateCur)
                            iCounterReadRetry = 0
                            Continue Do 'Re start # 3
                        Else
                            If Do_New_Baudrate(m_ELRELIOPort) Then
                                If iBaudRateCur <= 9600 Then
                                    AddressScan = ""
                                    Exit Function
                                Else
                                    F_SEL_RS485Address.LbLPCBaudrate.Text = "PC Baudrate = " + CStr(iBaudRateCur)
                                    F_SEL_RS485Address.Do_BackColorAddress(GlobalConsts.ColUnchecked)
                                    Continue Do 'Re start # 3
                                End If
                            Else
                                AddressScan = ""
                                Exit Function
                            End If
                        End If
                    Else
                        AddressScan = ""
                    End If
                End Try

                ' Any path that neither returned nor continued ends here, so the While never
                ' repeats by itself.
                Exit Function
            End While

        Loop
    End Function

    Public Sub Do_Manual_Address_Selection()
        F_SEL_RS485Address.Show_Address_List(True)
    End Sub

    ''' <summary>
    ''' Same baud-change decision as the Catch branch, without the 115200 jump. Once a good baud
    ''' rate has been seen it returns False, so the caller gives up instead of changing the rate.
    ''' </summary>
    Public Function Do_NewAtt(ByVal Good_baudrate2 As Boolean) As Boolean

        If Not Good_baudrate2 Then
            If Do_New_Baudrate(m_ELRELIOPort) Then
                If iBaudRateCur <= 9600 Then
                    Return False

                Else
                    F_SEL_RS485Address.LbLPCBaudrate.Text = "PC Baudrate = " + CStr(iBaudRateCur)
                    F_SEL_RS485Address.Do_BackColorAddress(GlobalConsts.ColUnchecked)
                    Return True
                End If


            Else
                Return False
            End If
        Else

            Return False
        End If
    End Function

    ''' <summary>
    ''' List item i stands for address i + 1 and gets a menu item labelled "RS485-&gt;n". The item
    ''' for iFirstRS485Address becomes iStop. Throughout this file Checked is set to Not Enabled, so
    ''' the current address shows as disabled and checked.
    ''' </summary>
    Public Sub CreateItemsForConMenu()
        Dim i As Integer
        Dim CBS As CheckState
        Dim iStop, iMenuIndex As Integer

        iPrev_RS485Address = iFirstRS485Address
        i = 0
        iStop = -1

        Do
            CBS = F_SEL_RS485Address.ChkLstbxRS485Address.GetItemCheckState(i)
            If CBS = CheckState.Checked Then
                MenuItem64(i) = New MenuItem
                ContextMenuSelectAddress.MenuItems.AddRange(New MenuItem() {Me.MenuItem64(i)})
                ' iMenuIndex starts at 0, the default for a local Integer, so the created items
                ' are indexed in the order they are added.
                MenuItem64(i).Index = iMenuIndex
                iMenuIndex = iMenuIndex + 1
                MenuItem64(i).Text = "RS485->" & CStr(i + 1)

                If i + 1 = iFirstRS485Address Then iStop = i

                AddHandler MenuItem64(i).Click, AddressOf SelectRS485address_Click

            End If
            i = i + 1
        Loop Until i >= 64
        ' Example: with iFirstRS485Address = 5 and item 4 checked, iStop = 4, so menu item 4 is
        ' disabled and checked and iPrev_RS485Address becomes 5. If no checked item matches,
        ' iPrev_RS485Address keeps iFirstRS485Address.
        If iStop >= 0 And iStop <= 63 Then
            MenuItem64(iStop).Enabled = False
            MenuItem64(iStop).Checked = Not MenuItem64(iStop).Enabled
            iPrev_RS485Address = iStop + 1
        End If

    End Sub

    ''' <summary>
    ''' Clicks are ignored while the suspend button shows csResume. The previous address item is
    ''' re-enabled first, then the new address is activated and tested; each outcome below restores
    ''' one item as disabled and checked.
    ''' </summary>
    Private Sub SelectRS485address_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CMenuItem1.Click
        Dim iFound485, i, iNewRS485Address As Integer
        Dim sCommand, sNewAddress As String

        sCommand = sender.text
        sNewAddress = sender.text

        If btnSuspendResume.Text = csResume Then

        Else


            Try


                MenuItem64(iPrev_RS485Address - 1).Enabled = True
                MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled

                iFound485 = sCommand.IndexOf("RS485->")

                If iFound485 >= 0 Then

                    ' The prefix "RS485->" is 7 characters long, so "RS485->12" gives "12".
                    sNewAddress = sCommand.Substring(iFound485 + 7)
                    iNewRS485Address = CInt(sNewAddress)

                    i = ActivateNewAddress_New(iNewRS485Address)

                    ' If the address does not answer, the previous item is marked current again
                    ' and nothing else changes.
                    If i = 0 Then  ' no response from the board

                        sFirstRS485Address = sNewAddress
                        MessageBox.Show("No response from address " & sFirstRS485Address & Chr(10) & Chr(13) + "Please select another address.", "Attention!!!", System.Windows.Forms.MessageBoxButtons.OK)
                        MenuItem64(iPrev_RS485Address - 1).Enabled = False
                        MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled
                        Exit Sub
                    Else
                        ' iEnd1_or_Ignore0 is 0 only while the mode test runs and is set back to 1
                        ' straight after.
                        iEnd1_or_Ignore0 = 0

                        i = Is_theBoard_in_Gen_Mode()

                        iEnd1_or_Ignore0 = 1

                        ' On 0 the chosen text is stored, but the previous address is reactivated
                        ' and its menu item is marked current again.
                        If i = 0 Then 'i=0 - success
                            sFirstRS485Address = sNewAddress

                            MenuItem64(iPrev_RS485Address - 1).Enabled = False
                            MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled
                            i = ActivateNewAddress_New(iPrev_RS485Address)
                            Exit Sub
                        Else
                            ' Otherwise the new address is adopted: the old item is re-enabled,
                            ' the new one is disabled and checked, and iPrev_RS485Address is
                            ' updated so the next click re-enables the right item.
                            New_address_Flag = True
                            iFirstRS485Address = iNewRS485Address
                            MenuItem64(iPrev_RS485Address - 1).Enabled = True
                            MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled
                            MenuItem64(iFirstRS485Address - 1).Enabled = False
                            MenuItem64(iFirstRS485Address - 1).Checked = Not MenuItem64(iFirstRS485Address - 1).Enabled

                            iPrev_RS485Address = iFirstRS485Address
                        End If

                        ' AddressChanged_Flag stays set, and the menu items stay disabled, for the
                        ' whole reread; both are restored afterwards.
                        AddressChanged_Flag = True
                        DisableContextMenu(False)
                        Me.ProgressBar1.Visible = True

                        ' The fractional value is implicitly converted to an Integer, so a Maximum
                        ' of 100 gives 20.
                        Me.ProgressBar1.Value = 0.2 * Me.ProgressBar1.Maximum
                        Read_Param_from_Board()
                        Me.ProgressBar1.Value = 0.8 * Me.ProgressBar1.Maximum


                        Update_RS485Address(iFirstRS485Address)

                        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum

                        AddressChanged_Flag = False
                        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum

                        DisableContextMenu(True)

                        Me.ProgressBar1.Visible = False

                    End If
                Else

                    DoStop()
                End If

            Catch ex As Exception

                DoStop()

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Does nothing on a port whose short name contains "USB" but not "USB2SCI", and does nothing
    ''' at address 0. Otherwise every existing item gets FT, but the current address item always
    ''' ends up disabled.
    ''' </summary>
    Private Sub DisableContextMenu(ByVal FT As Boolean)
        Dim i As Integer

        If sShortPortName.IndexOf("USB") >= 0 Then
            If sShortPortName.IndexOf("USB2SCI") < 0 Then
                Exit Sub
            End If
        End If


        If iFirstRS485Address = 0 Then
            Exit Sub
        End If

        i = 0
        Do
            If MenuItem64(i) Is Nothing Then
            Else
                MenuItem64(i).Enabled = FT
            End If
            i = i + 1
        Loop Until i > 63
        MenuItem64(iFirstRS485Address - 1).Enabled = False


    End Sub

    Private Sub Update_RS485Address(ByVal iRS485Address As Integer)
        GrCurWeight.Text = "Current Reading" + " (RS485 address = " + CStr(iRS485Address) + ")"
    End Sub

    Private Sub Read_Param_from_Board()


        ' Both error controls point at LBLWork before any of the reads below run.
        ErrorHiControl = LBLWork
        ErrorLoControl = LBLWork
        Me.ProgressBar1.Visible = True
        Me.ProgressBar1.Value = 0.2 * Me.ProgressBar1.Maximum


        'RS 485 address reading and validation
        Read_RS_485_address()
        Me.ProgressBar1.Value = 0.3 * Me.ProgressBar1.Maximum


        Me.ProgressBar1.Value = 0.4 * Me.ProgressBar1.Maximum
        Read_Filters_Parameters()

        Me.ProgressBar1.Value = 0.5 * Me.ProgressBar1.Maximum
        ' Auto-Zero
        Read_Auto_Zero_Parameters()
        Me.ProgressBar1.Value = 0.6 * Me.ProgressBar1.Maximum


        Me.ProgressBar1.Value = 0.7 * Me.ProgressBar1.Maximum
        ' The splash bar is only moved to 95 % while a splash form exists.
        If Not (SplashForm Is Nothing) Then
            SplashForm.ProgressBar1.Visible = True
            SplashForm.ProgressBar1.Value = 0.95 * SplashForm.ProgressBar1.Maximum
            GlobalConsts.Delay(200)
        End If

        Me.ProgressBar1.Value = 0.8 * Me.ProgressBar1.Maximum

        Delay(200)
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        Me.ProgressBar1.Visible = False
        lblErrMessage.Text = ""
        If Validation_Test_Before_save2board() Then
            Exit Sub
        End If

    End Sub

    Private Sub Read_Common_Parameters()
        Dim sTemp As String
        Dim iWriteFormat As Integer
        Dim fVal As Single = 1
        Dim iUnitCode As Integer
        Dim iResolIndex As Integer
        Dim sCurResolutionFormat As String
        ' Address 2 holds the unit code. Only codes 0 to 4 are used as indexes into
        ' Cbx_Unit.Items; other values leave every unit label unchanged.
        Is_Default_Value = False
        iWriteFormat = 10

        If Flag_Virtual_ELRELIO Then
            Exit Sub
        End If


        System.Threading.Thread.Sleep(100)
        LBLWork.BackColor = Color.White
        Read_ELRELIO_WIM_TXTBOX(2, txtWork, fVal, "1", "0")

        If fVal >= 0 And fVal <= 4 Then

            iUnitCode = CInt(fVal)

            Cbx_Unit.Text = CStr(Cbx_Unit.Items(iUnitCode))
            sUnit_Text = Cbx_Unit.Text

            LbLUnit_TareMax.Text = Cbx_Unit.Text
            LbLUnit_TareMin.Text = Cbx_Unit.Text
            Me.LbLUnit.Text = Cbx_Unit.Text

            LbLUnit_Item.Text = sUnit_Text
            LbLUnit_Aver.Text = sUnit_Text
            LbLUnitStaticWgt.Text = sUnit_Text
            LbLUnit_Std_dev.Text = sUnit_Text

        End If

        ' Address 5 holds the resolution index. The integer is passed ByRef to a Single parameter,
        ' so VB copies the converted value back when the call returns.
        Read_ELRELIO_WIM_TXTBOX(5, txtWork, iResolIndex, "11", "0")
        giResolIndex = iResolIndex


        sTemp = ResolutionCalib(iResolIndex)
        Me.LbLResolution.Text = sTemp

        Me.LbLResolutionCap.Text = "Resolution = " & sTemp

        If IsNumeric2(sTemp) Then
            gfCurResolution = Convert.ToSingle(sTemp)
            fStableDeltaWeightMin = gfCurResolution

            If gfCurResolution < 1 Then
                ' Example: "0.05" becomes "0.00", whose length 4 minus 2 gives 2 decimals.
                ' gsCurResolutionFormat is later used as the read format for the auto-zero limits,
                ' so it has to be set before Read_Auto_Zero_Parameters.
                sCurResolutionFormat = sTemp.Substring(0, sTemp.Length - 1) + "0"
                giResolutionDecSize = CStr(Len(sCurResolutionFormat) - 2) 'decimal dot does not counted 


            Else
                sCurResolutionFormat = "0"
                giResolutionDecSize = CStr(0)

            End If
            gsCurResolutionFormat = sCurResolutionFormat
            toolTip1.SetToolTip(DLED_CurWgt, "Weight Resolution = " & sTemp)

        End If


    End Sub

    ''' <summary>
    ''' Addresses 23, 24 and 25 are read with default "50" and format "0"; the decimator value is
    ''' also copied into its labels.
    ''' </summary>
    Private Sub Read_Filters_Parameters()
        Dim iWriteFormat As Integer

        Is_Default_Value = False
        iWriteFormat = 10


        Me.Read_ELRELIO_WIM_TXTBOX(23, Me.txtFilter1, Me.iFilter1, "50", "0")
        Me.Read_ELRELIO_WIM_TXTBOX(24, Me.txtFilter2, Me.iFilter2, "50", "0")
        Me.Read_ELRELIO_WIM_TXTBOX(25, Me.txtDecimator, Me.iDecimator, "50", "0")

        Me.lblDecimator_Text = "Decimator:"
        Me.lblDecimatorD_Text = CStr(Me.iDecimator)
        Me.txtDecimator.Text = CStr(Me.iDecimator)

    End Sub

    Private Sub Read_Auto_Zero_Parameters()
        Dim sTemp As String
        Dim sError As String

        LBLWork.BackColor = Me.BackColor
        Read_ELRELIO_WIM(cR_WIM_AUTOZERO_WGT_ACT_N, LBLWork, "0", sTemp, cD_WIM_AUTOZERO_WGT_ACT_N)
        ' CInt runs before the value is checked, so non-numeric text in LBLWork throws here.
        i_AutoZeroAct = CInt(LBLWork.Text)


        Me.txt_AutoZeroAct = i_AutoZeroAct

        If LBLWork.Text = "1" Then
            chkAutoZeroAct.CheckState = CheckState.Checked
            chkAutoZeroAct.ForeColor = LBLWork.ForeColor
        Else

            chkAutoZeroAct.CheckState = CheckState.Unchecked
            chkAutoZeroAct.ForeColor = LBLWork.ForeColor

            ' Any activation value other than 1 or 0 is written back to the board as 0, followed
            ' by a pause of iProgressBAR_Save_Delay.
            If LBLWork.Text <> "0" Then
                Write_ELRELIO_WIM(cW_WIM_AUTOZERO_WGT_ACT_N + "0" + Chr(13), LBLWork, "0", sError)
                System.Threading.Thread.Sleep(iProgressBAR_Save_Delay)
            End If
        End If

        ' LBLWork was reset to the form colour just before, so yellow here can only have been left
        ' by Read_ELRELIO_WIM.
        If LBLWork.BackColor.Equals(Color.Yellow) Then
            Me.chkAutoZeroAct.BackColor = LBLWork.BackColor
            chkAutoZeroAct.ForeColor = LBLWork.ForeColor
        Else
            chkAutoZeroAct.BackColor = Me.BackColor
            chkAutoZeroAct.ForeColor = Me.ForeColor
        End If

        ' The auto-zero weight limits use the resolution format set in Read_Common_Parameters; the
        ' time limit uses "0".
        Read_ELRELIO_WIM_TXTBOX(cA_WIM_AUTOZERO_WGT_UP_N, txtZeroMax, Me.f_AutoZeroMax, cD_WIM_AUTOZERO_WGT_UP_N, gsCurResolutionFormat)
        Read_ELRELIO_WIM_TXTBOX(cA_WIM_AUTOZERO_WGT_LO_N, txtZeroMin, Me.f_AutoZeroMin, cD_WIM_AUTOZERO_WGT_LO_N, gsCurResolutionFormat)
        Read_ELRELIO_WIM_TXTBOX(cA_WIM_AUTOZERO_TIME_SEC_N, txtAutoZero_TimeLimit, Me.i_AutoZero_TimeLimit, cD_WIM_AUTOZERO_TIME_N, "0")

    End Sub

    ''' <summary>
    ''' Sends "V" and reads the reply after 10 ms. A reply containing the board's identifying banner
    ''' returns 5. If the first character is not "V", the Test_1st_Char result is returned, and the
    ''' port is closed for any result other than -10, 0 or 1. An empty reply makes Substring throw,
    ''' which ends in DoStop.
    ''' </summary>
    Private Function Is_theBoard_in_Gen_Mode() As Integer
        Dim iTestResult, iCounter As Integer
        Dim sTemp As String

        Try
            GlobalConsts.m_CommPort.WriteCOM("V")

            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
            TimeoutCounter = TimeoutCounter + 1
            iCounter = m_CommPort.ReadCOM(20)
            sCard_version = GlobalConsts.m_CommPort.InputStreamString

            If sCard_version.IndexOf("ELRELIO-WIM") >= 0 Then
                Return 5
            Else
                sTemp = sCard_version.Substring(0, 1)
                If sTemp <> "V" Then
                    iTestResult = Test_1st_Char(sTemp)
                    Select Case iTestResult
                        Case -10
                            Return iTestResult
                        Case 0
                            Return iTestResult
                        Case 1
                            Return iTestResult
                        Case Else
                            GlobalConsts.m_CommPort.Close()

                            Return iTestResult
                    End Select
                End If

                If sCard_version.IndexOf("ELRELIO-WIM") >= 0 Then iTestResult = 5
            End If


        Catch ex As Exception
            DoStop()
        End Try
    End Function

    ''' <summary>
    ''' Reads only when the flag for iAddress is 1, then clears it, so a second call does nothing
    ''' until the flags are set again. Address 23 gives the command "R23" plus a carriage return.
    ''' The box stays yellow unless Read_ELRELIO_WIM changes its colour.
    ''' </summary>
    Private Sub Read_ELRELIO_WIM_TXTBOX(ByVal iAddress As Integer, ByRef Txt_Box As System.Windows.Forms.TextBox, ByRef fTxtValue As Single, ByVal sDefaultValue As String, ByVal sReadFormat As String)

        Dim sReadCommand As String
        Dim sTemp As String

        If bReadAfterSave_Flag(iAddress) = 1 Then
            sReadCommand = "R" + iAddress.ToString() + Chr(13)
            Txt_Box.BackColor = Color.Yellow

            Read_ELRELIO_WIM(sReadCommand, Txt_Box, sReadFormat, sTemp, sDefaultValue)
            ' Convert.ToSingle throws if the text read back is not numeric.
            fTxtValue = Convert.ToSingle(Txt_Box.Text)


            bReadAfterSave_Flag(iAddress) = 0 'Reset
            Txt_Box.Tag = iAddress
            Me.toolTip1.SetToolTip(Txt_Box, csParameter_address + CStr(iAddress))
        Else

        End If
    End Sub

    ''' <summary>
    ''' Fills indexes 0 through ciReadAfterSave_Max inclusive. Addresses passed to the read helpers
    ''' must stay in that range.
    ''' </summary>
    Private Sub Init_ReadAfterSave_Flag(ByVal RW As Byte)
        Dim i As Integer
        'RW = 1 - Set 1's (for READ)
        'RW = 0 - Set 0's (for WRITE)

        i = 0

        Do
            bReadAfterSave_Flag(i) = RW
            i = i + 1

        Loop Until i > ciReadAfterSave_Max


    End Sub

    ''' <summary>
    ''' Any nonzero value read from the board checks the box. The board value is copied into
    ''' iChkValuePC, so both start out equal after a read.
    ''' </summary>
    Private Sub Read_ELRELIO_WIM_CHK(ByVal iAddress As Integer, ByRef Check_Box As System.Windows.Forms.CheckBox, ByRef iChkValueBRD As Integer, ByRef iChkValuePC As Integer, ByVal sDefaultValue As String, ByVal Container As Object)

        Dim i As Integer
        Dim sReadCommand As String
        Dim sTemp As String

        sReadCommand = "R" + iAddress.ToString() + Chr(13)

        If bReadAfterSave_Flag(iAddress) = 1 Then
            Check_Box.BackColor = Color.Yellow
            Read_ELRELIO_WIM(sReadCommand, LBLWork, "0", sTemp, sDefaultValue)
            i = Convert.ToInt32(LBLWork.Text)

            If i = 0 Then
                Check_Box.Checked = False

            Else
                Check_Box.Checked = True
            End If

            iChkValueBRD = i

            bReadAfterSave_Flag(iAddress) = 0 'Reset
            Check_Box.Tag = iAddress

            ' The box background comes from the container, read through late binding; it is then
            ' replaced by cDefaultValueBackColor when the raw text matches the exact string tested
            ' below.
            Check_Box.BackColor = CType(Container.BackColor, Color)

            If sTemp = "-1.797693e+308" Then Check_Box.BackColor = cDefaultValueBackColor

            iChkValuePC = iChkValueBRD

        Else

        End If
    End Sub

    Private Sub Init_CHW_Interface()


        ' Both filters are ten times the resolution, so a resolution of 0.5 gives 5.
        ' Read_Common_Parameters must have set gfCurResolution first.
        iMaxDeltaWeightFilter = 10 * gfCurResolution
        iZeroWeightFilter = 10 * gfCurResolution
        GrResultWeight.Text = "Result Weight (" & LbLUnit.Text & ")"

        LbLAverageCapU.Text = "Average (" & LbLUnit.Text & ")"
        LbLAverageCapULast.Text = "Average (" & LbLUnit.Text & ")"

        ' CInt throws unless txtVolumeItems holds a number. The graph count is the smaller of that
        ' number and ci_MaxItemsLastGraph.
        iMaxItemsLast = CInt(Me.txtVolumeItems.Text)
        If iMaxItemsLast < ci_MaxItemsLastGraph Then
            iMaxItemsLastGraph = iMaxItemsLast
        Else
            iMaxItemsLastGraph = ci_MaxItemsLastGraph
        End If

        Me.fGraphItemWidth = Get_iGraphItemWidth(iMaxItemsLastGraph)


        Me.DLED_CurSetpoint.Text = Me.txtActiveSP.Text
        LevelBarColors(1) = Color.Blue
        LevelBarColors(2) = Color.Green
        LevelBarColors(3) = Color.Red


        ' The operate tab and tooltips are set up only after StartOperate has run.
        StartOperate()

        Init_Tab_Operate()

        Init_toolTips()

    End Sub


End Class 'FrmRALLELIA 
