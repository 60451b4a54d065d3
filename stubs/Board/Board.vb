' Stand-in for the ELRELIO-WIM weighing board, used to run and test RALLELIA without the board.
' Only what RALLELIA's code sends is answered, from the board's own state (registers, scale file,
' items weighed); nothing is a canned reply.
'
' Run (in the folder the program runs in, so that COM5 lies beside it; the program's port 5):
'   socat pty,link=COM5,raw,echo=0 EXEC:"mono /path/Board.exe /path/scale.txt"
' "raw,echo=0" makes the pseudo-terminal a clean 8-bit pipe both ways (no echo, no CR/LF
' translation, no ^C/^S handling); the settings stay when the program closes and reopens the port,
' and socat keeps running across those reopenings. Add -v after the scale file to log the
' traffic on standard error. Baud rate and parity do not matter on a pseudo-terminal.
'
' Scale file: one item weight a line, in the board's unit (blank lines and lines starting with #
' are skipped). The file is read again whenever its modification time or size changes, and the
' board then starts again at its first line.
'
' Commands (ASCII; CR ends multi-character commands and replies):
'   V            ID "ELRELIO-WIM/V5.30", no CR        S     reset; answers the ID + CR
'   R<a> CR      <a> CR <value> CR                    x     "OK" CR
'   W<a> CR      <a> CR, then <value> CR  ->  <value as stored> CR "OK" CR
'   ?            weight on the scale now (gross - tare 533, at the resolution of register 5) CR
'   <            converter count: 100000 + 500000 per unit of gross weight (+-3 noise) CR,
'                saturating at +-8388607 (the program shows Overflow from 8388408)
'   O / I        outputs 4..1 / inputs 4..1, "1" = on, CR
'   w            "w" CR "READY" CR (or "BUSY" while an item is on the scale)
'   n            "#<address>" CR                      t     nothing
'   G            the last result line again           P     samples of the last item (below)
'   :...999 CR   "00 OK" CR at address 0; else "<aa>" CR "*" CR (the list of boards found)
'   :<a> CR      at the board's own address (301, taken at power-on and at S): "!<a>" CR and it
'                is selected, "A<a>" CR when already selected; another address deselects it.
'                A board with address 0 always listens; one with another address only once
'                selected. In RS-485 mode the first character of a command may come twice.
'
' Results: bit 2 (value 4) of register 40 ("get results immediately") switches them on. Then
' each item of the scale file stays on the scale 300 ms and is answered by one line
'   <item number> <error> <weight> <OOOOIIII> CR
' weight = item * correction factor (508) - tare (533); outputs 4..1 then inputs 4..1: output 1
' under, 2 normal, 3 over (over goes to output 1 too when 507 = 1 reject), judged against the
' active setpoint (504 selects 501-503) times the min/max limit % (510/512); input 1 = item on
' the scale. error: 527/525 converter over/underflow, 503 when the out-of-range share of the
' last <522> items exceeds the fail limit % (521), else 0. After the file's last line nothing
' more is sent until the file changes. P answers a header line + LF, then "<index> <weight>" + LF
' per sample: 10 ramp-in, <506> on the scale, <526> ramp-out, at most <523> in all.
Option Strict On
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Threading

Module Board
    Const IdText As String = "ELRELIO-WIM/V5.30"
    Const ItemMs As Long = 300              ' time one item spends on the scale
    Const CountsZero As Double = 100000     ' converter count of the empty scale
    Const CountsPerUnit As Double = 500000  ' converter counts per unit of weight
    Const AdcLimit As Double = 8388607      ' the 24-bit converter saturates here
    Const AdcOver As Long = 8388408         ' from here the program shows Overflow / Underflow

    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ReadOnly Gate As New Object()
    ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    ReadOnly Noise As New Random(1)
    ReadOnly Steps() As Double = {1, 2, 5}
    ReadOnly Regs As New Dictionary(Of Integer, Double)()
    ReadOnly FloatRegs As New HashSet(Of Integer)({4, 501, 502, 503, 505, 508, 510, 512, 521, 533, 1048, 1049, 1071, 1072})
    ReadOnly WeightRegs As New HashSet(Of Integer)({4, 501, 502, 503, 533, 1048, 1049})
    Dim Out As Stream
    Dim Verbose As Boolean

    ' Scale file
    Dim ScalePath As String
    Dim Stamp As String = Nothing
    ReadOnly Items As New List(Of Double)()

    ' Weighing
    Dim Pos As Integer              ' index of the item on the scale, or of the next one
    Dim Weighing As Boolean
    Dim WeighStart As Long
    Dim ItemNo As Integer
    Dim LastLine As String = Nothing
    Dim LastItemNo As Integer
    Dim LastWeight As Double
    ReadOnly History As New Queue(Of Boolean)()        ' True = item out of range
    ReadOnly OutputOnAt() As Long = {-1, -1, -1, -1}   ' when outputs 1..3 were triggered

    ' RS-485
    Dim MyAddress As Integer
    Dim Selected As Boolean

    ' Parser
    Enum St
        Idle
        Reg       ' after R or W: the register address
        Value     ' after W<a> CR: the value
        Address   ' after ":": the RS-485 address
    End Enum
    Dim State As St = St.Idle
    Dim Cmd As Char
    ReadOnly Buf As New StringBuilder()
    Dim WAddr As Integer
    Dim ValueStartAt As Long
    Dim ValueFirstAt As Long

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: mono Board.exe SCALE_FILE [-v]")
            Return 2
        End If
        ScalePath = Path.GetFullPath(args(0))
        Verbose = args.Contains("-v")
        PowerOn()
        Reset()
        Out = Console.OpenStandardOutput()
        Dim input = Console.OpenStandardInput()
        Dim ticker As New Thread(AddressOf Tick) With {.IsBackground = True}
        ticker.Start()
        Dim chunk(255) As Byte
        Do
            Dim n = input.Read(chunk, 0, chunk.Length)
            If n <= 0 Then Exit Do
            SyncLock Gate
                Dim t = Clock.ElapsedMilliseconds
                If Verbose Then Log("<", Encoding.ASCII.GetString(chunk, 0, n))
                For i = 0 To n - 1
                    Feed(ChrW(chunk(i)), t)
                Next
            End SyncLock
        Loop
        Return 0
    End Function

    ' Power-on values, inside the ranges the program accepts: unit kg, 10 kg maximum load,
    ' resolution 0.001, setpoints 1/2/5 kg, limits 80-120 %, product "Product1", no check-weigher
    ' right (555 = 0: only the program's W555 sets it), results off.
    Sub PowerOn()
        Dim d(,) As Double = {{2, 1}, {4, 10}, {5, 3}, {23, 16}, {24, 16}, {25, 10}, {40, 0},
            {301, 0}, {501, 1}, {502, 2}, {503, 5}, {504, 1}, {505, 30}, {506, 80}, {507, 2},
            {508, 1}, {510, 80}, {512, 120}, {513, 0}, {514, 250}, {515, 0}, {516, 250},
            {517, 0}, {518, 250}, {521, 15}, {522, 10}, {523, 500}, {524, 2000}, {526, 10},
            {528, 1}, {529, 500}, {531, 0}, {533, 0}, {555, 0}, {1039, 0}, {1047, 1},
            {1048, -0.05}, {1049, 0.05}, {1050, 4}, {1071, 350}, {1072, 250}, {1073, 50}, {1074, 1}}
        For i = 0 To d.GetLength(0) - 1
            Regs(CInt(d(i, 0))) = d(i, 1)
        Next
        ' Product name in 464-475: three characters a word, the first in the high byte, 0 ends it.
        Dim name = "Product1"
        For w = 0 To 11
            Dim v = 0
            For i = 3 * w To Math.Min(3 * w + 2, name.Length - 1)
                v = v * 256 + AscW(name(i))
            Next
            Regs(464 + w) = v
        Next
    End Sub

    Sub Reset()
        MyAddress = CInt(Reg(301))
        Selected = False
        Weighing = False
    End Sub

    Function Reg(a As Integer) As Double
        Dim v As Double
        If Regs.TryGetValue(a, v) Then Return v
        Return 0
    End Function

    ' Resolution table as the program indexes it: 0.0001, 0.0002, 0.0005, 0.001, ... (1-2-5 steps)
    Function ResIndex() As Integer
        Return Math.Max(0, Math.Min(27, CInt(Reg(5))))
    End Function

    Function Resolution() As Double
        Return Steps(ResIndex() Mod 3) * Math.Pow(10, ResIndex() \ 3 - 4)
    End Function

    Function FmtWeight(w As Double) As String
        Dim r = Resolution()
        Return (Math.Round(w / r) * r + 0.0).ToString("F" & Math.Max(0, 4 - ResIndex() \ 3), Inv)
    End Function

    Function FmtReg(a As Integer, v As Double) As String
        If WeightRegs.Contains(a) Then Return FmtWeight(v)
        Return v.ToString("0.######", Inv)
    End Function

    Function ResultsOn() As Boolean
        Return (CLng(Reg(40)) And 4) <> 0
    End Function

    Function Listening() As Boolean
        Return MyAddress = 0 OrElse Selected
    End Function

    ' Gross weight lying on the scale: the item being weighed, else the file's first line.
    Function OnScale() As Double
        If Weighing Then Return Items(Pos)
        If Items.Count > 0 Then Return Items(0)
        Return 0
    End Function

    Function Counts(gross As Double) As Long
        Dim c = CountsZero + Math.Round(gross * CountsPerUnit) + Noise.Next(-3, 4)
        Return CLng(Math.Max(-AdcLimit - 1, Math.Min(AdcLimit, c)))
    End Function

    Function OutputsNow() As String
        Dim now = Clock.ElapsedMilliseconds
        Dim s = ""
        For k = 4 To 1 Step -1
            Dim isOn = False
            If k <= 3 AndAlso OutputOnAt(k) >= 0 Then
                ' delay before on / time on: under 513/514, normal 515/516, over 517/518
                Dim onAt = OutputOnAt(k) + CLng(Reg(511 + 2 * k))
                isOn = now >= onAt AndAlso now < onAt + CLng(Reg(512 + 2 * k))
            End If
            s &= If(isOn, "1", "0")
        Next
        Return s
    End Function

    Function InputsNow() As String
        Return "000" & If(Weighing, "1", "0")
    End Function

    Sub CheckFile()
        Dim fi As New FileInfo(ScalePath)
        Dim s = If(fi.Exists, fi.LastWriteTimeUtc.Ticks.ToString(Inv) & "/" & fi.Length.ToString(Inv), "none")
        If s = Stamp Then Return
        Stamp = s
        Items.Clear()
        If fi.Exists Then
            Try
                For Each line In File.ReadAllLines(ScalePath)
                    Dim t = line.Trim()
                    Dim v As Double
                    If t <> "" AndAlso Not t.StartsWith("#") AndAlso
                       Double.TryParse(t.Replace(","c, "."c), NumberStyles.Float, Inv, v) Then Items.Add(v)
                Next
            Catch ex As IOException
                Stamp = Nothing                 ' being written: read it again next time
            End Try
        End If
        Pos = 0 : Weighing = False : ItemNo = 0 : History.Clear()
        If Verbose Then Console.Error.WriteLine("scale file: " & Items.Count & " items")
    End Sub

    Sub Tick()
        Do
            Thread.Sleep(20)
            SyncLock Gate
                CheckFile()
                If ResultsOn() Then
                    If Not Weighing AndAlso Pos < Items.Count Then
                        Weighing = True
                        WeighStart = Clock.ElapsedMilliseconds
                    End If
                    If Weighing AndAlso Clock.ElapsedMilliseconds - WeighStart >= ItemMs Then FinishItem()
                Else
                    Weighing = False
                End If
            End SyncLock
        Loop
    End Sub

    Sub FinishItem()
        Dim gross = Items(Pos)
        Dim net = gross * Reg(508) - Reg(533)
        Dim w = Math.Round(net / Resolution()) * Resolution()
        Dim sp = Reg(500 + Math.Max(1, Math.Min(3, CInt(Reg(504)))))
        Dim outK = If(w < sp * Reg(510) / 100, 1, If(w > sp * Reg(512) / 100, 3, 2))
        If outK = 3 AndAlso CInt(Reg(507)) = 1 Then outK = 1
        History.Enqueue(outK <> 2)
        While History.Count > Math.Max(1, CInt(Reg(522)))
            History.Dequeue()
        End While
        Dim failPct = 100.0 * Enumerable.Count(History, Function(f) f) / History.Count
        Dim c = Counts(gross)
        Dim err = If(c >= AdcOver, 527, If(c <= -AdcOver, 525, If(failPct > Reg(521), 503, 0)))
        ItemNo += 1
        OutputOnAt(outK) = Clock.ElapsedMilliseconds
        Dim outs = ""
        For k = 4 To 1 Step -1
            outs &= If(k = outK, "1", "0")
        Next
        LastLine = ItemNo & " " & err & " " & FmtWeight(net) & " " & outs & InputsNow() & vbCr
        LastItemNo = ItemNo
        LastWeight = net
        Pos += 1
        Weighing = False
        Send(LastLine)
    End Sub

    Sub SendSamples()
        Const ramp As Integer = 10
        Dim plateau = Math.Max(1, CInt(Reg(506)))
        Dim tail = Math.Max(0, CInt(Reg(526)))
        Dim total = If(LastLine Is Nothing, 0, Math.Min(ramp + plateau + tail, Math.Max(1, CInt(Reg(523)))))
        Dim sb As New StringBuilder("P item " & LastItemNo & " samples " & total & vbLf)
        Dim rnd As New Random(LastItemNo)
        For i = 1 To total
            Dim v As Double
            If i <= ramp Then
                v = LastWeight * i / (ramp + 1)
            ElseIf i <= ramp + plateau Then
                v = LastWeight + (rnd.NextDouble() - 0.5) * Resolution()
            Else
                v = LastWeight * (ramp + plateau + tail + 1 - i) / (tail + 1)
            End If
            sb.Append(i & " " & FmtWeight(v) & vbLf)
        Next
        Send(sb.ToString())
    End Sub

    Sub Feed(c As Char, t As Long)
        Select Case State
            Case St.Reg
                If Char.IsDigit(c) Then Buf.Append(c) : Return
                If c = Cmd AndAlso Buf.Length = 0 Then Return     ' first character sent twice
                Dim a As Integer
                If c = vbCr AndAlso Integer.TryParse(Buf.ToString(), NumberStyles.None, Inv, a) Then
                    If Cmd = "R"c Then
                        Send(a & vbCr & FmtReg(a, Reg(a)) & vbCr)
                        State = St.Idle
                    Else
                        Send(a & vbCr)
                        WAddr = a : Buf.Clear() : ValueStartAt = t : State = St.Value
                    End If
                    Return
                End If
                State = St.Idle                                     ' not a command: read c afresh
            Case St.Value
                If t - ValueStartAt > 3000 Then
                    State = St.Idle                                 ' the value never came
                ElseIf c = vbCr Then
                    WriteRegister(Buf.ToString())
                    State = St.Idle
                    Return
                Else
                    ' In RS-485 mode the value's first character may come twice in one write.
                    If Buf.Length = 1 AndAlso c = Buf(0) AndAlso t - ValueFirstAt < 5 AndAlso MyAddress <> 0 Then Return
                    If Buf.Length = 0 Then ValueFirstAt = t
                    Buf.Append(c)
                    Return
                End If
            Case St.Address
                If c = ":"c Then Return
                If Char.IsDigit(c) Then Buf.Append(c) : Return
                If c = vbCr Then AddressCommand(Buf.ToString()) : State = St.Idle : Return
                State = St.Idle
        End Select

        If Not Listening() AndAlso c <> ":"c Then Return
        Select Case c
            Case "R"c, "W"c : Cmd = c : Buf.Clear() : State = St.Reg
            Case ":"c : Buf.Clear() : State = St.Address
            Case "V"c : Send(IdText)
            Case "S"c : Reset() : Send(IdText & vbCr)
            Case "x"c : Send("OK" & vbCr)
            Case "?"c : CheckFile() : Send(FmtWeight(OnScale() - Reg(533)) & vbCr)
            Case "<"c : CheckFile() : Send(Counts(OnScale()) & vbCr)
            Case "O"c : Send(OutputsNow() & vbCr)
            Case "I"c : Send(InputsNow() & vbCr)
            Case "w"c : Send("w" & vbCr & If(Weighing, "BUSY", "READY") & vbCr)
            Case "n"c : Send("#" & MyAddress & vbCr)
            Case "G"c : If LastLine IsNot Nothing Then Send(LastLine)
            Case "P"c : SendSamples()
            Case Else                                           ' "t", line ends, noise: nothing
        End Select
    End Sub

    Sub WriteRegister(text As String)
        Dim v As Double
        If Not Double.TryParse(text.Trim(), NumberStyles.Float, Inv, v) Then
            Send(text & vbCr & "ERR" & vbCr)
            Return
        End If
        If Not FloatRegs.Contains(WAddr) Then v = Math.Round(v)
        Regs(WAddr) = v
        Send(FmtReg(WAddr, v) & vbCr & "OK" & vbCr)
    End Sub

    Sub AddressCommand(digits As String)
        Dim a As Integer
        If Not Integer.TryParse(digits, NumberStyles.None, Inv, a) Then Return
        If a = 999 Then
            Send(If(MyAddress = 0, "00 OK" & vbCr, MyAddress.ToString("00", Inv) & vbCr & "*" & vbCr))
        ElseIf MyAddress = 0 OrElse a <> MyAddress Then
            Selected = False                                    ' another board's address
        ElseIf Selected Then
            Send("A" & a & vbCr)
        Else
            Selected = True
            Send("!" & a & vbCr)
        End If
    End Sub

    Sub Send(s As String)
        Dim b = Encoding.ASCII.GetBytes(s)
        Out.Write(b, 0, b.Length)
        Out.Flush()
        If Verbose Then Log(">", s)
    End Sub

    Sub Log(dir As String, s As String)
        Console.Error.WriteLine(dir & " " & s.Replace(vbCr, "<CR>").Replace(vbLf, "<LF>"))
    End Sub
End Module
