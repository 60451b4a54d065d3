' Runs the main form's one-time startup and then keeps it in a weighing loop. On first activation
' it checks the decimal symbol, chooses a COM or USB transport, finds the board's port and reads
' the board's version reply into sCard_version. It then checks that reply, loads the parameter
' group that matches the board generation, reads the board parameters and shows the form.
' Is_ELRELIO_Port is where sCard_version, m_ELRELIOPort and the RS485 address state are set, and
' the Activated handler relies on them afterwards. GetUSB_Serial_Numbers has to fill Serial_Number
' before any USB open, because the open routines index it by port. do_A2D_WGT polls the board and
' carries out actions queued by the UI until A2D_WGT_Flag clears, and the handler's endless loop
' then restarts it.
Imports System.Threading


Partial Public Class FrmRALLELIA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' DoEvents inside the loops below keeps firing Activated while this handler is still running.
    ''' Activated_form_Flag is set at exit_from_if_2, in normal and demo mode alike, so every later
    ''' activation returns at once and startup runs only once.
    ''' </summary>
    Private Sub FrmRALLELIA_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Activated_form_Flag Then Exit Sub
        Me.Text = sApplicationName
        Dim result As DialogResult
        Dim k As Integer
        Dim sHighSpeedReply As String
        Dim sAskPassword As String


        ' Relative marker file. Its existence alone makes later startups skip the missing-driver
        ' question and go straight to COM.
        Dim sUseSerialPortOnly As String = "..\UseSerialPortOnly.txt"
        ContinueMode = True
        Me.Visible = False
        SplashForm.Show()
        SplashForm.Refresh()
        ' Any symbol other than '.' ends the application here. Board replies are turned into
        ' Single values by culture-dependent conversions such as Convert.ToSingle and implicit
        ' string assignment.
        DecSym = Get_DecSymbol()
        If DecSym <> "." Then
            MessageBox.Show("The decimal symbol in your System (Regional and Language Options/Customize) is not '.'" + Chr(10) + Chr(13) + _
            "This version supports only '.' decimal symbol." + Chr(10) + Chr(13) + _
            "You may change the 'Decimal symbol' to '.' and the 'Digit grouping symbol' to ',' " + Chr(10) + Chr(13) + _
            "and then try to run this utility again." + Chr(10) + Chr(13) + _
            "(If there is no '.' or ',' in the pop-up list, type it using your keyboard.)" + Chr(10) + Chr(13) + _
            "Please make sure that this change won't harm any of your other applications.", _
                 "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Do_End_Application()
        End If

        'ToolTips
        toolTip1 = New ToolTip()
        ToolTip1.AutoPopDelay = ciChW_sismaLimitTime
        ToolTip1.InitialDelay = 100
        ToolTip1.ReshowDelay = 50


        Create_ErrorLogFileName()
        Me.Visible = False

        ' The driver-file probe runs only when the OS is reported as "WinXP". On every other OS
        ' the serial COM path is assumed.
        If GlobalConsts.GetOSVersion() = "WinXP" Then
            Driver_TYPE = GetELRELIO_Driver_Type()
        Else
            Driver_TYPE = "COM"
        End If
        ' "USB" gathers device serial numbers and "COM" needs nothing more. Anything else reaches
        ' Case Else, which includes "NONE" and the Nothing returned after a probe exception.
        Select Case Driver_TYPE
            Case "USB"
                GetUSB_Serial_Numbers()
            Case "COM"

            Case Else
                If Not System.IO.File.Exists(sUseSerialPortOnly) Then
                    result = MessageBox.Show("ELRELIO driver is not installed." + Chr(13) + Chr(10) + _
                     "In this case you can't use a USB port to communicate ELRELIO-WIM with PC." + Chr(13) + Chr(10) + _
                    "Options:" + Chr(13) + Chr(10) + _
                    "        Visit our site: http://www.vendor.example to read manual how to install ELRELIO driver." + Chr(13) + Chr(10) + _
                    "        Click 'Yes' if you want to use Serial Communicatons Port only." + Chr(13) + Chr(10) + _
                    "        Click 'No' to terminate the application.", _
                    "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                    ' No is the default button. No closes the port and ends. Yes switches to COM
                    ' and writes the marker file so the question is not asked again.
                    If result = DialogResult.No Then
                        m_CommPort.Close()
                        Do_End_Application()
                    Else
                        Driver_TYPE = "COM"
                        ' Legacy VB file I/O: FreeFile gives an unused handle, and the file is
                        ' written as a single line and closed straight away.
                        k = FreeFile()
                        FileOpen(k, sUseSerialPortOnly, OpenMode.Output)
                        PrintLine(k, "UseSerialPortOnly")
                        FileClose(k)
                    End If
                Else
                    Driver_TYPE = "COM"
                End If
        End Select

        ' sPortType chooses the Open branch in IsPortAvailable, Is_ELRELIO_Port and CheckForPorts.
        ' For any value other than "COM" a USB serial number is set first.
        m_CommPort.sPortType = Driver_TYPE

        If Flag_Virtual_ELRELIO Then
            Me.Visible = False
        Else
        End If
        ' 999 means no RS485 address has been chosen. While it stays 999, each pass only records
        ' and saves the port and loops back to read the port file again, and it never probes the
        ' board.
        iFirstRS485Address = 999
        ' The 11 is replaced by the first Get_Port_NumberFromFile result before it is tested.
        Dim PortNumber As Integer = 11
        ErrorHiControl = LBLWork : ErrorLoControl = LBLWork
        ' The loop ends when the stored port number is outside 1..255, or when Is_ELRELIO_Port
        ' confirms the board. Demo mode instead jumps past every board read to exit_from_if_2.
        Do
            If Flag_Virtual_ELRELIO Then
                result = MessageBox.Show("Application runs in DEMO-MODE" + Chr(10) + Chr(13) + _
             "Are you sure you want to run in DEMO MODE?" + Chr(10) + Chr(13) + _
             "Click 'No' to terminate the application", _
             "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
             MessageBoxDefaultButton.Button2)

                If result = DialogResult.No Then
                    Do_End_Application()
                Else
                    ' Demo mode skips the port search, the version checks and every parameter
                    ' read, and lands at exit_from_if_2.
                    GoTo exit_from_if_2
                End If
            End If

            PortNumber = F_SEL_PRT.Get_Port_NumberFromFile()

            ' A value outside 1..255 leaves the loop without a probe. The version checks below
            ' then work on whatever sCard_version already holds.
            If (PortNumber < 1 Or PortNumber > 255) Then
                Exit Do
            End If


            If iFirstRS485Address = 999 Then
                m_ELRELIOPort = PortNumber

                F_SEL_PRT.Save_LastPort_Config(m_ELRELIOPort)
            Else
                If Not F_SEL_RS485Address Is Nothing Then F_SEL_RS485Address.Hide()
                SplashForm.ProgressBar1.Value = 10

                ' A successful probe also sets sCard_version and m_ELRELIOPort and may retitle the
                ' form. MasterForm_Flag marks that the board answered.
                If Is_ELRELIO_Port(PortNumber) Then
                    MasterForm_Flag = True
                    m_ELRELIOPort = PortNumber
                    F_SEL_PRT.Save_LastPort_Config(m_ELRELIOPort)
                    SplashForm.ProgressBar1.Value = 20
                    Exit Do
                Else
                    MessageBox.Show("This port is not connected to ELRELIO-WIM." + Chr(13) + _
                     "Select, please, another port ", "Error", MessageBoxButtons.OK)
                    ' The port is marked as not a board and the port list is shown again for a new
                    ' choice. The loop then rereads the port number.
                    F_SEL_PRT.COMM_PortsNotELRELIO_WIM(PortNumber) = 1 ' Flag not ELRELIO-WIM port for error message
                    F_SEL_PRT.ShowPorts(0)
                    F_SEL_PRT.btnUserAction.Text = "Click when disconnected"
                    F_SEL_PRT.btnStart.Enabled = False
                    F_SEL_PRT.ManualSelectedPort_flag = False

                End If

            End If

        Loop
        GoTo exit_from_if_1
Next_step_1:

exit_from_if_1:


        F_SEL_PRT.Top = 0 : F_SEL_PRT.Left = 480


        ' Baud rate and short port name come from the port selection and probing done before this
        ' point.
        LbLBaudRate.Text = iBaudRateCur
        LbLShortPortName.Text = sShortPortName


        Dim ii As Integer
        ' A carriage return anywhere after index 0 means the reply is more than the bare version
        ' line, and the board is rejected.
        ii = sCard_version.IndexOf(Chr(13))

        If ii > 0 Then
            'Not ELRELIO-WIM/Vn
            MessageBox.Show("This application does not support this board." + Chr(13) + Chr(10) + _
              "The application will terminate.", "Attention!!!", _
              MessageBoxButtons.OK, MessageBoxIcon.Information)
            Do_End_Application()
        End If

        ii = sCard_version.IndexOf("-WIM/V")
        ' The version sits right after the 13-character prefix "ELRELIO-WIM/V". Substring(13, 4)
        ' needs at least 17 characters, and its four characters become fCard_version.
        If ii >= 4 Then
            ' Example: for "ELRELIO-WIM/V3.05", IndexOf gives 7 and Substring(13, 4) gives "3.05",
            ' so fCard_version = 3.05. A shorter reply makes Substring throw, and nothing here
            ' catches it.
            fCard_version = Convert.ToSingle(sCard_version.Substring(13, 4))
        Else
            'Not ELRELIO-WIM/Vn
            MessageBox.Show("This application does not support this board." + Chr(13) + Chr(10) + _
          "The application will terminate.", "Attention!!!", _
          MessageBoxButtons.OK, MessageBoxIcon.Information)
            Do_End_Application()
        End If


        SplashForm.ProgressBar1.Value = 20
        ' Runs after the version has been accepted and before the version-specific parameter group
        ' is chosen.
        Init_ReadAfterSave_Flag(1)

        ' The first 14 characters pick the parameter group for each board generation. V1 and V5
        ' load no group.
        Select Case sCard_version.Substring(0, 14)
            Case "ELRELIO-WIM/V1"

            Case "ELRELIO-WIM/V2"
                Set_Gr_CowParam()

            Case "ELRELIO-WIM/V3"
                Set_Gr_WimParam()

            Case "ELRELIO-WIM/V4"
                Set_Gr_CW_Param()

            Case "ELRELIO-WIM/V5"

        End Select


        SplashForm.ProgressBar1.Value = 30

        ' Resolution is set up first. Then the board's maximum load, common, WIM, board and
        ' check-weigher parameters are read in this fixed order, before the interface is built
        ' from them.
        GlobalConsts.Init_Resolution()
        Read_CHW_MaxLoad()
        Read_Common_Parameters()
        Read_Wim_Parameters()

        Read_Param_from_Board()
        Init_Material_Name_R_Command()
        Init_Material_Name_W_Command()
        Read_ChW_sisma()
        Read_CHW_Parameters()
        ' Cleared only after all the board reads above have finished.
        Flag_Board_must_to_do_Reset = False
        Init_CHW_Interface()

exit_from_if_2:
        ' Demo mode joins the normal path here, so every step from this line on runs in both
        ' modes.
        Activated_form_Flag = True
        lblErrMessage.Text = ""
        ' Called only for its effects; the returned value changes nothing.
        If Validation_Test_Before_save2board() Then
        End If

        If Flag_Virtual_ELRELIO = False Then
            ' The "x" command is sent only to a real board. Its reply in sHighSpeedReply is not
            ' looked at here.
            Do_High_Speed_ELRELIO_WIM_Command("x", sHighSpeedReply)
        End If

        SaveToBoardCounter = 0
        LbLWeight.Left = DLED_CurWgt.Left : LbLWeight.Width = DLED_CurWgt.Width
        Create_Coll()
        Are_data_Invalid()

        Me.Top = 0 : Me.Left = 0
        Me.Visible = True
        SplashForm.Hide()
        ' The port-selection form is closed once the main form is visible, so F_SEL_PRT must no
        ' longer be needed after startup.
        F_SEL_PRT.Close()

        Me.Focus()
        A2D_WGT_Flag = True


        Activated_form_End_Flag = True

        txtWgt_is_Upper.Text = 0 : txtWgt_is_Normal.Text = 0 : txtWgt_is_Lower.Text = 0

        ' This loop never ends. Each time do_A2D_WGT returns, because A2D_WGT_Flag was cleared or
        ' an exception ended it, the operate tab, library folder and material names are set up
        ' again and reading starts over.
        Do

            ' Saves the Start Log button's current face color on each pass, before the setup calls
            ' below.
            btnStartLog_StopFaceColor = btnStartLog.FaceColor
            Init_data_For_VirtKeyBoard()
            Do_btnSaveToBord_Enabled2(False)
            Set_SetPoint()
            ToolTip1.SetToolTip(btnSuspendResume, csClick_Stop_to_run_other_appl)

            ' Recomputed on every pass from iMaxItemsLastGraph, so a changed item count affects
            ' the next graph.
            fGraphItemWidth = Get_iGraphItemWidth(iMaxItemsLastGraph)
            Init_Tab_Operate()
            ' Save to Board writes the library file with or without the check-weigher right.
            Create_Lib_Dir()
            Init_LibParamNames()
            Read_Material_name()
            ' The library-versus-board check runs only after a check-weigher has been detected.
            If ChW_sisma_Exist_Flag = True Then

                Library_Board_test()
            End If

            do_A2D_WGT()
        Loop

    End Sub
    ''' <summary>
    ''' Collects the serial number of each attached USB device in list order. Port n later uses
    ''' Serial_Number(n - 1).
    ''' </summary>
    Private Sub GetUSB_Serial_Numbers()
        Dim i, LocId1, Flag1, Type1 As Integer
        Dim ID1 As Integer
        Dim SerialNumber1 As String

        Dim k As Integer ' i = number of devices
        Dim ftStatus As Integer
        Dim ConDev As Integer

        ' Fills a buffer of 256 underscores for the device-info call to write into.
        ' DevicesName is given the same size.
        For k = 1 To 256
            ' Each pass appends one underscore, so the buffer ends at exactly 256 characters.
            SerialNumber1 = SerialNumber1 + "_"
        Next


        Dim DevicesName As String = SerialNumber1

        ' NumDevs is shared state: CheckForPorts also uses it as the number of USB ports to list.
        ftStatus = FT_CreateDeviceInfoList(NumDevs) ' Get number of attached devices
        ' Serial_Number is filled from index 0. Port number n uses Serial_Number(n - 1) in
        ' IsPortAvailable and Is_ELRELIO_Port.
        For i = 0 To NumDevs - 1

            ' The same buffer is passed again for every device, and its content after the call is
            ' stored for that index. ftStatus is not checked, so a failed call stores whatever the
            ' buffer holds.
            ftStatus = FT_GetDeviceInfoDetail(i, LocId1, ConDev, Flag1, Type1, SerialNumber1, DevicesName, ID1)
            Serial_Number(i) = SerialNumber1
        Next i

    End Sub
    ''' <summary>
    ''' Returns "COM" when the VCP driver file is found under the Windows System32\Drivers folder,
    ''' otherwise "NONE". After an exception it shows "Stop 1" and returns Nothing.
    ''' </summary>
    Private Function GetELRELIO_Driver_Type() As String
        Dim sWindowsDirectory As String
        Dim iLen As Integer
        Try
            Dim sDriverFile As String
            Dim sDriverFileOriginal As String
            Dim k As Integer

            ' 255-character buffer for the API call, its size passed with it. It is cut at the
            ' first Chr(0). If there is none, Substring throws, and the Catch leaves the function
            ' returning Nothing, which the caller's Select Case sends to Case Else.
            For k = 1 To 255
                sWindowsDirectory = sWindowsDirectory + "0"
            Next
            iLen = sWindowsDirectory.Length
            GetWindowsDirectory(sWindowsDirectory, iLen)
            ' A pre-filled buffer of '0' characters contains no Chr(0) unless the API writes one,
            ' so k depends on the call succeeding.
            k = sWindowsDirectory.IndexOf(Chr(0))
            sWindowsDirectory = sWindowsDirectory.Substring(0, k)
            Dim i As Integer = sWindowsDirectory.Length
            sDriverFile = sWindowsDirectory + "\System32\Drivers\FTSER2K.SYS" ' drivers name at Windows XP
            sDriverFileOriginal = sWindowsDirectory + "\System32\Drivers\FTD2XX.SYS"

            If System.IO.File.Exists(sDriverFile) Then
                Detected_Driver = " (detected: VCP (Virtual COM Port) Driver)"
                ' The "(detected: ...)" suffix added to the title here is moved to the end of the
                ' caption later by Is_ELRELIO_Port.
                Me.Text = Me.Text + Detected_Driver

                GetELRELIO_Driver_Type = "COM"
            Else
                GetELRELIO_Driver_Type = "NONE"
            End If

        Catch ex As Exception
            sCurrentStopMessage = "Stop 1"
            MessageBox.Show(sCurrentStopMessage, "Critical error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' With a remembered port, only that port is probed. Success sets the found flags and returns
    ''' True, and failure returns the default False. Without one, every port is scanned and the
    ''' result stays False.
    ''' </summary>
    Private Function Init_Ports() As Boolean

        If Last_ELRELIO_Port > 0 Then
            RealMaxNumberOfPorts = Last_ELRELIO_Port


            If Is_ELRELIO_Port(RealMaxNumberOfPorts) Then
                m_IsELRELIOFound = True
                m_ELRELIOPort = RealMaxNumberOfPorts
                Flag_Virtual_ELRELIO = False
                Init_Ports = True
            Else
                Exit Function
            End If

        Else
            CheckForPorts()

        End If


    End Function

    ''' <summary>
    ''' Builds the port list with every entry unchecked, then checks each port that opens. Ports are
    ''' numbered from 1 and list items from 0, hence i - 1. Items are added without clearing the
    ''' list, so the indices line up only if it started empty.
    ''' </summary>
    Private Sub CheckForPorts()
        Dim i, MaxNumber As Integer

        If m_CommPort.sPortType = "COM" Then
            MaxNumber = cMaxNumberOfPorts
            PortType = "COM"

        Else
            MaxNumber = NumDevs
            PortType = "USB"
        End If

        For i = 1 To MaxNumber
            clstPorts.Items.Add(PortType + i.ToString, False)
            Application.DoEvents()
        Next i

        For i = 1 To MaxNumber
            If IsPortAvailable(i) Then
                clstPorts.SetItemChecked(i - 1, True)
                ' Ends as the highest port that opened. Example: with ports 1 and 3 of 4 opening,
                ' items 0 and 2 are checked and RealMaxNumberOfPorts = 3.
                RealMaxNumberOfPorts = i
            Else
                clstPorts.SetItemChecked(i - 1, False)
            End If
        Next i
    End Sub
    ''' <summary>
    ''' A port counts as available if it opens and closes without an exception. A USB index past the
    ''' Serial_Number array also throws, so it returns False too.
    ''' </summary>
    Friend Function IsPortAvailable(ByVal ComPort As Integer) As Boolean
        Try
            If m_CommPort.sPortType = "COM" Then
                m_CommPort.Open(ComPort, iBaudRateCur, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)
            Else
                m_CommPort.SerialNumber = Serial_Number(ComPort - 1)
                m_CommPort.Open(ComPort, iBaudRateCur, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)

            End If

            m_CommPort.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Start_again reopens the port from scratch, for example after Do_New_Baudrate changes the
    ''' rate. Restart retries the read loop on the port already open. TimeoutCounter is reset only
    ''' at Start_again, so read attempts add up across Restart retries.
    ''' </summary>
    Public Function Is_ELRELIO_Port(ByVal port As Integer) As Boolean
