Imports Xunit

<Collection("Program")>
Public Class StartUpTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub StartUp_reads_the_board_into_the_tabs()
        Assert.Equal("5.30", CSng(P.Field("fCard_version")).ToString("0.00"))
        Assert.Equal("1.000", P.Ui(Function() P.Form.txtSP1.Text))
    End Sub
End Class
