Imports System.IO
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
        Assert.Equal("80.0", P.Ui(Function() P.Form.txtMinWgtLimit_P.Text))
        Assert.Equal("16", P.Ui(Function() P.Form.txtFilter1.Text))
    End Sub

    <Fact>
    Public Sub Live_weight_follows_what_lies_on_the_scale()
        File.WriteAllText(P.ScaleFile, "2.5" & vbLf)
        ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.DLED_CurWgt.Text) = "2.500", 10000)
        File.WriteAllText(P.ScaleFile, "0" & vbLf)
        ProgramFixture.WaitFor(Function() P.Ui(Function() P.Form.DLED_CurWgt.Text) = "0.000", 10000)
    End Sub

    <Fact>
    Public Sub A_port_with_no_board_is_refused()
        P.StartBoard(7, "dd of=/dev/null status=none")
        P.Shown("")
        Assert.False(CBool(P.Run("Is_ELRELIO_Port", 7)))
        Assert.True(P.Shown("Could not open 7 port"))
        Assert.True(CBool(P.Run("Is_ELRELIO_Port", 5)))
    End Sub
End Class
