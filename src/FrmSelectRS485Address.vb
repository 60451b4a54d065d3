Option Strict Off
Option Explicit On

''' <summary>
''' The RS-485 address scan window (F_SEL_RS485Address). FrmSelectPort.Scan_RS_485_Address makes
''' it and shows it; AddressScan (FrmRALLELIA.AddressScanAndRead.vb) paints chkAddressList while it waits for the
''' board, shows the PC baud rate in LbLPCBaudrate and hands the reply to AddressesScanning.
''' Check boxes 1..64 stand for the addresses: ColChecked_And_Not_Detected = scanned, no board;
''' ColChecked_And_Detected = a board answered; ColUnchecked = not scanned.
''' </summary>
Public Class FrmSelectRS485Address
    Inherits System.Windows.Forms.Form

    Private Const ciMaxAddress As Integer = 64

    ''' <summary>Slot j is the box of address j (1..64); slot 0 is unused.</summary>
    Friend chkAddressList(ciMaxAddress) As System.Windows.Forms.CheckBox
    Friend WithEvents ChkLstbxRS485Address As System.Windows.Forms.CheckedListBox
    Friend WithEvents LbLMsg As System.Windows.Forms.Label
    Friend WithEvents LbLPCBaudrate As System.Windows.Forms.Label
    Friend WithEvents btnStop As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim j As Integer
        Me.ChkLstbxRS485Address = New System.Windows.Forms.CheckedListBox()
        Me.LbLMsg = New System.Windows.Forms.Label()
        Me.LbLPCBaudrate = New System.Windows.Forms.Label()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LbLMsg
        '
        Me.LbLMsg.Location = New System.Drawing.Point(12, 9)
        Me.LbLMsg.Name = "LbLMsg"
        Me.LbLMsg.Size = New System.Drawing.Size(424, 20)
        Me.LbLMsg.Text = "Please, Wait..."
        '
        'LbLPCBaudrate
        '
        Me.LbLPCBaudrate.Location = New System.Drawing.Point(12, 32)
        Me.LbLPCBaudrate.Name = "LbLPCBaudrate"
        Me.LbLPCBaudrate.Size = New System.Drawing.Size(424, 20)
        Me.LbLPCBaudrate.Text = "PC Baudrate = " + CStr(iBaudRateCur)
        '
        'chkAddressList: 8 rows of 8, address j at row (j-1)\8, column (j-1) Mod 8
        '
        For j = 1 To ciMaxAddress
            chkAddressList(j) = New System.Windows.Forms.CheckBox()
            chkAddressList(j).Name = "chkAddress" & CStr(j)
            chkAddressList(j).Text = CStr(j)
            ' The boxes only show what the scan found.
            chkAddressList(j).AutoCheck = False
            chkAddressList(j).BackColor = ColUnchecked
            chkAddressList(j).Location = New System.Drawing.Point(12 + ((j - 1) Mod 8) * 54, 58 + ((j - 1) \ 8) * 24)
            chkAddressList(j).Size = New System.Drawing.Size(50, 22)
            Me.Controls.Add(chkAddressList(j))
        Next j
        '
        'ChkLstbxRS485Address: item i is address i+1; shown by Show_Address_List(True)
        '
        For j = 1 To ciMaxAddress
            Me.ChkLstbxRS485Address.Items.Add("Address " & CStr(j), False)
        Next j
        Me.ChkLstbxRS485Address.CheckOnClick = True
        Me.ChkLstbxRS485Address.Location = New System.Drawing.Point(448, 58)
        Me.ChkLstbxRS485Address.Name = "ChkLstbxRS485Address"
        Me.ChkLstbxRS485Address.Size = New System.Drawing.Size(110, 188)
        Me.ChkLstbxRS485Address.Visible = False
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(12, 256)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(100, 30)
        Me.btnStop.Text = "Stop"
        '
        'FrmSelectRS485Address
        '
        Me.ClientSize = New System.Drawing.Size(448, 298)
        Me.Controls.Add(Me.LbLMsg)
        Me.Controls.Add(Me.LbLPCBaudrate)
        Me.Controls.Add(Me.ChkLstbxRS485Address)
        Me.Controls.Add(Me.btnStop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectRS485Address"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RS-485 address scan"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Reads the board's reply to the address scan (":" ... "999" CR): the addresses that answered,
    ''' as numbers before the closing "*". Their boxes and list items are checked, and the lowest
    ''' becomes iFirstRS485Address, the address the start-up probe activates. With no address in
    ''' the reply, iFirstRS485Address is left as it was. ("00 OK", a single board at address 0, is
    ''' taken by AddressScan itself.)
    ''' </summary>
    Public Sub AddressesScanning(ByVal sReply As String)
        Dim bFound(ciMaxAddress) As Boolean
        Dim iEnd, i, iAddress, iFirst As Integer
        Dim sNumber As String = ""

        iEnd = sReply.IndexOf("*")
        If iEnd < 0 Then iEnd = sReply.Length
        ' Index iEnd ends the last number; the "999" of an echoed command is out of range, and
        ' longer digit runs are skipped before CInt.
        For i = 0 To iEnd
            If i < iEnd AndAlso Char.IsDigit(sReply.Chars(i)) Then
                sNumber = sNumber + sReply.Chars(i)
            ElseIf sNumber <> "" Then
                If sNumber.Length <= 4 Then
                    iAddress = CInt(sNumber)
                    If iAddress >= 1 And iAddress <= ciMaxAddress Then bFound(iAddress) = True
                End If
                sNumber = ""
            End If
        Next i

        TotalAddressNumber = 0
        iFirst = 0
        For iAddress = 1 To ciMaxAddress
            chkAddressList(iAddress).Checked = bFound(iAddress)
            ChkLstbxRS485Address.SetItemChecked(iAddress - 1, bFound(iAddress))
            If bFound(iAddress) Then
                chkAddressList(iAddress).BackColor = ColChecked_And_Detected
                TotalAddressNumber = TotalAddressNumber + 1
                If iFirst = 0 Then iFirst = iAddress
            End If
        Next iAddress

        If iFirst > 0 Then
            SerialPortAddr0_FLag = False
            iFirstRS485Address = iFirst
            sFirstRS485Address = CStr(iFirst)
            iPrev_RS485Address = iFirst
            LbLMsg.Text = CStr(TotalAddressNumber) + " board(s) found, first address " + sFirstRS485Address
        Else
            LbLMsg.Text = "No address in the board's reply"
        End If
        Me.Refresh()
    End Sub

    ''' <summary>Shows (True) or hides the address list for a manual choice; showing it shows the window.</summary>
    Public Sub Show_Address_List(ByVal bShow As Boolean)
        ChkLstbxRS485Address.Visible = bShow
        If bShow Then
            Me.ClientSize = New System.Drawing.Size(570, 298)
            Me.Show()
        Else
            Me.ClientSize = New System.Drawing.Size(448, 298)
        End If
        Me.Refresh()
    End Sub

    ''' <summary>Paints every address box with NewColor (AddressScan resets them so at a new baud rate).</summary>
    Public Sub Do_BackColorAddress(ByVal NewColor As System.Drawing.Color)
        Dim j As Integer
        For j = 1 To ciMaxAddress
            chkAddressList(j).BackColor = NewColor
        Next j
        Me.Refresh()
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ' AddressScan checks the flag between reads and returns "UserStoppedAddScan".
        Flag_UserStoppedAddressScanning = True
        LbLMsg.Text = "Stopping..."
    End Sub

    Private Sub FrmSelectRS485Address_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The start-up code still shows and hides this window, so closing it only hides it; while
        ' a scan runs (btnStop enabled) that is a Stop.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            If btnStop.Enabled Then Flag_UserStoppedAddressScanning = True
            Me.Hide()
        End If
    End Sub

End Class