Start_again:
        m_ELRELIOPort = port


        TimeoutCounter = 0
        Try
            ' The port is closed before opening, so a port left open by an earlier pass or caller
            ' is released first.
            m_CommPort.Close()

            If m_CommPort.sPortType = "COM" Then
                m_CommPort.Open(port, iBaudRateCur, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)
            Else
                m_CommPort.SerialNumber = Serial_Number(port - 1)
                m_CommPort.Open(port, iBaudRateCur, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)
            End If


Restart:
            Try
                Dim iA As Short
                Dim c As Integer
                Dim iBytesRead As Integer
                Dim iFastModeRetries As Integer
                Dim ReturnedString As String
                Dim sFirstChar As String
                Dim sDetectedSuffix As String
                Dim iDotPos As Short

                Do

                    m_CommPort.ClearInputBuffer()


                    ' A USB port whose name lacks "USB2SCI" is read at address 0 with no address
                    ' activation. "USB2SCI" ports scan for an address when no address form exists.
                    If sShortPortName.IndexOf("USB") >= 0 Then
                        If sShortPortName.IndexOf("USB2SCI") < 0 Then
                            iFirstRS485Address = 0
                            GoTo Read_data
                        End If
                        If F_SEL_RS485Address Is Nothing Then
                            c = F_SEL_PRT.Scan_RS_485_Address()
                        End If

                    Else

                        ' On a serial port with address 0 allowed and chosen, address activation
                        ' is skipped as well.
                        If SerialPortAddr0_FLag = True AndAlso iFirstRS485Address = 0 Then
                            GoTo Read_data
                        End If
                    End If


                    ' A negative result means the address did not answer. The address form is
                    ' shown for a new choice and the probe fails.
                    iActivateNewAddress = ActivateNewAddress_New(iFirstRS485Address)

                    If iActivateNewAddress < 0 Then
                        ' No Reply from Address
                        sFirstRS485Address = iFirstRS485Address
                        MessageBox.Show("No response from address " + sFirstRS485Address + Chr(10) + Chr(13) + _
                             "Please select another address.", "Attention!!!", MessageBoxButtons.OK)
                        F_SEL_RS485Address.Visible = True
                        Return False
                    End If

                    CurrRS485Address = iFirstRS485Address


                    Update_RS485Address(iFirstRS485Address)

                    If F_SEL_RS485Address Is Nothing Then
                    Else
                        F_SEL_RS485Address.Hide()
                    End If
                    iFastModeRetries = 0
