''' <summary>The start: creates the main form, whose Activated handler shows the splash and asks for the port.</summary>
Module Program

    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        Master_M_Form = New FrmRALLELIA
        Application.Run(Master_M_Form)
    End Sub

End Module
