Option Strict Off
Option Explicit On

''' <summary>
''' Port selection at start-up (F_SEL_PRT). The start loop in FrmRALLELIA.StartUp.vb calls
''' Get_Port_NumberFromFile on every pass. One port takes two passes:
''' 1. the port is read from the config file (or chosen by the user in this window when there
'''    is none, or the saved one proved not to be a board) and returned while iFirstRS485Address
'''    is 999; the loop then sets m_ELRELIOPort to it and saves it without probing;
''' 2. the next call runs the RS-485 address scan on that port (AddressScan opens m_ELRELIOPort),
'''    which moves iFirstRS485Address off 999, and returns the port again; the loop probes it with
'''    Is_ELRELIO_Port. A failed probe marks the port in COMM_PortsNotELRELIO_WIM, and the next
'''    call shows this window again.
''' </summary>
Public Class FrmSelectPort
    Inherits System.Windows.Forms.Form

    ''' <summary>The last chosen port, one number, in the working folder.</summary>
    Private Const csLastPortConfigFile As String = "LastPort_Config.txt"
    Private Const ciMaxPort As Integer = 255
    Private Const csClickWhenDisconnected As String = "Click when disconnected"
    Private Const csClickWhenConnected As String = "Click when connected"

    ''' <summary>1 = the probe found no board on this port (shown so in the list).</summary>
    Public COMM_PortsNotELRELIO_WIM(ciMaxPort) As Integer
    ''' <summary>True when the port to start with was picked in the list, False when btnUserAction found it.</summary>
    Public ManualSelectedPort_flag As Boolean = False
    ''' <summary>Raised to 1 by AddressScan once a single board answered at the current baud rate.</summary>
    Public Flag_Baudrate_Auto As Integer = 0

    Private m_iPortToScan As Integer = 0        ' port handed to the loop at pass 1, scanned at pass 2
    Private m_iChosenPort As Integer = 0        ' the port btnStart accepted
    Private m_iDetectedPort As Integer = 0      ' the port that appeared between the two btnUserAction clicks
    Private m_bPortListFresh As Boolean = False ' ShowPorts filled the list since the window was last shown
    Private m_bFillingList As Boolean = False
    Private m_PortsInList As New List(Of Integer)
    Private m_PortsWhenDisconnected As New List(Of Integer)

    Friend WithEvents LbLHint As System.Windows.Forms.Label
    Friend WithEvents lstPorts As System.Windows.Forms.ListBox
    Friend WithEvents btnUserAction As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LbLHint = New System.Windows.Forms.Label()
        Me.lstPorts = New System.Windows.Forms.ListBox()
        Me.btnUserAction = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'LbLHint
        '
        Me.LbLHint.Location = New System.Drawing.Point(12, 9)
        Me.LbLHint.Name = "LbLHint"
        Me.LbLHint.Size = New System.Drawing.Size(356, 44)
        Me.LbLHint.Text = ""
        '
        'lstPorts
        '
        Me.lstPorts.Location = New System.Drawing.Point(12, 58)
        Me.lstPorts.Name = "lstPorts"
        Me.lstPorts.Size = New System.Drawing.Size(210, 236)
        '
        'btnUserAction
        '
        Me.btnUserAction.Location = New System.Drawing.Point(234, 58)
        Me.btnUserAction.Name = "btnUserAction"
        Me.btnUserAction.Size = New System.Drawing.Size(134, 48)
        Me.btnUserAction.Text = csClickWhenDisconnected
        '
        'btnStart
        '
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(234, 206)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(134, 40)
        Me.btnStart.Text = "Start"
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(234, 254)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(134, 40)
        Me.btnExit.Text = "Exit"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 304)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(356, 16)
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = 100
        '
        'FrmSelectPort
        '
        Me.AcceptButton = Me.btnStart
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(380, 330)
        Me.Controls.Add(Me.LbLHint)
        Me.Controls.Add(Me.lstPorts)
        Me.Controls.Add(Me.btnUserAction)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectPort"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select the port of ELRELIO-WIM"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The port for the start loop's next pass (see the class summary); 0 when the user left the
    ''' port window with Exit, after ending the application.
    ''' </summary>
    Public Function Get_Port_NumberFromFile() As Integer
        Dim iPort As Integer

        ' Pass 2: the loop has taken m_iPortToScan as m_ELRELIOPort, so the scan can run on it.
        If m_iPortToScan > 0 AndAlso iFirstRS485Address = 999 Then
            iPort = m_iPortToScan
            m_iPortToScan = 0
            If sShortPortName.IndexOf("USB") >= 0 AndAlso sShortPortName.IndexOf("USB2SCI") < 0 Then
                ' A USB port without RS-485: one board, address 0 (as Is_ELRELIO_Port takes it).
                iFirstRS485Address = 0
            Else
                Scan_RS_485_Address()
                If iFirstRS485Address = 999 Then
                    ' Stopped, or no address came back: the probe decides, taking the line as one
                    ' board at address 0, and ends in its own messages when no board answers.
                    iFirstRS485Address = 0
                    SerialPortAddr0_FLag = True
                End If
            End If
            Return iPort
        End If
        m_iPortToScan = 0

        ' Pass 1: the saved port, unless there is none or it proved not to be a board.
        iPort = Read_LastPort_Config()
        If iPort < 1 OrElse iPort > ciMaxPort OrElse COMM_PortsNotELRELIO_WIM(iPort) = 1 Then
            iPort = Select_Port_by_User()
            If iPort < 1 Then
                Do_End_Application()
                Return 0
            End If
            ' A port the user picks is scanned afresh.
            COMM_PortsNotELRELIO_WIM(iPort) = 0
            iFirstRS485Address = 999
            SerialPortAddr0_FLag = False
        End If

        sShortPortName = Port_Caption(iPort, "SCI-")
        If iFirstRS485Address = 999 Then m_iPortToScan = iPort
        Return iPort
    End Function

    ''' <summary>Writes the port to the config file, so the next start goes straight on with it.</summary>
    Public Sub Save_LastPort_Config(ByVal iPort As Integer)
        Try
            File.WriteAllText(csLastPortConfigFile, CStr(iPort) + vbCrLf)
            Last_ELRELIO_Port = iPort
        Catch ex As Exception
            Add_to_ErrorLogFileName("Save_LastPort_Config " + csLastPortConfigFile + ": " + ex.Message)
        End Try
    End Sub

    ''' <summary>The port in the config file; 0 when there is no file or no number in it.</summary>
    Private Function Read_LastPort_Config() As Integer
        Dim iPort As Integer = 0
        Try
            If File.Exists(csLastPortConfigFile) Then
                If Not Integer.TryParse(File.ReadAllText(csLastPortConfigFile).Trim(), iPort) Then iPort = 0
            End If
        Catch ex As Exception
            Add_to_ErrorLogFileName("Read_LastPort_Config " + csLastPortConfigFile + ": " + ex.Message)
            iPort = 0
        End Try
        Return iPort
    End Function

    ''' <summary>
    ''' Runs the RS-485 address scan (AddressScan, FrmRALLELIA.AddressScanAndRead.vb) on m_ELRELIOPort in a new
    ''' F_SEL_RS485Address window, whose Stop button ends it. Returns iFirstRS485Address: 0 for a
    ''' single board, 1..64 for the first address found, 999 when none was found.
    ''' </summary>
    Public Function Scan_RS_485_Address() As Integer
        Dim sReply As String

        ' A new window for each scan starts with every address unchecked.
        If Not F_SEL_RS485Address Is Nothing Then F_SEL_RS485Address.Dispose()
        F_SEL_RS485Address = New FrmSelectRS485Address
        F_SEL_RS485Address.btnStop.Enabled = True
        F_SEL_RS485Address.Show()
        F_SEL_RS485Address.Refresh()

        Flag_UserStoppedAddressScanning = False
        Try
            ' The port stays open after the scan: Is_ELRELIO_Port goes on with it.
            sReply = Master_M_Form.AddressScan(iFirstRS485Address)
        Catch ex As Exception
            Add_to_ErrorLogFileName("RS-485 address scan on " + sShortPortName + ": " + ex.Message)
            sReply = ""
        End Try
        Flag_UserStoppedAddressScanning = False

        F_SEL_RS485Address.btnStop.Enabled = False
        Select Case sReply
            Case "UserStoppedAddScan"
                F_SEL_RS485Address.LbLMsg.Text = "Scan stopped"
            Case "RS232adr0"
                F_SEL_RS485Address.LbLMsg.Text = "One board, address 0"
            Case ""
                F_SEL_RS485Address.LbLMsg.Text = "No reply to the address scan"
        End Select
        F_SEL_RS485Address.Refresh()

        Return iFirstRS485Address
    End Function

    ''' <summary>
    ''' Lists the ports that open, those in COMM_PortsNotELRELIO_WIM marked so, and selects
    ''' iSelectPort when it is among them (0 = none).
    ''' </summary>
    Public Sub ShowPorts(ByVal iSelectPort As Integer)
        m_iDetectedPort = 0
        btnUserAction.Text = csClickWhenDisconnected
        Fill_Port_List(Get_Openable_Ports(), iSelectPort)
        m_bPortListFresh = True
    End Sub

    ''' <summary>Shows this window modally; the port btnStart accepted, or 0 for Exit.</summary>
    Private Function Select_Port_by_User() As Integer
        If Not F_SEL_RS485Address Is Nothing Then F_SEL_RS485Address.Hide()
        If Not m_bPortListFresh Then ShowPorts(0)
        m_iChosenPort = 0
        Dim result As DialogResult = Me.ShowDialog()
        m_bPortListFresh = False
        If result <> DialogResult.OK Then Return 0
        Return m_iChosenPort
    End Function

    Private Function Get_Openable_Ports() As List(Of Integer)
        Dim Ports As New List(Of Integer)
        Dim i As Integer

        LbLHint.Text = "Looking for ports, please wait..."
        LbLHint.Refresh()
        For i = 1 To ciMaxPort
            If Master_M_Form.IsPortAvailable(i) Then Ports.Add(i)
            ProgressBar1.Value = i * ProgressBar1.Maximum \ ciMaxPort
            If i Mod 32 = 0 Then Application.DoEvents()
        Next i
        Return Ports
    End Function

    Private Function Port_Caption(ByVal iPort As Integer, Optional ByVal sSerialPrefix As String = "") As String
        If m_CommPort.sPortType = "USB" Then Return "USB" + CStr(iPort)
        Return sSerialPrefix + "COM" + CStr(iPort)
    End Function

    Private Sub Fill_Port_List(ByVal Ports As List(Of Integer), ByVal iSelectPort As Integer)
        Dim sItem As String

        m_bFillingList = True
        lstPorts.Items.Clear()
        m_PortsInList.Clear()
        For Each iPort As Integer In Ports
            sItem = Port_Caption(iPort)
            If COMM_PortsNotELRELIO_WIM(iPort) = 1 Then sItem = sItem + "  (not ELRELIO-WIM)"
            m_PortsInList.Add(iPort)
            lstPorts.Items.Add(sItem)
        Next
        lstPorts.SelectedIndex = m_PortsInList.IndexOf(iSelectPort)
        m_bFillingList = False
        btnStart.Enabled = (lstPorts.SelectedIndex >= 0)

        If m_PortsInList.Count = 0 Then
            LbLHint.Text = "No port could be opened. Connect the board and click '" + btnUserAction.Text + "', or 'Exit'."
        Else
            LbLHint.Text = "Select the board's port and click 'Start'," + Chr(13) + Chr(10) + _
                "or disconnect the board and click '" + csClickWhenDisconnected + "'."
        End If
    End Sub

    Private Sub lstPorts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPorts.SelectedIndexChanged
        If m_bFillingList Then Exit Sub
        ManualSelectedPort_flag = True
        btnStart.Enabled = (lstPorts.SelectedIndex >= 0)
    End Sub

    ''' <summary>
    ''' Finds the board's port by the user unplugging it: the first click lists the ports while the
    ''' board is disconnected, the second (after connecting it) selects the port that appeared.
    ''' </summary>
    Private Sub btnUserAction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserAction.Click
        Dim NowPorts As List(Of Integer)
        Dim iNewPort As Integer = 0

        btnUserAction.Enabled = False
        If btnUserAction.Text = csClickWhenConnected Then
            NowPorts = Get_Openable_Ports()
            For Each iPort As Integer In NowPorts
                If Not m_PortsWhenDisconnected.Contains(iPort) Then
                    iNewPort = iPort
                    Exit For
                End If
            Next
            If iNewPort = 0 Then
                Fill_Port_List(NowPorts, 0)
                LbLHint.Text = "No new port appeared. Connect the board and click '" + csClickWhenConnected + "' again."
            Else
                btnUserAction.Text = csClickWhenDisconnected
                Fill_Port_List(NowPorts, iNewPort)
                m_iDetectedPort = iNewPort
                ManualSelectedPort_flag = False
                LbLHint.Text = "The board is on " + Port_Caption(iNewPort) + ". Click 'Start'."
            End If
        Else
            m_iDetectedPort = 0
            m_PortsWhenDisconnected = Get_Openable_Ports()
            Fill_Port_List(m_PortsWhenDisconnected, 0)
            btnUserAction.Text = csClickWhenConnected
            LbLHint.Text = "Now connect the board, then click '" + csClickWhenConnected + "'."
        End If
        btnUserAction.Enabled = True
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Dim iPort As Integer = 0

        If Not ManualSelectedPort_flag AndAlso m_iDetectedPort > 0 Then
            iPort = m_iDetectedPort
        ElseIf lstPorts.SelectedIndex >= 0 Then
            iPort = m_PortsInList(lstPorts.SelectedIndex)
        End If
        If iPort < 1 Then Exit Sub
        m_iChosenPort = iPort
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
