Imports System.Threading

Namespace Global.SDMan

    ''' <summary>
    ''' The serial port. Port n is the device named "COM" &amp; n in the working folder (on this
    ''' machine a pseudo-terminal, which SerialPort can't open, so the device is read and written
    ''' as a file). The device stays open under Close and Open, with one thread that reads it into
    ''' a queue, so a reply is never lost between the exchanges that close and reopen the port.
    ''' </summary>
    Public Class COMport_DirectUSB

        Public Enum DataParity
            Parity_None = 0
            Parity_Odd = 1
            Parity_Even = 2
        End Enum

        Public Enum DataStopBit
            StopBit_1 = 1
            StopBit_2 = 2
        End Enum

        Public Port As Integer
        Public SerialNumber As String = ""
        Public sPortType As String = "COM"
        ''' <summary>Milliseconds ReadCOM waits for a first byte.</summary>
        Public ReadTimeout As Integer = 400
        ''' <summary>Milliseconds of silence that end a reply.</summary>
        Public QuietTime As Integer = 30

        Private m_Device As Device
        Private m_Input As String = ""

        Public ReadOnly Property InputStreamString As String
            Get
                Return m_Input
            End Get
        End Property

        Public Sub Open(ByVal iPort As Integer, ByVal iBaudRate As Integer, ByVal iDataBits As Integer,
                        ByVal eParity As DataParity, ByVal eStopBit As DataStopBit, ByVal iBufferSize As Integer)
            m_Device = Nothing
            Dim sName As String = "COM" & iPort
            If Not File.Exists(sName) Then Throw New IOException("Port " & sName & " can't be opened")
            m_Device = Device.Get(Path.GetFullPath(sName))
            Port = iPort
        End Sub

        Public Sub Close()
            m_Device = Nothing
        End Sub

        Private Function OpenedDevice() As Device
            If m_Device Is Nothing OrElse m_Device.Dead Then Throw New InvalidOperationException("Please initialize and open port before using this method")
            Return m_Device
        End Function

        Public Sub WriteCOM(ByVal sText As String)
            Dim d As Device = OpenedDevice()
            Dim b() As Byte = Text.Encoding.ASCII.GetBytes(sText)
            Try
                d.Writer.Write(b, 0, b.Length)
                d.Writer.Flush()
            Catch ex As IOException
                Throw New IOException("Write Error - Bytes Written 0", ex)
            End Try
        End Sub

        ''' <summary>Reads up to n bytes into InputStreamString; fewer when the line goes quiet.</summary>
        Public Function ReadCOM(ByVal n As Integer) As Integer
            m_Input = OpenedDevice().Take(n, ReadTimeout, QuietTime)
            If m_Input.Length = 0 Then Throw New TimeoutException("Read Error: Timeout error")
            Return m_Input.Length
        End Function

        Public Function Read(ByVal n As Integer) As Integer
            Return ReadCOM(n)
        End Function

        Public Sub ClearInputBuffer()
            If m_Device IsNot Nothing Then m_Device.Take(Integer.MaxValue, 0, 0)
        End Sub

        ''' <summary>One open device file and the thread that reads it.</summary>
        Private Class Device
            Private Shared ReadOnly Devices As New Dictionary(Of String, Device)
            Public ReadOnly Writer As FileStream
            Private ReadOnly m_Reader As FileStream
            Private ReadOnly m_Queue As New Text.StringBuilder
            Public Dead As Boolean

            Public Shared Function [Get](ByVal sPath As String) As Device
                SyncLock Devices
                    Dim d As Device = Nothing
                    If Devices.TryGetValue(sPath, d) AndAlso Not d.Dead Then Return d
                    d = New Device(sPath)
                    Devices(sPath) = d
                    Return d
                End SyncLock
            End Function

            Private Sub New(ByVal sPath As String)
                m_Reader = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
                Writer = New FileStream(sPath, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
                Dim t As New Thread(AddressOf ReadLoop) With {.IsBackground = True, .Name = "COM reader " & sPath}
                t.Start()
            End Sub

            Private Sub ReadLoop()
                Dim buf(255) As Byte
                Try
                    Do
                        Dim n As Integer = m_Reader.Read(buf, 0, buf.Length)
                        If n <= 0 Then Exit Do
                        SyncLock m_Queue
                            m_Queue.Append(Text.Encoding.ASCII.GetString(buf, 0, n))
                            Monitor.PulseAll(m_Queue)
                        End SyncLock
                    Loop
                Catch
                End Try
                Dead = True
            End Sub

            ''' <summary>Takes up to n characters: waits iTimeout ms for the first, then until iQuiet ms pass with none new.</summary>
            Public Function Take(ByVal n As Integer, ByVal iTimeout As Integer, ByVal iQuiet As Integer) As String
                SyncLock m_Queue
                    If m_Queue.Length = 0 AndAlso iTimeout > 0 Then Monitor.Wait(m_Queue, iTimeout)
                    If m_Queue.Length = 0 Then Return ""
                    Dim iLen As Integer = -1
                    Do While m_Queue.Length < n AndAlso m_Queue.Length <> iLen AndAlso iQuiet > 0
                        iLen = m_Queue.Length
                        Monitor.Wait(m_Queue, iQuiet)
                    Loop
                    Dim s As String = m_Queue.ToString(0, Math.Min(n, m_Queue.Length))
                    m_Queue.Remove(0, s.Length)
                    Return s
                End SyncLock
            End Function
        End Class

    End Class

End Namespace
