Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>Product name and library, log to file and Show Details.</summary>
<Collection("Program")>
Public Class LibraryLogTests
    Private ReadOnly P As ProgramFixture
    Const HisgraphKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Hisgraph.exe"

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
    End Sub

    ''' <summary>Runs body with the check-weigher right set and the library prepared as start-up does under
    ''' the right. Operate, which the program starts in (idle without the right), is switched off meanwhile.</summary>
    Private Sub WithRight(ByVal body As Action)
        ' The flag and whether Operate ran are recorded first so the Finally block can restore
        ' both; Operate is stopped and RunOperate_Flag waited out (10 s) before the right is
        ' granted.
        Dim bOld As Boolean = CBool(P.Field("ChW_sisma_Exist_Flag"))
        Dim bWasOn As Boolean = P.Ui(Function() P.Form.btnStartOperate.Text) = "Stop"
        If bWasOn Then P.Click(P.Form.btnStartOperate)
        ProgramFixture.WaitFor(Function() Not CBool(P.Field("RunOperate_Flag")), 10000)
        P.SetField("ChW_sisma_Exist_Flag", True)
        Try
            P.Run("Create_Lib_Dir")
            P.Run("Init_LibParamNames")
            body()
        Finally
            P.SetField("ChW_sisma_Exist_Flag", bOld)
            ' Operate is clicked on again only when it ran before and the button does not already
            ' read Stop, so a body that restarted it is not switched off.
            If bWasOn AndAlso P.Ui(Function() P.Form.btnStartOperate.Text) <> "Stop" Then P.Click(P.Form.btnStartOperate)
        End Try
    End Sub

    Private Function LibFile(ByVal sName As String) As String
        ' For example "Cheese7" gives WorkDir/LIBRARY/Cheese7.txt.
        Return Path.Combine(P.WorkDir, "LIBRARY", sName & ".txt")
    End Function

    ''' <summary>Types sName in the file dialog (a name in the folder it opened in) and presses Open / Save.</summary>
    Private Sub AnswerFileDialog(ByVal sName As String)
        ' The dialog is told apart from the main form as any other visible open form with a combo
        ' box anywhere among its controls; it gets 15 s to appear.
        Dim isDialog As Func(Of Form, Boolean) = Function(f) f IsNot P.Form AndAlso f.Visible AndAlso AllControls(f).OfType(Of ComboBox)().Any()
        ProgramFixture.WaitFor(Function() P.Ui(Function() Application.OpenForms.Cast(Of Form)().Any(isDialog)), 15000)
        P.Ui(Sub()
                 Dim dlg As Form = Application.OpenForms.Cast(Of Form)().First(isDialog)
                 ' The first editable (DropDown) combo box takes the name and the first button
                 ' whose caption contains Save or Open confirms it, so one helper serves both
                 ' loading and saving.
                 AllControls(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = sName
                 AllControls(dlg).OfType(Of Button)().First(Function(b) b.Text.Contains("Save") OrElse b.Text.Contains("Open")).PerformClick()
             End Sub)
    End Sub

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        ' Depth first, each control before its own children: a panel holding a box yields the
        ' panel, then the box; a control without children yields nothing.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub ProductName_saved_to_board_reads_back_and_is_written_to_the_library()
        WithRight(Sub()
                      P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedIndex = 1)
                      P.Ui(Sub() P.Form.txtMaterial_Name.Text = "Cheese7")
                      P.Click(P.Form.btnSaveToBoard)
                      ' Saving counts as done once the library file exists and Save_Board_Flag has
                      ' dropped; up to 60 s are allowed.
                      ProgramFixture.WaitFor(Function() File.Exists(LibFile("Cheese7")) AndAlso Not CBool(P.Field("Save_Board_Flag")), 60000)
                      ' Read the name from the board again.
                      P.Ui(Sub() P.Form.txtMaterial_Name.Text = "Other")
                      ' With the box now holding "Other", only Read_Material_name can bring
                      ' "Cheese7" back; it runs after element 464 of bReadAfterSave_Flag is set to
                      ' 1.
                      P.Ui(Sub() CType(P.Field("bReadAfterSave_Flag"), Byte())(464) = 1)
                      P.Run("Read_Material_name")
                      Assert.Equal("Cheese7", P.Ui(Function() P.Form.txtMaterial_Name.Text))
                      ' The read also updates the product name on the Operate tab, and the library
                      ' file holds the name in a "Product Name:" line.
                      Assert.Equal("Cheese7", P.Ui(Function() P.Form.LbLProductNameOperate.Text))
                      Assert.Contains("Product Name: Cheese7", File.ReadAllText(LibFile("Cheese7")))
                  End Sub)
    End Sub

    <Fact>
    Public Sub ProductName_with_a_character_a_file_name_cannot_hold_is_refused()
        WithRight(Sub()
                      P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedIndex = 1)
                      Dim sOld As String = P.Ui(Function() P.Form.txtMaterial_Name.Text)
                      Try
                          ' Each character a file name cannot hold is named in the error message
                          ' and keeps Save to Board disabled; "*" and "," are tried in turn.
                          P.Ui(Sub() P.Form.txtMaterial_Name.Text = "Ab*c")
                          Assert.Equal("Invalid Data: *", P.Ui(Function() P.Form.lblErrMessage.Text))
                          Assert.False(P.Ui(Function() P.Form.btnSaveToBoard.Enabled))
                          P.Ui(Sub() P.Form.txtMaterial_Name.Text = "a,b")
                          Assert.Equal("Invalid Data: ,", P.Ui(Function() P.Form.lblErrMessage.Text))
                      Finally
                          ' The old name is restored and all edits undone, so the refused values
                          ' leave no pending change for later tests.
                          P.Ui(Sub() P.Form.txtMaterial_Name.Text = sOld)
                          P.Run("UnDo_All_Changes")
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub Get_a_Library_File_loads_a_saved_file_into_the_tabs()
        WithRight(Sub()
                      P.Ui(Sub() P.Form.txtMaterial_Name.Text = "LoadMe")
                      P.Ui(Sub() P.Form.txtSP2.Text = "2.500")
                      ' The file is saved directly with SP2 at 2.500 and the edits then undone, so
                      ' the assert below proves the field no longer shows 2.500 before the load.
                      P.Run("Save_CHW_Param_To_Library", LibFile("LoadMe"), 2)
                      P.Run("UnDo_All_Changes")
                      Assert.NotEqual("2.500", P.Ui(Function() P.Form.txtSP2.Text))
                      ' The bare name LoadMe.txt is typed into the dialog, which works because it
                      ' opens in the folder the file was saved to; the wait ends when SP2 reads
                      ' 2.500 again.
                      P.Click(P.Form.btnLibrary)
                      AnswerFileDialog("LoadMe.txt")
                      ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.txtSP2.Text) = "2.500", 20000)
                      Assert.Equal("LoadMe", P.Ui(Function() P.Form.txtMaterial_Name.Text))
                      P.Run("UnDo_All_Changes")
                      ' A file that cannot be written is reported.
                      P.Shown("")
                      ' Saving into a folder that does not exist fails, and the message shown is
                      ' expected to name the path through "NoFolder".
                      P.Run("Save_CHW_Param_To_Library", Path.Combine(P.WorkDir, "NoFolder", "x.txt"), 0)
                      Assert.True(P.Shown("NoFolder"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub Library_file_with_a_value_out_of_range_is_refused()
        WithRight(Sub()
                      P.Ui(Sub() P.Form.txtMaterial_Name.Text = "BadRange")
                      P.Run("Save_CHW_Param_To_Library", LibFile("BadRange"), 2)
                      P.Run("UnDo_All_Changes")
                      Dim sOld As String = P.Ui(Function() P.Form.TxtFailLimit.Text)
                      ' The saved file is edited on disk so its Fail Limit line reads 1000.0; the
                      ' replace finds the line only because the file writes the limit with the
                      ' same text the box shows.
                      File.WriteAllText(LibFile("BadRange"), File.ReadAllText(LibFile("BadRange")).Replace("Fail Limit: " & sOld, "Fail Limit: 1000.0"))
                      ' The read is expected to return 2, to keep the old Fail Limit in the box
                      ' and to select the tab at index 1.
                      Assert.Equal(2, CInt(P.Run("Read_CHW_Param_From_Library", LibFile("BadRange"))))
                      Assert.Equal(sOld, P.Ui(Function() P.Form.TxtFailLimit.Text))
                      Assert.Equal(1, P.Ui(Function() P.Form.TbC_CHW_Parameters.SelectedIndex))
                      P.Run("UnDo_All_Changes")
                  End Sub)
    End Sub

    ''' <summary>Runs body with the right and Operate running on an empty scale, then stops both.</summary>
    Private Sub Operating(ByVal body As Action)
        ' An empty scale file means no item is weighed until body writes one; Operate is started
        ' from tab 0, and body runs only once RunOperate_Flag is set.
        WithRight(Sub()
                      File.WriteAllText(P.ScaleFile, "")
                      P.Ui(Sub() P.Form.TbC_CHW_Parameters.SelectedIndex = 0)
                      P.Click(P.Form.btnStartOperate)
                      ProgramFixture.WaitFor(Function() CBool(P.Field("RunOperate_Flag")), 10000)
                      Try
                          body()
                      Finally
                          ' A log still running is ended through RestoreStartLogButton before
                          ' Operate is stopped.
                          If CBool(P.Field("SaveToLog_Flag")) Then P.Run("RestoreStartLogButton")
                          P.Click(P.Form.btnStartOperate)
                          ProgramFixture.WaitFor(Function() Not CBool(P.Field("RunOperate_Flag")), 10000)
                          ' Do_Operate_process_with_Outputs switches the results off on its way out.
                          Threading.Thread.Sleep(1500)
                          ' "0" and a newline leave the scale reading zero for the next test, as
                          ' OperateTests' SetUp also does.
                          File.WriteAllText(P.ScaleFile, "0" & vbLf)
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub Logged_run_gives_a_log_file_with_the_weights_and_counts()
        Operating(Sub()
                      P.Click(P.Form.btnStartLog)
                      ProgramFixture.WaitFor(Function() CBool(P.Field("SaveToLog_Flag")), 10000)
                      ' Four items: 1.000 and 1.050 fall in range, 0.500 under and 1.500 over,
                      ' which the regexes below check as 4 in total (100.00%), 2 in range
                      ' (50.00%), 1 over and 1 under.
                      File.WriteAllText(P.ScaleFile, "1.000" & vbLf & "0.500" & vbLf & "1.050" & vbLf & "1.500" & vbLf)
                      ' LogArrIndex at 4 or more shows all four items were logged before logging
                      ' is stopped.
                      ProgramFixture.WaitFor(Function() CInt(P.Field("LogArrIndex")) >= 4, 20000)
                      ' The second click ends logging and opens the save dialog; run4.txt is typed
                      ' there and expected in the LOG folder.
                      P.Click(P.Form.btnStartLog)
                      Dim sLog As String = Path.Combine(P.WorkDir, "LOG", "run4.txt")
                      AnswerFileDialog("run4.txt")
                      ProgramFixture.WaitFor(Function() File.Exists(sLog) AndAlso Not CBool(P.Field("SaveToLog_Flag")), 20000)
                      Dim s As String = File.ReadAllText(sLog)
                      Assert.Matches("Total:\.+ +4 \( +100\.00% \)", s)
                      Assert.Matches("In range:\.+ +2 \( +50\.00% \)", s)
                      Assert.Matches("Over:\.+ +1 ", s)
                      Assert.Matches("Under:\.+ +1 ", s)
                      ' The samples follow in weighing order, each an index then its weight; the
                      ' regex wants 0.500, 1.050 and 1.500 on consecutive lines.
                      Assert.Matches("\n +\d+ +0\.500\r?\n +\d+ +1\.050\r?\n +\d+ +1\.500", s)
                  End Sub)
    End Sub

    ''' <summary>Ids of the viewers started on this run's samples file.</summary>
    Private Function Viewers() As List(Of Integer)
        ' Each numeric /proc entry is a process; its cmdline must name Hisgraph.exe, this run's
        ' WorkDir and CHW_Weight_Array.txt. The arguments there are NUL-separated, which Contains
        ' does not mind.
        Dim ids As New List(Of Integer)
        For Each d As String In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Not Integer.TryParse(Path.GetFileName(d), id) Then Continue For
            ' A process can exit between the listing and the read, making the read throw; such
            ' entries are skipped.
            Try
                Dim sCmd As String = File.ReadAllText(Path.Combine(d, "cmdline"))
                If sCmd.Contains("Hisgraph.exe") AndAlso sCmd.Contains(P.WorkDir) AndAlso sCmd.Contains("CHW_Weight_Array.txt") Then ids.Add(id)
            Catch
            End Try
        Next
        Return ids
    End Function

    <Fact>
    Public Sub Show_Details_saves_the_boards_samples_and_starts_the_viewer()
        Dim sRoot As String = Path.GetDirectoryName(GetType(LibraryLogTests).Assembly.Location)
        ' Climbs from the test assembly's folder until a folder with a stubs subfolder appears,
        ' and takes the viewer's build output from there.
        Do Until Directory.Exists(Path.Combine(sRoot, "stubs"))
            sRoot = Path.GetDirectoryName(sRoot)
        Loop
        Dim sViewer As String = Path.Combine(sRoot, "stubs", "Hisgraph", "bin", "Debug", "net48", "Hisgraph.exe")
        ' bNewKey and oldValue keep the key's prior state so the Finally block can restore the
        ' value or delete a key the test created.
        Dim bNewKey As Boolean = Registry.LocalMachine.OpenSubKey(HisgraphKey) Is Nothing
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey(HisgraphKey)
        Dim oldValue As Object = key.GetValue("")
        key.SetValue("", sViewer)
        Dim sSamples As String = Path.Combine(P.WorkDir, "CHW_Weight_Array.txt")
        Try
            Operating(Sub()
                          ' One item of 1.000 is weighed; Show Details is clicked once the button
                          ' is enabled, and the wait ends when both the samples file and the
                          ' HISTORY folder exist.
                          File.WriteAllText(P.ScaleFile, "1.000" & vbLf)
                          ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.btnShowDetails.Enabled), 20000)
                          P.Click(P.Form.btnShowDetails)
                          ProgramFixture.WaitFor(Function() File.Exists(sSamples) AndAlso Directory.Exists(Path.Combine(P.WorkDir, "HISTORY")), 30000)
                      End Sub)
            Dim s As String = File.ReadAllText(sSamples)
            Assert.Contains("Unit: kg", s)
            ' A line "50 " followed by the weight, written as 0.999 or 1.00 and one more digit,
            ' must appear.
            Assert.Matches("\n50 (0\.999|1\.00\d)\r?\n", s)
            Assert.Contains("IMS", s)
            ' The escaped slashes give a literal "/" whatever the culture's date separator, so the
            ' line reads StartDateTime: day/month/year.
            Assert.Contains("StartDateTime:" & Now.ToString("dd\/MM\/yyyy "), s)
            ' Exactly one HG_ file is expected in HISTORY after the single Show Details.
            Assert.Single(Directory.GetFiles(Path.Combine(P.WorkDir, "HISTORY"), "HG_*.txt"))
            ' The viewer the program started shows the file it was given.
            ProgramFixture.WaitFor(Function() Viewers().Any(), 20000)
        Finally
            ' Every viewer found is killed so none outlives the test, and only then is the
            ' registry put back.
            For Each id As Integer In Viewers()
                Process.GetProcessById(id).Kill()
            Next
            If oldValue Is Nothing Then key.DeleteValue("", False) Else key.SetValue("", oldValue)
            key.Close()
            If bNewKey Then Registry.LocalMachine.DeleteSubKey(HisgraphKey, False)
        End Try
    End Sub
End Class
