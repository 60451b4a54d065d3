Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Starts the board stand-in behind socat as COM5 in a fresh working folder and runs the program
''' there (its own Sub Main, on an STA thread), answering its message boxes. The program keeps
''' its state in a module, so one run serves the whole test collection.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly WorkDir As String
    Public ReadOnly ScaleFile As String
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>What the next message boxes are answered; when empty, the first button.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly m_Socat As New List(Of Process)
    Private ReadOnly m_Watcher As Threading.Timer

    Public Sub New()
        Dim sRoot As String = Path.GetDirectoryName(GetType(ProgramFixture).Assembly.Location)
        Do Until Directory.Exists(Path.Combine(sRoot, "stubs"))
            sRoot = Path.GetDirectoryName(sRoot)
        Loop
        WorkDir = Path.Combine(Path.GetTempPath(), "rallelia-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(WorkDir)
        ScaleFile = Path.Combine(WorkDir, "scale.txt")
        File.WriteAllText(ScaleFile, "0" & vbLf)
        File.WriteAllText(Path.Combine(WorkDir, "LastPort_Config.txt"), "5")
        StartBoard(5, "mono " & Path.Combine(sRoot, "stubs", "Board", "bin", "Debug", "net48", "Board.exe") & " " & ScaleFile)
        Environment.CurrentDirectory = WorkDir
        m_Watcher = New Threading.Timer(AddressOf AnswerMessageBoxes, Nothing, 200, 200)
        Dim t As New Thread(AddressOf RALLELIA.Program.Main)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        WaitFor(Function() Form IsNot Nothing AndAlso Form.IsHandleCreated AndAlso CBool(Field("Activated_form_End_Flag")), 120000)
    End Sub

    ''' <summary>Links COM&lt;n&gt; in the working folder to a pseudo-terminal whose other end is sCommand.</summary>
    Public Sub StartBoard(ByVal n As Integer, ByVal sCommand As String)
        Dim sLink As String = Path.Combine(WorkDir, "COM" & n)
        Dim p As Process = Process.Start(New ProcessStartInfo("socat", "pty,link=" & sLink & ",raw,echo=0 ""EXEC:" & sCommand & """") With {.UseShellExecute = False})
        m_Socat.Add(p)
        WaitFor(Function() File.Exists(sLink), 10000)
    End Sub

    Public ReadOnly Property Form As RALLELIA.FrmRALLELIA
        Get
            Return CommunicationGlobals.Master_M_Form
        End Get
    End Property

    ''' <summary>Runs f on the program's window thread.</summary>
    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Public Sub Ui(ByVal a As Action)
        Form.Invoke(a)
    End Sub

    ''' <summary>A field of the main form, read on its thread (most are private).</summary>
    Public Function Field(ByVal sName As String) As Object
        Dim fi As FieldInfo = GetType(RALLELIA.FrmRALLELIA).GetField(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return Ui(Function() fi.GetValue(Form))
    End Function

    Public Sub SetField(ByVal sName As String, ByVal value As Object)
        Dim fi As FieldInfo = GetType(RALLELIA.FrmRALLELIA).GetField(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Ui(Sub() fi.SetValue(Form, value))
    End Sub

    ''' <summary>Calls a method of the main form on its thread.</summary>
    Public Function Run(ByVal sName As String, ParamArray args() As Object) As Object
        Dim mi As MethodInfo = GetType(RALLELIA.FrmRALLELIA).GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return Ui(Function() mi.Invoke(Form, args))
    End Function

    ''' <summary>Clicks a control (a button, a label, a stand-in MultimediaButton) on the window thread.</summary>
    Public Sub Click(ByVal ctl As Control)
        Dim mi As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        Form.BeginInvoke(New Action(Sub() mi.Invoke(ctl, {EventArgs.Empty})))
    End Sub

    Public Shared Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal iMs As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until cond()
            If sw.ElapsedMilliseconds > iMs Then Throw New TimeoutException("condition not met in " & iMs & " ms")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Records the text of each message box the program shows and answers it.</summary>
    Private Sub AnswerMessageBoxes(ByVal state As Object)
        Dim f As Form = CommunicationGlobals.Master_M_Form
        If f Is Nothing OrElse Not f.IsHandleCreated Then Exit Sub
        Try
            f.BeginInvoke(New Action(
                Sub()
                    For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If box.GetType().Name.IndexOf("MessageBox", StringComparison.OrdinalIgnoreCase) < 0 OrElse Not box.Visible Then Continue For
                        Dim sText As String = box.Text
                        For Each fi As FieldInfo In box.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                            If fi.FieldType Is GetType(String) AndAlso fi.GetValue(box) IsNot Nothing Then sText &= " | " & CStr(fi.GetValue(box))
                        Next
                        SyncLock Messages
                            Messages.Add(sText)
                        End SyncLock
                        Dim buttons = box.Controls.OfType(Of Button)().ToList()
                        Dim answer As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), If(buttons.Count > 0, buttons(0).DialogResult, DialogResult.OK))
                        box.DialogResult = answer
                        box.Close()
                    Next
                End Sub))
        Catch
        End Try
    End Sub

    ''' <summary>True when a message box holding sPart was shown; the record is cleared.</summary>
    Public Function Shown(ByVal sPart As String) As Boolean
        SyncLock Messages
            Dim b As Boolean = Messages.Any(Function(m) m.Contains(sPart))
            Messages.Clear()
            Return b
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Watcher.Dispose()
        ' The program's start-up loop never returns, so its thread keeps the process alive: end
        ' the process once the runner has had time to write its results.
        Dim t As New Thread(Sub()
                                Thread.Sleep(5000)
                                Process.GetCurrentProcess().Kill()
                            End Sub) With {.IsBackground = False}
        t.Start()
        For Each p As Process In m_Socat
            Try
                p.Kill()
            Catch
            End Try
        Next
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
