''' <summary>
''' Construction calls the base constructor first, then runs InitializeComponent.
''' </summary>
Public Class FrmLab

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
