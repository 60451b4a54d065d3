''' <summary>
''' Holds a description text and a display height for each error code 500 to 600, stored at index
''' code minus 500, and joins the filled-in texts into one list. Init_500ErrorArray rebuilds all of
''' this on Load and again on each Activated, so callers always read values set by the latest run.
''' Closing the form sets the shared Flag_Frm_ErrorDescription_OPEN to False.
''' </summary>
Public Class FrmErrorDescription

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Bounds 0 to 100 give 101 slots, one per code; for example, code 517 is stored at index 17.
    ''' </summary>
    Friend s500ErrorArray(100) As String
    Friend i500ErrorWidth(100) As Integer
    Friend i500ErrorHeight(100) As Integer
    Friend sTotalErrorList As String

#End Region

    Private Sub FrmErrorDescription_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Flag_Frm_ErrorDescription_OPEN = False
    End Sub

    Private Sub FrmErrorDescription_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, MyBase.Activated
        ' Load fills the texts and heights within Show, before the caller reads them (Activated
        ' may come later); Activated rebuilds them each time the window regains focus.
        Init_500ErrorArray()
    End Sub

    Public Sub Init_500ErrorArray()
        Dim i500code As Integer

        ' Every slot is reset first, so a code left unset below keeps an empty text and the
        ' default height of 33.
        For i500code = 0 To 100
            s500ErrorArray(i500code) = ""
            i500ErrorHeight(i500code) = 33  'default
        Next

        'error 500
        Frm_ErrorDescription.i500ErrorHeight(0) = 350

        'error 501
        s500ErrorArray(1) = "501 - Copyright error: This board is not licensed"

        'error 502
        s500ErrorArray(2) = ""

        'error 503
        s500ErrorArray(3) = "503 - Percent of 'Fail' (out of range items) is more than the 'Fail Limit' parameter"

        'error 505
        s500ErrorArray(5) = ""

        'error 507
        s500ErrorArray(7) = ""

        'error 509
        s500ErrorArray(9) = ""

        'error 511
        s500ErrorArray(11) = ""

        'error 513
        s500ErrorArray(13) = ""

        'error 515
        s500ErrorArray(15) = ""

        'error 517
        s500ErrorArray(17) = "517 - Sensor Timeout" & Chr(13) & Chr(10)
        ' Each appended line ends in Chr(13) & Chr(10), so the 517 text spans six lines when
        ' shown.
        s500ErrorArray(17) = s500ErrorArray(17) & "                    Possibility #1: An object did not leave the sensor within the time " & Chr(13) & Chr(10)
        s500ErrorArray(17) = s500ErrorArray(17) & "                           specified in the Sensor Timeout parameter " & Chr(13) & Chr(10)
        s500ErrorArray(17) = s500ErrorArray(17) & "                           (in the 'Operator Parameters' tab)." & Chr(13) & Chr(10)
        s500ErrorArray(17) = s500ErrorArray(17) & "                    Possibility #2: The Sensor Polarity parameter (in the 'General' tab)" & Chr(13) & Chr(10)
        s500ErrorArray(17) = s500ErrorArray(17) & "                             is not defined well." & Chr(13) & Chr(10)
        ' The height is raised from 33 to 133 to fit those extra lines.
        i500ErrorHeight(17) = 133

        'error 525
        s500ErrorArray(25) = "525 - A/D Underflow"

        'error 527
        s500ErrorArray(27) = "527 - A/D Overflow"

        'error 529
        s500ErrorArray(29) = "529 - Initial weight is outside the Auto Zero limits"

        'error 531
        s500ErrorArray(31) = "531 - Packages are too close (too small time between)"

        'error 533
        s500ErrorArray(33) = "533 - In Range Queue Overflow"

        'error 535
        s500ErrorArray(35) = "535 - Out of Range Queue Overflow"

        'error 537
        s500ErrorArray(37) = "537 - Under Range Queue Overflow"

        'error 539
        s500ErrorArray(39) = "539 - Over Range Queue Overflow"


        '-----------------------------------------------------------------
        sTotalErrorList = ""

        ' Only odd indexes from 1 to 39 are read, so any text at an even index or above 39 never
        ' reaches the combined list.
        For i500code = 1 To 39 Step 2
            If s500ErrorArray(i500code) <> "" Then
                ' Each entry gets a line break and three spaces in front, so the list also begins
                ' with a line break; with only 501 and 503 set it reads CRLF "   501 - …" CRLF "
                ' 503 - …".
                sTotalErrorList = sTotalErrorList & Chr(13) & Chr(10) & "   " & s500ErrorArray(i500code)
            Else
            End If
        Next

    End Sub

End Class
