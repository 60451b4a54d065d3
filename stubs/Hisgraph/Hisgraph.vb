' Stand-in for the history viewer Hisgraph.exe, used to run and test RALLELIA without the viewer.
' Show Details saves the board's samples in CHW_Weight_Array.txt and starts the viewer found
' through the registry (HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Hisgraph.exe,
' default value = the viewer's path), giving it "$" followed by the file's path.
'
'   mono Hisgraph.exe --register   writes that registry key, pointing at this Hisgraph.exe
'   mono Hisgraph.exe [$]FILE      opens a window that shows what FILE holds, line by line
Option Strict On
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

Module Hisgraph
    Const KeyPath As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Hisgraph.exe"

    Function Main(args As String()) As Integer
        If args.Length = 1 AndAlso args(0) = "--register" Then
            Dim sExePath = Assembly.GetExecutingAssembly().Location
            Using key = Registry.LocalMachine.CreateSubKey(KeyPath)
                key.SetValue("", sExePath)
            End Using
            Console.WriteLine("HKLM\" & KeyPath & " = " & sExePath)
            Return 0
        End If
        Dim sFile = String.Join(" ", args).Trim().TrimStart("$"c)
        Dim sText As String
        If sFile = "" Then
            sText = "usage: Hisgraph.exe --register | Hisgraph.exe [$]FILE"
        ElseIf File.Exists(sFile) Then
            sText = File.ReadAllText(sFile).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Else
            sText = "File not found: " & sFile
        End If
        Dim box As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
            .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Drawing.Font(Drawing.FontFamily.GenericMonospace, 9), .Text = sText}
        Dim f As New Form With {.Text = "Hisgraph (stand-in) - " & sFile, .Width = 640, .Height = 480}
        f.Controls.Add(box)
        Application.Run(f)
        Return 0
    End Function
End Module
