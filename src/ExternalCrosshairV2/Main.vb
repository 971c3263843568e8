Imports System.Runtime.InteropServices

Namespace ExternalCrosshairV2
''' <summary>
''' Paints a crosshair straight onto a device context, pixel by pixel, centred on the main window of
''' the process whose name is typed in Processes, and paints it again on every tick of the DrawCrosshair
''' timer. Main_Load copies the saved colour and shape names into Form2's radio buttons, and each
''' tick reads those same buttons back, so Form2's default instance holds the user's live choice.
''' Button1 starts the timer, and Button2 or any failure inside a tick stops it. Each of these paths
''' switches Form1's three buttons and this form's buttons between a drawing state and an idle
''' state. All drawing goes through the one cdc handle created with the form.
''' </summary>
Public Class Main

    Private Const SW_RESTORE As Integer = 9
    Private Const SW_SHOWNORMAL As Integer = 1
    Private Const SW_SHOWMINIMIZED As Integer = 2
    Private Const SW_SHOWMAXIMIZED As Integer = 3

    ''' <summary>
    ''' Created once with the form and shared by every SetPixel call here, including those in
    ''' rasterCircle; Main_FormClosing is the only place that deletes it, so no drawing may follow
    ''' that call.
    ''' </summary>
    Private cdc As IntPtr = CreateDC("DISPLAY", Nothing, Nothing, IntPtr.Zero)
    ''' <summary>
    ''' Half the screen size, rounded by CInt, which rounds halves to even: a 1366-pixel width gives
    ''' 683, while a 1365 width gives 682.5 and so 682.
    ''' </summary>
    Private dimx As Integer = CInt(My.Computer.Screen.Bounds.Size.Width / 2)
    Private dimy As Integer = CInt(My.Computer.Screen.Bounds.Size.Height / 2)

    <DllImport("Gdi32.dll")> _
    Public Shared Function GetPixel(ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer) As Integer
    End Function

    ''' <summary>
    ''' The colour goes in as the four-byte ColorRef structure declared below, whose field order
    ''' matches the byte order of a Win32 COLORREF.
    ''' </summary>
    <DllImport("Gdi32.dll")> _
    Public Shared Function SetPixel(ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal xColor As ColorRef) As Integer
    End Function

    <DllImport("Gdi32.dll")> _
    Public Shared Function CreateDC(ByVal driverName As String, ByVal deviceName As String, ByVal output As String, ByVal lpInitData As IntPtr) As IntPtr
    End Function

    <DllImport("Gdi32.dll")> _
    Public Shared Function DeleteDC(ByVal dc As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")> _
    Public Shared Function SetWindowPos(ByVal hwnd As IntPtr, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    End Function

    <DllImport("kernel32.dll")> _
    Private Shared Function OpenProcess( _
        ByVal dwDesiredAccess As Long, _
        <MarshalAs(UnmanagedType.Bool)> _
        ByVal bInheritHandle As Boolean, _
        ByVal dwProcessId As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Button1_Click passes SW_SHOWNORMAL, the value that WNDSTATE also names.
    ''' </summary>
    Private Declare Auto Function ShowWindow Lib "user32.dll" (ByVal p_hWnd As IntPtr, ByVal p_nCmdShow As Integer) As Boolean

    Private Declare Function GetWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal wCmd As Integer) As IntPtr

    Private Declare Function GetWindowPlacement Lib "user32" (ByVal hWnd As IntPtr, ByRef lpwndpl As WindowPlacement) As Integer

    ''' <summary>
    ''' Maps Environment.OSVersion's platform and version numbers to a display name, starting from
    ''' "Unknown" so that any combination with no matching case, such as NT major 10, returns that.
    ''' </summary>
    Public Shared Function GenerateOperatingSystem() As String
        Dim os As System.OperatingSystem = System.Environment.OSVersion
        Dim operatingSystem As String = "Unknown"
        Select Case os.Platform
            Case PlatformID.Win32Windows
                Select Case os.Version.Minor
                    Case Is = 0
                        operatingSystem = "Windows 95"
                    Case Is = 10
                        operatingSystem = "Windows 98"
                    Case Is = 90
                        operatingSystem = "Windows Me"
                End Select
            Case PlatformID.Win32NT
                Select Case os.Version.Major
                    Case Is = 3
                        operatingSystem = "Windows NT 3.51"
                    Case Is = 4
                        operatingSystem = "Windows NT 4.0"
                    Case Is = 5
                        Select Case os.Version.Minor
                            Case Is = 0
                                operatingSystem = "Windows 2000"
                            Case Is = 1
                                operatingSystem = "Windows XP"
                            Case Is = 2
                                operatingSystem = "Windows 2003"
                        End Select
                    ' Major 6 first takes the Vista name and only minors 0 and 1 replace it, so
                    ' version 6.2 or 6.3 also returns "Windows Vista"; major 5 with a minor above
                    ' 2 stays "Unknown".
                    Case Is = 6
                        operatingSystem = "Windows Vista"
                        Select Case os.Version.Minor
                            Case Is = 0
                                operatingSystem = "Windows Vista/2008"
                            Case Is = 1
                                operatingSystem = "Windows 7"
                        End Select
                End Select
        End Select
        Return operatingSystem
    End Function

    ''' <summary>
    ''' Returns the main window title of the first process whose name matches the Processes text box,
    ''' matched the way Process.GetProcessesByName matches names, without the file extension; when
    ''' nothing matches, indexing the empty array throws IndexOutOfRangeException to the caller.
    ''' </summary>
    Public Shared Function GetWindowName() As String
        Return Process.GetProcessesByName(Processes.TextBox1.Text)(0).MainWindowTitle
    End Function

    ''' <summary>
    ''' Reads the window's restored placement through GetWindowPlacement: its left and top edges,
    ''' its location and size on the screen, and its show state.
    ''' </summary>
    Private Sub GetWindowPos(ByVal hwnd As Integer, ByRef x As Integer, ByRef y As Integer, ByRef location As Point, ByRef size As Size, ByRef showCmd As WNDSTATE)
        Dim placement As New WindowPlacement
        placement._length = Marshal.SizeOf(placement)
        GetWindowPlacement(New IntPtr(hwnd), placement)
        x = placement._normalPosition.X
        y = placement._normalPosition.Y
        location = New Point(x, y)
        size = New Size(placement._normalPosition.Width - x, placement._normalPosition.Height - y)
        showCmd = CType(placement._showCmd, WNDSTATE)
    End Sub

    ''' <summary>
    ''' Releases the shared cdc handle; this has to come after the timer has stopped, since any
    ''' later tick would call SetPixel on a deleted handle.
    ''' </summary>
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DeleteDC(cdc)
    End Sub

    ''' <summary>
    ''' Starts drawing and brings the target window forward; success leaves the drawing state (Stop
    ''' and Form1's buttons enabled, Draw and Options disabled), while any exception puts back the
    ''' idle state.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The timer starts before the process lookup, so it is already running if the lookup
        ' fails; the next tick repeats the lookup, fails again, stops the timer and shows the
        ' missing-window message.
        DrawCrosshair.Start()
        Try
            ' Both calls index the first matching process, so an empty match throws here and jumps
            ' to the catch block; SW_SHOWNORMAL shows the window in its normal state.
            AppActivate(Process.GetProcessesByName(Processes.TextBox1.Text)(0).Id)
            ShowWindow(Process.GetProcessesByName(Processes.TextBox1.Text)(0).MainWindowHandle, SW_SHOWNORMAL)
            ' Options (Button4) stays disabled while drawing, so Processes, whose process name every
            ' tick reads, cannot be opened from this form mid-draw.
            Form1.Button1.Enabled = True
            Form1.Button2.Enabled = True
            Form1.Button3.Enabled = True
            Button2.Enabled = True
            Button1.Enabled = False
            Button4.Enabled = False

        Catch ex As Exception
            ' The same idle state Button2_Click sets, with only Draw and Options usable.
            Form1.Button1.Enabled = False
            Form1.Button2.Enabled = False
            Form1.Button3.Enabled = False
            Button2.Enabled = False
            Button1.Enabled = True
            Button4.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread each time the timer fires (Interval 1 in the designer, though a
    ''' Windows Forms timer fires no faster than the system timer resolution allows). Each tick
    ''' finds the target window again, works out its centre, picks a colour from Form2's colour
    ''' buttons and draws every shape whose radio button is checked; nothing erases earlier pixels,
    ''' and the shape is simply painted again at the current centre.
    ''' </summary>
    Private Sub DrawCrosshair_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DrawCrosshair.Tick
        Try
            ' Looking the process up on every tick lets the crosshair follow the window, and it is
            ' also how a closed game is noticed: the empty match throws and the catch block stops
            ' drawing.
            Dim wnd As Integer = CInt(Process.GetProcessesByName(Processes.TextBox1.Text)(0).MainWindowHandle)
            Dim windowX As Integer
            Dim windowY As Integer
            Dim windowLocation As Point
            Dim windowSize As Size
            Dim showCmd As WNDSTATE
            Dim outX As Integer
            Dim outY As Integer
            ' GetWindowPos is given the handle, and the next line relies on it leaving the
            ' window's screen location and size in windowLocation and windowSize.
            GetWindowPos(wnd, windowX, windowY, windowLocation, windowSize, showCmd)

            ' Centre of the window plus a vertical offset from SettingsStore.CurrentCount. For a
            ' window at (100, 50) sized 801 by 600 with an offset of 0, outX = CInt(100 + 400.5) =
            ' 500 because CInt rounds 500.5 to even, and outY = 50 + 300 = 350.
            outX = CInt(windowLocation.X + (windowSize.Width / 2)) : outY = CInt(windowLocation.Y + (windowSize.Height / 2) + SettingsStore.CurrentCount)

            ' Byte locals start at 0, so if none of the three colour buttons is checked every shape
            ' is drawn black.
            Dim red, green, blue As Byte

            Dim cCol As ColorRef

            ' RadioButton4 gives pure red, RadioButton3 pure green and RadioButton5 pure blue;
            ' each test is separate and sets all three bytes, so if several were checked the last
            ' one would win.
            If Form2.RadioButton4.Checked = True Then red = 255 : green = 0 : blue = 0
            If Form2.RadioButton3.Checked = True Then red = 0 : green = 255 : blue = 0
            If Form2.RadioButton5.Checked = True Then red = 0 : green = 0 : blue = 255
            ' Each shape below has its own If, so every checked shape is drawn on the same tick.
            ' This one is two 21-pixel lines, outX-10 to outX+10 and outY-10 to outY+10, crossing
            ' at the centre.
            If Form2.RadioButton1.Checked = True Then
                For i As Integer = outX - 10 To outX + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next
                For i As Integer = outY - 10 To outY + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next
            End If

            ' The same 21-pixel cross plus parallel lines one pixel to either side of each arm,
            ' giving arms three pixels thick.
            If Form2.RadioButton2.Checked = True Then
                For i As Integer = outX - 10 To outX + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next
                For i As Integer = outY - 10 To outY + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next

                For i As Integer = outX - 10 To outX + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next
                For i As Integer = outX - 10 To outX + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next

                For i As Integer = outY - 10 To outY + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next
                For i As Integer = outY - 10 To outY + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next
            End If

            ' A cross with an empty centre: each arm runs from 3 to 10 pixels out, so the pixels
            ' within two of the centre on either axis, the centre included, are never painted.
            If Form2.RadioButton6.Checked = True Then
                For i As Integer = outY - 10 To outY - 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next
                For i As Integer = outY + 3 To outY + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next

                For i As Integer = outX + 3 To outX + 10
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next
                For i As Integer = outX - 10 To outX - 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next
            End If

            ' Like the open cross above but longer, with arms running 3 to 14 pixels out; the
            ' loops that follow add lines one pixel to each side, 4 to 13 pixels out, so each arm
            ' is three pixels wide and its end pixels stay single.
            If Form2.RadioButton7.Checked = True Then

                For i As Integer = outY - 14 To outY - 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next
                For i As Integer = outY + 3 To outY + 14
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next
                For i As Integer = outX + 3 To outX + 14
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next
                For i As Integer = outX - 14 To outX - 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next

                For i As Integer = outY - 13 To outY - 4
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next
                For i As Integer = outY + 4 To outY + 13
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next
                For i As Integer = outX + 4 To outX + 13
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next
                For i As Integer = outX - 13 To outX - 4
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next

                For i As Integer = outY - 13 To outY - 4
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next
                For i As Integer = outY + 4 To outY + 13
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next
                For i As Integer = outX + 4 To outX + 13
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next
                For i As Integer = outX - 13 To outX - 4
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next
            End If

            ' A 51-pixel cross (±25), seven-pixel tick marks across each axis at 5, 10 and 15
            ' pixels from the centre, thicker arm ends from 18 to 25 pixels out, and a ring of
            ' radius 25 whose edge meets the arm tips.
            If Form2.RadioButton8.Checked = True Then
                For i As Integer = outX - 25 To outX + 25
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next

                For i As Integer = outX - 3 To outX + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 5, cCol)
                Next

                For i As Integer = outX - 3 To outX + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 5, cCol)
                Next

                For i As Integer = outX - 3 To outX + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 10, cCol)
                Next

                For i As Integer = outX - 3 To outX + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 10, cCol)
                Next

                For i As Integer = outX - 3 To outX + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 15, cCol)
                Next

                For i As Integer = outX - 3 To outX + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 15, cCol)
                Next

                For i As Integer = outY - 25 To outY + 25
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next

                For i As Integer = outY - 3 To outY + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 5, i, cCol)
                Next

                For i As Integer = outY - 3 To outY + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 5, i, cCol)
                Next

                For i As Integer = outY - 3 To outY + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 10, i, cCol)
                Next

                For i As Integer = outY - 3 To outY + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 10, i, cCol)
                Next

                For i As Integer = outY - 3 To outY + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 15, i, cCol)
                Next

                For i As Integer = outY - 3 To outY + 3
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 15, i, cCol)
                Next

                ' These eight loops widen the last eight pixels of each arm to three pixels.
                For i As Integer = outY - 25 To outY - 18
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next

                For i As Integer = outY - 25 To outY - 18
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next

                For i As Integer = outY + 18 To outY + 25
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next

                For i As Integer = outY + 18 To outY + 25
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next

                For i As Integer = outX - 25 To outX - 18
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next

                For i As Integer = outX - 25 To outX - 18
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next

                For i As Integer = outX + 18 To outX + 25
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next

                For i As Integer = outX + 18 To outX + 25
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next

                rasterCircle(outX, outY, 25, New ColorRef(red, green, blue))
            End If

            ' The same layout scaled up: a 101-pixel cross (±50), 13-pixel tick marks at 10, 20
            ' and 30 pixels out, arm ends from 36 to 50 pixels out widened to five pixels by the
            ' loops at offsets ±1 and ±2, and a ring of radius 50.
            If Form2.RadioButton10.Checked = True Then

                For i As Integer = outX - 50 To outX + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY, cCol)
                Next

                For i As Integer = outX - 6 To outX + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 10, cCol)
                Next

                For i As Integer = outX - 6 To outX + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 10, cCol)
                Next

                For i As Integer = outX - 6 To outX + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 20, cCol)
                Next

                For i As Integer = outX - 6 To outX + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 20, cCol)
                Next

                For i As Integer = outX - 6 To outX + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 30, cCol)
                Next

                For i As Integer = outX - 6 To outX + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 30, cCol)
                Next

                For i As Integer = outY - 50 To outY + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX, i, cCol)
                Next

                For i As Integer = outY - 6 To outY + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 10, i, cCol)
                Next

                For i As Integer = outY - 6 To outY + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 10, i, cCol)
                Next

                For i As Integer = outY - 6 To outY + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 20, i, cCol)
                Next

                For i As Integer = outY - 6 To outY + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 20, i, cCol)
                Next

                For i As Integer = outY - 6 To outY + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 30, i, cCol)
                Next

                For i As Integer = outY - 6 To outY + 6
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 30, i, cCol)
                Next

                For i As Integer = outY - 50 To outY - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next

                For i As Integer = outY - 50 To outY - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 2, i, cCol)
                Next

                For i As Integer = outY - 50 To outY - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next

                For i As Integer = outY - 50 To outY - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 2, i, cCol)
                Next

                For i As Integer = outY + 36 To outY + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 1, i, cCol)
                Next

                For i As Integer = outY + 36 To outY + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX + 2, i, cCol)
                Next

                For i As Integer = outY + 36 To outY + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 1, i, cCol)
                Next

                For i As Integer = outY + 36 To outY + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, outX - 2, i, cCol)
                Next

                For i As Integer = outX - 50 To outX - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next

                For i As Integer = outX - 50 To outX - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 2, cCol)
                Next

                For i As Integer = outX - 50 To outX - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next

                For i As Integer = outX - 50 To outX - 36
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 2, cCol)
                Next

                For i As Integer = outX + 36 To outX + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 1, cCol)
                Next

                For i As Integer = outX + 36 To outX + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY + 2, cCol)
                Next

                For i As Integer = outX + 36 To outX + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 1, cCol)
                Next

                For i As Integer = outX + 36 To outX + 50
                    cCol = New ColorRef(red, green, blue)
                    SetPixel(cdc, i, outY - 2, cCol)
                Next

                rasterCircle(outX, outY, 50, New ColorRef(red, green, blue))
            End If

        Catch ex As Exception
            ' Any exception in the tick, most often the empty process lookup once the game has
            ' closed, lands here. The timer is stopped before MsgBox opens because MsgBox runs a
            ' message loop in which a running timer would keep firing and raise the message again.
            DrawCrosshair.Stop() : Button1.Enabled = True : Button2.Enabled = False
            Form1.Button1.Enabled = False
            Form1.Button2.Enabled = False
            Form1.Button3.Enabled = False
            Button4.Enabled = True
            MsgBox("Unable to find the game window.")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a circle outline of the given radius around (x0, y0) with the midpoint circle method.
    ''' It walks one eighth of the circle, from the top point towards the 45-degree diagonal, using
    ''' only integer additions, and mirrors each step into all eight octants.
    ''' </summary>
    Public Sub rasterCircle(ByVal x0 As Integer, ByVal y0 As Integer, ByVal radius As Integer, ByVal crossCol As ColorRef)
        ' f is the decision value for the midpoint between the two candidate pixels; ddF_x and
        ' ddF_y keep the running values 2x and -2y, so no multiplication is needed inside the
        ' loop.
        Dim f As Integer = 1 - radius
        Dim ddF_x As Integer = 0
        Dim ddF_y As Integer = -2 * radius
        Dim x As Integer = 0
        Dim y As Integer = radius

        ' The four axis points are plotted here because the loop increments x before plotting and
        ' so never plots x = 0.
        SetPixel(cdc, x0, y0 + radius, crossCol)
        SetPixel(cdc, x0, y0 - radius, crossCol)
        SetPixel(cdc, x0 + radius, y0, crossCol)
        SetPixel(cdc, x0 - radius, y0, crossCol)

        ' While f is negative the midpoint lies inside the circle and y is kept; otherwise y steps
        ' inward. For radius 2, f starts at -1, so the first pass keeps y = 2, moves to x = 1 and
        ' plots (±1, ±2) and (±2, ±1); f is now 2, so the second pass drops y to 1, moves to x = 2
        ' and plots the same points again, and the loop ends because x is no longer below y. A
        ' radius of 0 or less skips the loop entirely.
        While x < y
            If f >= 0 Then
                y -= 1
                ddF_y += 2
                f += ddF_y
            End If
            x += 1
            ddF_x += 2
            f += ddF_x + 1
            SetPixel(cdc, x0 + x, y0 + y, crossCol)
            SetPixel(cdc, x0 - x, y0 + y, crossCol)
            SetPixel(cdc, x0 + x, y0 - y, crossCol)
            SetPixel(cdc, x0 - x, y0 - y, crossCol)
            SetPixel(cdc, x0 + y, y0 + x, crossCol)
            SetPixel(cdc, x0 - y, y0 + x, crossCol)
            SetPixel(cdc, x0 + y, y0 - x, crossCol)
            SetPixel(cdc, x0 - y, y0 - x, crossCol)
        End While
    End Sub

    ''' <summary>
    ''' Stops drawing and returns to the idle state, re-enabling Options so the process name can be
    ''' changed again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        DrawCrosshair.Stop() : Button1.Enabled = True : Button2.Enabled = False
        Form1.Button1.Enabled = False
        Form1.Button2.Enabled = False
        Form1.Button3.Enabled = False
        Button4.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts with Draw, Stop and Form1's buttons disabled, then restores the saved colour and
    ''' shape into Form2's default instance, the same instance every tick reads.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form1.Button1.Enabled = False
        Form1.Button2.Enabled = False
        Form1.Button3.Enabled = False
        Button1.Enabled = False : Button2.Enabled = False

        ' Reads this product's VB registry setting; the stored value must be exactly Red, Green or
        ' Blue to select a button, and the empty default or any other text leaves Form2's colour
        ' buttons as they were.
        Dim cCol As String = GetSetting(Application.ProductName, Application.ProductName, "Crosshair Color", "")
        Select Case cCol
            Case "Red"
                ' The other two colour buttons are cleared explicitly so that the tick's separate
                ' colour tests see only one of them.
                Form2.RadioButton4.Checked = True : Form2.RadioButton3.Checked = False : Form2.RadioButton5.Checked = False
            Case "Green"
                Form2.RadioButton3.Checked = True : Form2.RadioButton4.Checked = False : Form2.RadioButton5.Checked = False
            Case "Blue"
                Form2.RadioButton5.Checked = True : Form2.RadioButton3.Checked = False : Form2.RadioButton4.Checked = False
        End Select
        ' The default 1 becomes the string "1", which matches no case, so when no type has been
        ' saved no shape button is changed. Cross selects RadioButton1, 1 Px Cross selects
        ' RadioButton2, 3 Px Cross selects RadioButton6, 7 Px Cross selects RadioButton7,
        ' Hourglass selects RadioButton8 and Ring selects RadioButton10.
        Dim cCross As String = GetSetting(Application.ProductName, Application.ProductName, "Crosshair Type", 1)
        Select Case cCross
            Case "Cross"
                Form2.RadioButton1.Checked = True
            Case "1 Px Cross"
                Form2.RadioButton2.Checked = True
            Case "3 Px Cross"
                Form2.RadioButton6.Checked = True
            Case "7 Px Cross"
                Form2.RadioButton7.Checked = True
            Case "Hourglass"
                Form2.RadioButton8.Checked = True
            Case "Ring"
                Form2.RadioButton10.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Opens Form1 modally; its three buttons are enabled only while drawing is active, and the
    ''' timer keeps ticking while the dialog is open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Form1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens Processes modally, where the process name used by every lookup is entered; this button is
    ''' disabled while drawing.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Processes.ShowDialog()
    End Sub

    ''' <summary>
    ''' Four-byte colour passed by value to SetPixel. Sequential layout puts red in the lowest byte,
    ''' then green, then blue, then a zero byte, which is the little-endian byte order of a Win32
    ''' COLORREF; reordering the fields would swap the channels.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ColorRef

        Public red As Byte, green As Byte, blue As Byte
        Private reserved As Byte

        Public Sub New(ByVal r As Byte, ByVal g As Byte, ByVal b As Byte)
            red = r
            green = g
            blue = b
            reserved = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Sequential copy of the Win32 WINDOWPLACEMENT layout used by GetWindowPlacement: three
    ''' Integers, two Points and a Rectangle. The Rectangle's four Integers line up with RECT's
    ''' left, top, right and bottom, so after a native fill its Width and Height fields hold the
    ''' right and bottom edges, not sizes.
    ''' </summary>
    Private Structure WindowPlacement
        Public _length As Integer
        Public _flags As Integer
        Public _showCmd As Integer
        Public _minPosition As Point
        Public _maxPosition As Point
        Public _normalPosition As Rectangle
    End Structure

    ''' <summary>
    ''' The Win32 show-window command numbers, used as the type of the showCmd value handed to
    ''' GetWindowPos. Two pairs share a value (SW_SHOWNORMAL and SW_NORMAL are 1, SW_SHOWDEFAULT and
    ''' SW_MAX are 10), so converting 1 or 10 back to a name may give either one.
    ''' </summary>
    Public Enum WNDSTATE As Integer
        SW_HIDE = 0
        SW_SHOWNORMAL = 1
        SW_NORMAL = 1
        SW_SHOWMINIMIZED = 2
        SW_MAXIMIZE = 3
        SW_SHOWNOACTIVATE = 4
        SW_SHOW = 5
        SW_MINIMIZE = 6
        SW_SHOWMINNOACTIVE = 7
        SW_SHOWNA = 8
        SW_RESTORE = 9
        SW_SHOWDEFAULT = 10
        SW_MAX = 10
    End Enum
End Class
End Namespace
