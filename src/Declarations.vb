Namespace Declarations

    ''' <summary>
    ''' Windows declarations. Screen metrics come from SystemInformation (no user32 here); the USB
    ''' driver and Windows folder calls are reached only on Windows XP with the USB driver.
    ''' </summary>
    Public Module WinDeclarations

        Public Const SM_CXSCREEN As Integer = 0
        Public Const SM_CYSCREEN As Integer = 1
        Public Const SM_CYCAPTION As Integer = 4
        Public Const SM_CXFULLSCREEN As Integer = 16
        Public Const SM_CYFULLSCREEN As Integer = 17

        Public fSM_CXFULLSCREEN As Single
        Public fSM_CYFULLSCREEN As Single
        Public fSM_CYCAPTION As Single

        ''' <summary>
        ''' Each SM_ constant above maps to a SystemInformation value, and any index without a Case
        ''' falls through to 0.
        ''' </summary>
        Public Function GetSystemMetrics(ByVal nIndex As Integer) As Integer
            Select Case nIndex
                Case SM_CXSCREEN : Return SystemInformation.PrimaryMonitorSize.Width
                Case SM_CYSCREEN : Return SystemInformation.PrimaryMonitorSize.Height
                Case SM_CYCAPTION : Return SystemInformation.CaptionHeight
                Case SM_CXFULLSCREEN : Return SystemInformation.WorkingArea.Width
                ' The full-screen height is the working area less one caption bar, so a 1040-pixel
                ' working area with a 23-pixel caption gives 1017.
                Case SM_CYFULLSCREEN : Return SystemInformation.WorkingArea.Height - SystemInformation.CaptionHeight
            End Select
            Return 0
        End Function

        ''' <summary>
        ''' The device count comes back through lpdwNumDevs, and the Integer result is the driver's
        ''' status code.
        ''' </summary>
        Public Declare Function FT_CreateDeviceInfoList Lib "FTD2XX.DLL" (ByRef lpdwNumDevs As Integer) As Integer
        ''' <summary>
        ''' The ByVal String buffers are marshalled so the driver's writes are copied back, so
        ''' callers must size them before the call.
        ''' </summary>
        Public Declare Function FT_GetDeviceInfoDetail Lib "FTD2XX.DLL" (ByVal dwIndex As Integer, ByRef lpdwFlags As Integer, ByRef lpdwType As Integer,
            ByRef lpdwID As Integer, ByRef lpdwLocId As Integer, ByVal pcSerialNumber As String, ByVal pcDescription As String, ByRef ftHandle As Integer) As Integer
        ''' <summary>
        ''' Auto selects the ANSI or Unicode entry point, and lpBuffer must already hold nSize
        ''' characters.
        ''' </summary>
        Public Declare Auto Function GetWindowsDirectory Lib "kernel32" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    End Module

End Namespace
