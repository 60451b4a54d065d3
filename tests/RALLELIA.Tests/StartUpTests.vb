Imports System.IO
Imports System.Windows.Forms
Imports CommunicationGlobals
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
        ' dd discards everything it receives and never answers, so COM7 opens but does not behave
        ' as a board.
        P.StartBoard(7, "dd of=/dev/null status=none")
        ' Clears earlier message records before the probe.
        P.Shown("")
        Assert.False(CBool(P.Run("Is_ELRELIO_Port", 7)))
        Assert.True(P.Shown("Could not open 7 port"))
        ' The real board port must still be accepted after the refused one.
        Assert.True(CBool(P.Run("Is_ELRELIO_Port", 5)))
    End Sub

    ' The first address (1) is not ticked in the address list: no menu item is marked active.
    <Fact>
    Public Sub Address_menu_marks_the_first_address_only_when_it_is_listed()
        ' These are shared program state, so they are restored in the Finally block for later
        ' tests.
        Dim iOld As Integer = iFirstRS485Address
        Try
            P.Ui(Sub()
                     For k As Integer = 0 To 63
                         ' Only list index 1 is ticked, and index 1 becomes the item "RS485->2",
                         ' so address 1 itself is not listed.
                         F_SEL_RS485Address.ChkLstbxRS485Address.SetItemChecked(k, k = 1)
                     Next
                     iFirstRS485Address = 1
                 End Sub)
            P.Run("CreateItemsForConMenu")
            Dim items As MenuItem() = P.Ui(Function() P.Form.ContextMenuSelectAddress.MenuItems.Cast(Of MenuItem)().ToArray())
            Assert.Equal({"RS485->2"}, items.Select(Function(m) m.Text))
            Assert.True(items(0).Enabled AndAlso Not items(0).Checked)
        Finally
            ' Removes the items built for this test.
            P.Ui(Sub() P.Form.ContextMenuSelectAddress.MenuItems.Clear())
            iFirstRS485Address = iOld
        End Try
    End Sub
End Class
