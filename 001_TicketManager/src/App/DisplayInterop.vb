' Captures screen regions and changes the display resolution through direct GDI and user32 calls.
' CaptureScreen opens a screen device context, copies pixels into a memory bitmap and returns them
' as a managed Bitmap, releasing every GDI handle it created. ChangeResolution reads the current
' display mode into a DeviceMode, replaces only the width and height, tests the mode, then applies
' it and saves it. Results for the user are left in DatabaseHelper.MessageTitle and MessageText.
Imports TicketManager
Imports System.Runtime.InteropServices

Namespace Global.App
Module DisplayInterop
    Public ResolutionChanges As Integer = 0
    Public ChangeFailures As Integer = 0

    ''' <summary>
    ''' Declare statements marshal strings as ANSI, so each string-taking function is bound to its
    ''' "A" entry point to match.
    ''' </summary>
    Private Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal driverName As String, ByVal deviceName As String, ByVal outputName As String, ByVal initData As String) As Integer
    Private Declare Function CreateCompatibleDC Lib "GDI32" Alias "CreateCompatibleDC" (ByVal hdc As Integer) As Integer
    Private Declare Function DeleteDC Lib "GDI32" Alias "DeleteDC" (ByVal hdc As Integer) As Integer
    Private Declare Function GetDeviceCaps Lib "gdi32" Alias "GetDeviceCaps" (ByVal hdc As Integer, ByVal index As Integer) As Integer
    Private Declare Function CreateCompatibleBitmap Lib "GDI32" Alias "CreateCompatibleBitmap" (ByVal hdc As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
    Private Declare Function SelectObject Lib "GDI32" Alias "SelectObject" (ByVal hdc As Integer, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "GDI32" Alias "DeleteObject" (ByVal hObject As Integer) As Integer
    Private Declare Function BitBlt Lib "GDI32" Alias "BitBlt" (ByVal hdcDest As Integer, ByVal destX As Integer, ByVal destY As Integer, ByVal width As Integer, ByVal height As Integer, ByVal hdcSource As Integer, ByVal sourceX As Integer, ByVal sourceY As Integer, ByVal rasterOp As Integer) As Integer
    Private Declare Function EnumDisplaySettings Lib "user32" Alias "EnumDisplaySettingsA" (ByVal deviceName As Integer, ByVal modeNumber As Integer, ByRef devMode As DeviceMode) As Integer
    Private Declare Function ChangeDisplaySettings Lib "user32" Alias "ChangeDisplaySettingsA" (ByRef devMode As DeviceMode, ByVal flags As Integer) As Integer

    Private Const HORZRES As Integer = 8
    Private Const VERTRES As Integer = 10
    Private Const SRCCOPY As Integer = 13369376
    Private Const SRCINVERT As Integer = 6684742
    Private Const DEFAULT_WIDTH As Integer = -1
    Private Const DEFAULT_HEIGHT As Integer = -1
    Private Const DM_PELSWIDTH As Integer = 524288
    Private Const DM_PELSHEIGHT As Integer = 1048576
    Private Const DISP_CHANGE_FAILED As Integer = -1
    Private Const DISP_CHANGE_RESTART As Integer = 1
    Private Const CDS_TEST As Long = 2
    Private Const CCHDEVICENAME As Integer = 32
    Private Const CCHFORMNAME As Integer = 32
    Private Const DISP_CHANGE_SUCCESSFUL As Integer = 0
    Private Const CDS_UPDATEREGISTRY As Integer = 1
    Private Const ENUM_CURRENT_SETTINGS As Integer = -1

    ''' <summary>
    ''' Passing -1 for a size means the full screen size on that axis. For example, (100, 50, -1,
    ''' -1) on a 1920x1080 screen copies a 1920x1080 block starting at (100, 50). The result is
    ''' Nothing if the screen DC, memory DC or bitmap cannot be created.
    ''' </summary>
    Public Function CaptureScreen(ByVal sourceX As Integer, ByVal sourceY As Integer, ByVal not_resize_width As Integer, ByVal not_resize_height As Integer) As Bitmap
        Dim capturedBitmap As Bitmap = Nothing
        Dim lhdcScreen As Integer
        Dim hBitmap As Integer
        Dim hdcMemory As Integer
        Dim hOldObject As Integer

        Dim driverName As String = "DISPLAY"
        Dim deviceName As String = ""
        Dim outputName As String = ""
        Dim initData As String = ""
        lhdcScreen = CreateDC(driverName, deviceName, outputName, initData)

        If lhdcScreen Then
            ' HORZRES and VERTRES give the screen's pixel width and height.
            If not_resize_width = -1 Then not_resize_width = GetDeviceCaps(lhdcScreen, HORZRES)
            If not_resize_height = -1 Then not_resize_height = GetDeviceCaps(lhdcScreen, VERTRES)

            hdcMemory = CreateCompatibleDC(lhdcScreen)
            If hdcMemory Then
                hBitmap = CreateCompatibleBitmap(lhdcScreen, not_resize_width, not_resize_height)
                If hBitmap Then
                    ' The bitmap must be selected into the memory DC before BitBlt can draw into
                    ' it. The previous object is kept so it can be restored.
                    hOldObject = SelectObject(hdcMemory, hBitmap)
                    Call BitBlt(hdcMemory, 0, 0, not_resize_width, not_resize_height, lhdcScreen, sourceX, sourceY, SRCCOPY)
                    Dim hBitmapPtr As IntPtr = New IntPtr(hBitmap)
                    ' FromHbitmap builds a GDI+ bitmap from the GDI handle, so the managed image
                    ' stays valid after the handle is deleted below.
                    capturedBitmap = Bitmap.FromHbitmap(hBitmapPtr)
                    ' Selecting the old object back returns hBitmap, which is then deleted. A
                    ' bitmap still selected into a DC is not freed, so this order matters.
                    DeleteObject(SelectObject(hdcMemory, hOldObject))
                End If
                DeleteDC(hdcMemory)
            End If
            DeleteDC(lhdcScreen)
        End If

        Return capturedBitmap
    End Function

    ''' <summary>
    ''' Field order, types and the 32-character inline strings must match the native DEVMODE layout.
    ''' The API reads it by byte offset, so reordering or resizing any field corrupts the data that
    ''' is passed in and out.
    ''' </summary>
    Public Structure DeviceMode
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public DeviceName As String
        Public SpecVersion As Short
        Public DriverVersion As Short
        Public Size As Short
        Public DriverExtra As Short
        Public Fields As Int32
        Public Orientation As Short
        Public PaperSize As Short
        Public PaperLength As Short
        Public PaperWidth As Short
        Public Scale As Short
        Public Copies As Short
        Public DefaultSource As Short
        Public PrintQuality As Short
        Public Color As Short
        Public Duplex As Short
        Public YResolution As Short
        Public TTOption As Short
        Public Collate As Short
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public FormName As String
        Public LogPixels As Short
        Public BitsPerPel As Short
        Public PelsWidth As Int32
        Public PelsHeight As Int32
        Public DisplayFlags As Int32
        Public DisplayFrequency As Int32
    End Structure

    Private Structure NativeRect
        Dim Left As Int32
        Dim Top As Int32
        Dim Right As Int32
        Dim Bottom As Int32
    End Structure

    ''' <summary>
    ''' The Boolean result is returned as Object, since no return type is declared. False leaves the
    ''' failure text in DatabaseHelper, except when the current mode cannot be read.
    ''' </summary>
    Public Function ChangeResolution(ByVal newWidth As Integer, ByVal newHeight As Integer)
        Dim changeResult As Integer
        Dim lngResult As Integer
        Dim devMode As DeviceMode

        ' The inline string fields are pre-filled so each has a fixed-length value for
        ' marshalling.
        devMode.DeviceName = New String(New Char(32) {})
        devMode.FormName = New String(New Char(32) {})
        ' The API uses Size to know which structure layout the caller supplied.
        devMode.Size = Marshal.SizeOf(GetType(DeviceMode))

        ' Device name 0 means the current display, and mode -1 reads the active settings. Every
        ' other field keeps its current value, so only the pixel size changes.
        If 0 <> EnumDisplaySettings(0, -1, devMode) Then
            devMode.PelsWidth = newWidth
            devMode.PelsHeight = newHeight

            ' CDS_TEST checks the mode without applying it. Only a -1 result stops here, and any
            ' other test result goes on to the real change.
            lngResult = ChangeDisplaySettings(devMode, CDS_TEST)
            If lngResult = DISP_CHANGE_FAILED Then
                DatabaseHelper.MessageTitle = "Screen Resolution Change Failed"
                DatabaseHelper.MessageText = "این ابعاد بر صفحه نمایش مناسب نیست."
                Return False
            Else
                ' CDS_UPDATEREGISTRY applies the mode and stores it so it persists.
                changeResult = ChangeDisplaySettings(devMode, CDS_UPDATEREGISTRY)
            End If

            Select Case changeResult
                Case DISP_CHANGE_RESTART
                    DatabaseHelper.MessageTitle = "Screen Resolution Has Changed"
                    DatabaseHelper.MessageText = "You must restart your computer to apply these changes."
                    Return True
                Case DISP_CHANGE_SUCCESSFUL
                    ' On success only the text is cleared; the title keeps whatever was set
                    ' earlier.
                    DatabaseHelper.MessageText = ""
                    Return True
                Case Else
                    DatabaseHelper.MessageTitle = "Screen Resolution Change Failed"
                    DatabaseHelper.MessageText = "Display Change Failed."
                    Return False
            End Select
        Else
            Return False
        End If
    End Function
End Module
End Namespace