Read_data:
                    ' Sends "V" and reads up to 20 bytes. When all 20 arrive and
                    ' Exit_from_Fast_mode returns True, the command is resent. Example: retries 1,
                    ' 2 and 3 continue, and on the 4th the loop exits with that reply.
                    Do
                        m_CommPort.WriteCOM("V")
                        Thread.Sleep(10)
                        System.Windows.Forms.Application.DoEvents()
                        TimeoutCounter = TimeoutCounter + 1
                        iBytesRead = m_CommPort.ReadCOM(20)
                        If iBytesRead = 20 Then
                            If Exit_from_Fast_mode() Then
                                iFastModeRetries = iFastModeRetries + 1
                                If iFastModeRetries <= 3 Then
                                    Continue Do
                                End If
                            End If
                        End If
                        Exit Do
                    Loop

                    sCard_version = m_CommPort.InputStreamString
                    Dim iInValidCode As Short

                    ' The version digits start at iDotPos + 1, so index 13 for the
                    ' "ELRELIO-WIM/Vn.nn" layout.
                    iDotPos = 12
                    ' An empty reply makes Substring throw. The inner Catch matches none of its
                    ' messages, so the port closes and the probe returns False.
                    sFirstChar = sCard_version.Substring(0, 1)
                    Select Case sFirstChar

                        Case "V"

                        Case Else
                            iInValidCode = Test_1st_Char(sFirstChar)

                            Select Case iInValidCode

                                ' Continue Do here restarts the outer loop, so the address steps
                                ' run again. After 5 read attempts the port is closed and a new
                                ' baud rate is tried. If none is available, control falls through
                                ' to Exit Do and parsing goes on with the reply already read.
                                Case -10, 1
                                    '   "Read error: ReadFile error 1167"
                                    If TimeoutCounter >= 5 Then
                                        m_CommPort.Close()
                                        If Do_New_Baudrate(port) Then
                                            GoTo Start_again
                                        End If
                                    Else
                                        Continue Do
                                    End If


                                ' End stops the process immediately, without the
                                ' Do_End_Application path used elsewhere.
                                Case 0
                                    End
                                ' Code 9 is accepted like a leading "V" and uses the same digit
                                ' position.
                                Case 9
                                    iDotPos = 12
                                Case Else
                                    m_CommPort.Close()
                                    Return False
                            End Select
                    End Select
                    Exit Do
                Loop

                ' The title is built only once. Example: for "App (detected: X)", iA = 4, so the
                ' title becomes "App V3.03, Card-Version " + sCard_version + " (detected: X)".
                ' Without the marker, iA = -1 and the text is appended.
                If Not Caption_defined_Flag Then
                    ReturnedString = Me.Text
                    iA = ReturnedString.IndexOf("(detected:")
                    If ReturnedString.Length > iA Then
                        If iA > 0 Then
                            sDetectedSuffix = " " + ReturnedString.Substring(iA)
                            Me.Text = ReturnedString.Substring(0, iA) + "V3.03, Card-Version " + sCard_version
                        Else
                            Me.Text = ReturnedString + " V3.03, Card-Version " + sCard_version
                        End If
                    Else
                        Me.Text = ReturnedString + " V3.03, Card-Version " + sCard_version
                    End If
                    Me.Text = Me.Text + sDetectedSuffix
                    Caption_defined_Flag = True
                End If


                ' Example: "ELRELIO-WIM/V3.05" gives "3.05", so iCard_version1000 = 3050. CInt
                ' rounds to the nearest whole number, so versions from just above 4.5 up to 5.49
                ' become 5 and skip Valid_Version_Test. A reply shorter than 17 characters throws
                ' and the probe returns False.
                If IsNumeric2(sCard_version.Substring(iDotPos + 1, 4)) Then
                    fCard_version = sCard_version.Substring(iDotPos + 1, 4)
                    iCard_version1000 = CInt(fCard_version * 1000.0!)
                    If CInt(fCard_version) <> 5 Then
                        Valid_Version_Test(sCard_version)
                    End If
                Else
                    ' A non-numeric version field is replaced by 0.19 so that later version
                    ' comparisons still get a number.
                    fCard_version = 0.19!
                End If

                m_CommPort.ClearInputBuffer()

                Return True
            Catch exp As Exception
                ' The exception text is compared exactly. Timeouts below 5 attempts retry the read
                ' on the open port, and later ones try a new baud rate or report the port and
                ' fail.
                If exp.Message = "Read Error: Timeout error" Then

                    If TimeoutCounter < 5 Then
                        GoTo Restart
                    End If

                    If Do_New_Baudrate(port) Then
                        GoTo Start_again

                    Else
                        MsgBox("Could not open " + port.ToString + " port. Try to reset the board.", MsgBoxStyle.OkOnly, Me.Text)
                        Return False
                    End If
                End If
                ' A ReadFile error 0 or a partial write also moves to a new baud rate. If none is
                ' left, these cases close the port and return False.
                If exp.Message = "Read Error: ReadFile error 0" Then
                    '   "Read error: ReadFile error 1167"
                    If Do_New_Baudrate(port) Then
                        GoTo Start_again

                    End If
                End If

                If exp.Message.IndexOf("Write Error - Bytes Written ") >= 0 Then
                    '   "Read error: ReadFile error 1167"
                    If Do_New_Baudrate(port) Then
                        GoTo Start_again

                    End If
                End If
                m_CommPort.Close()
                Return False

            End Try
        Catch ex As Exception
            ' Only opening failures reach here. The port's list entry is unchecked if it exists.
            ' Yes on the retry question just returns False, so any retry is left to the calling
            ' loop.
            If clstPorts.Items.Count > port - 1 Then clstPorts.SetItemChecked(port - 1, False)
            If RS485address_Flag Then
                MsgBox("Could not open " + CStr(port) + " port with address " + CurrRS485Address.ToString(), MsgBoxStyle.OkOnly, Me.Text)
            Else
                Dim result As DialogResult
                result = MessageBox.Show("Could not open " + CStr(port) + " port." + Chr(10) + Chr(13) + _
                    "Possible problem: the board is in use by another application." + Chr(10) + Chr(13) + _
                    "Click 'Yes' to retry or 'No' to teminate program.", "Attention!!!", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                If result = DialogResult.No Then Do_End_Application()
            End If
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Opens the board port unless in demo mode, then loops while A2D_WGT_Flag is True. Between
    ''' reads, DoEvents lets UI handlers set request flags, which this loop carries out and clears
    ''' so that each request runs once.
    ''' </summary>
    Private Sub do_A2D_WGT()

        Dim iWrong_A2D_Counter As Integer
        Dim Start_cTick As Integer
        Dim fTemp As Double
        Dim TestCounter As Long

        Try

            TestCounter = 0
            If Flag_Virtual_ELRELIO = True Then
            Else
                ' Closing first releases a port left open when an exception ended the previous run
                ' of this method.
                m_CommPort.Close()

                A2D_WGT_Flag = True
                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)
            End If

            Try
restart_point:
                Dim iResult As Integer
                Dim m_KeyBoard_Command_String As String = Nothing : m_KeyBoard_Command_String = ""


                Init_ExtFTR_WGT()

                While A2D_WGT_Flag = True

                    If ChW_sisma_Exist_Flag = False Then
                        If ChW_sisma_Flag Then

                            If Do_LiwSisma() Then
                                ChW_sisma_Exist_Flag = True
                            Else

                            End If
                        End If
                    End If

                    If Save_Board_Flag Then
                        Test_Before_Save_CHW_Param_To_Library(txtMaterial_Name.Text)
                        Save_time()

                        LbLFailCapLT_o.Visible = False : LbLItemsFailT_o.Visible = False
                        Save_Board_Flag = False
                    End If

                    '===========================================

                    If UserClickedSetPoint_Flag Then
                        If SPchecked Then
                            Do_Output_On(CByte(SPCurrIndex))
                        Else
                            Do_Output_Off(CByte(SPCurrIndex))
                        End If

                        UserClickedSetPoint_Flag = False
                    End If
                    ' Static weighing starts only after iStartStaticWeightTime exceeds 2, and the
                    ' display branch below uses the same test.
                    If iStartStaticWeightTime > 2 Then Do_StaticWeight()
                    TestCounter = TestCounter + 1
                    ' The counter wraps back to 0 after 100000, which keeps the Mod test below
                    ' working.
                    If TestCounter > 100000 Then TestCounter = 0

                    ' While suspended, each pass waits 100 ms and reads nothing.
                    If Do_Suspend_Resune() Then
                        Delay(100)
                    Else
                        Dim iLast_cTick As Integer = Start_cTick
                        Start_cTick = GetTickCount()

                        iResult = Read_A2D()

                        ' A failed read skips straight to DoEvents, leaving flags and outputs for
                        ' the next pass.
                        If iResult < 0 Then GoTo restart_cyc


                        Read_Wgt()

                        If IsNumeric2(Cur_A2D) Then
                            NotNumberCounter = 0
                            ' Only passes where TestCounter is a multiple of Show_frequency
                            ' refresh the display and then run the outputs and statistics below.
                            ' Every other numeric pass only checks stability and overflow, and
                            ' GoTo Next_cyc skips the rest.
                            If TestCounter Mod Show_frequency = 0 Then
                                Dim f_Val As Single = sCurWgt
                                DLED_CurWgt.Text = f_Val.ToString(gsCurResolutionFormat)

                                If iStartStaticWeightTime > 2 Then
                                    If ManualStaticWeight_flag = False Then
                                        txtStaticWeight.Text = sCurWgt
                                    End If
                                End If

                                If Not RunOperate_Flag Then

                                End If

                                ' Stability is 100 × (1 − span / 2^24)^30. Example: a span of
                                ' 16777 gives about 0.999^30 ≈ 0.9704, shown as 97.04%. A span of
                                ' 0 gives exactly 100, which fails the < 100 test and leaves the
                                ' label unchanged.
                                fTemp = 1.0 - Convert.ToDouble(Max_A2D - Min_A2D) / 16777216.0 ' =2^24;
                                fTemp = 100 * Math.Pow(fTemp, 30)
                                '
                                If fTemp > 0 And fTemp < 100 Then
                                    LbLStability.Text = "Stability " + fTemp.ToString("0.000000") + "%"
                                Else
                                End If

                                Stability_Flag = False
                            Else

                                Get_StAbility(CInt(Cur_A2D))

                                Overflow_test(CInt(Cur_A2D))
                                GoTo Next_cyc
                            End If

                        Else
                            ' The count is reset only by a numeric reading. After 11 non-numeric
                            ' readings in a row, every further one asks the user again.
                            NotNumberCounter = NotNumberCounter + 1
                            If NotNumberCounter > 10 Then
                                CommunicationTest2("====>>>>")
                            End If
                        End If

                        ' Outputs, statistics and operate each run once per request, and their
                        ' flags are cleared after use.
                        If SetPointForm_Flag Then Do_Outputs()
                        If ChW_sisma_Exist_Flag Then
                            If RunStatistics_Test_Flag Then
                                Do_Statistics_Test_Process()
                                RunStatistics_Test_Flag = False
                                btnStartStatistics.Enabled = True
                            End If

                            If RunOperate_Flag Then
                                Do_Operate_process_with_Outputs()
                                RunOperate_Flag = False

                            End If
                        End If
                    End If
restart_cyc:
Next_cyc:

                    Application.DoEvents()
                End While

                ' Reached only when A2D_WGT_Flag goes False. An exception skips this close, and
                ' the Close at the start of the next run releases the port.
                m_CommPort.Close()
            Catch exc As Exception
                ' Both Catch blocks end the method, and the Activated loop then sets up again and
                ' calls it once more. Only the outer one shows the message.
                iWrong_A2D_Counter = 3
            End Try

        Catch ex As Exception
            iWrong_A2D_Counter = 4
            lblErrMessage.Text = ex.Message : lblErrMessage.Visible = True
            Application.DoEvents()
        End Try

    End Sub


    ''' <summary>
    ''' On a write-error message found past its first character it shows "Card not connected" and
    ''' stops the process. Otherwise it tries Activate485_adress and ignores the result.
    ''' </summary>
    Private Sub CommunicationTest(ByVal exp As Exception)
        Dim Index As Integer

        Index = exp.Message.IndexOf("Write Error - Bytes Written ")
        If Index > 0 Then
            MessageBox.Show("Card not connected", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If
        If Activate485_adress() = False Then
        End If

    End Sub
    Private Sub CommunicationTest2(ByVal s As String)
        Dim result As DialogResult
        ' No is the default button, so pressing Enter keeps the application running.
        result = MessageBox.Show("Card not connected. Do you wish terminate application? " + s, "Attention!!!", MessageBoxButtons.YesNo, _
        MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If result = DialogResult.Yes Then
            Do_End_Application()
        Else
            m_CommPort.Close()


            ' Answering No reopens the port on m_ELRELIOPort, so reading can carry on.
            A2D_WGT_Flag = True
            m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)
        End If
    End Sub
End Class
