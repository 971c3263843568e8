''' <summary>
''' The jobs of ../shared/JOBS.md, each through the program's own forms and default instances.
''' </summary>
Public Class JobsTests
    Implements IDisposable

    ''' <summary>
    ''' Every process StartTarget starts is kept here, so Dispose can kill those still alive and a
    ''' test can reach the one it just started through Targets.Last().
    ''' </summary>
    Private ReadOnly Targets As New List(Of Process)

    ''' <summary>
    ''' The name that the program keeps its settings under: Application.ProductName inside it.
    ''' </summary>
    Private Shared ReadOnly Product As String = FileVersionInfo.GetVersionInfo(GetType(Main).Assembly.Location).ProductName

    ''' <summary>
    ''' Starts a running program of our own under a name that no other process has.
    ''' </summary>
    Private Function StartTarget(Optional ByVal name As String = Nothing) As String
        ' The default name is "xh" plus ten hex digits of a new Guid. The "N" format has no
        ' dashes, so names are twelve characters, and no two tests share one.
        If name Is Nothing Then name = "xh" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), name)
        ' The process takes its name from the copied file. When the file already exists, as on a
        ' second call with the same name, the copy is skipped and a second process of that name
        ' starts.
        If Not IO.File.Exists(path) Then IO.File.Copy("/bin/sleep", path)
        ' Each target sleeps 120 seconds, longer than Run's one-minute limit on a test.
        Targets.Add(Process.Start(path, "120"))
        Return name
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Processes that have already exited, such as one a test killed, are skipped.
        For Each target In Targets.Where(Function(p) Not p.HasExited)
            target.Kill()
        Next
    End Sub

    ''' <summary>
    ''' Starts the program's main form anew, as the program's start does.
    ''' </summary>
    Private Shared Function NewMain() As Main
        ' Setting the default instance to Nothing drops the old form. The next access builds a new
        ' Main, whose Load runs again and reads the saved settings.
        My.Forms.Main = Nothing
        My.Forms.Main.Show()
        Return My.Forms.Main
    End Function

    ''' <summary>
    ''' Types name into the Processes dialog that Options opens and clicks Done; returns the titles of
    ''' the messages shown.
    ''' </summary>
    Private Shared Function Choose(ByVal name As String) As List(Of String)
        ' Button4 opens Processes modally, and the answer types the name there and clicks Done.
        ' Any message that Done raises opens as a further modal dialog, which Dialogs records and
        ' then closes.
        Dim titles = Dialogs(Sub() My.Forms.Main.Button4.PerformClick(),
                             Sub(dialog)
                                 If TypeOf dialog Is Processes Then
                                     My.Forms.Processes.TextBox1.Text = name
                                     My.Forms.Processes.Button1.PerformClick()
                                 End If
                             End Sub)
        ' The Processes dialog's own title is removed, so an empty list means the name was
        ' accepted without a message.
        Return titles.Where(Function(title) title <> "Processes").ToList()
    End Function

    ''' <summary>
    ''' Starts the main form anew, chooses the named program in Processes and clicks Draw.
    ''' </summary>
    Private Shared Function Drawing(ByVal name As String) As Main
        ' The order matters, because Draw is enabled only after a successful choice.
        Dim main = NewMain()
        Choose(name)
        main.Button1.PerformClick()
        Return main
    End Function

    Private Shared Sub AssertIdle(ByVal main As Main)
        Assert.False(main.DrawCrosshair.Enabled)
        ' When idle, Draw and Options are enabled, Stop is disabled and the three Extra Options
        ' buttons are all disabled.
        Assert.Equal({True, False, True}, {main.Button1.Enabled, main.Button2.Enabled, main.Button4.Enabled})
        Assert.Equal({False, False, False}, {My.Forms.Form1.Button1.Enabled, My.Forms.Form1.Button2.Enabled, My.Forms.Form1.Button3.Enabled})
    End Sub

    Private Shared Function Setting(ByVal key As String) As String
        ' A missing key reads as "".
        Return GetSetting(Product, Product, key, "")
    End Function

    Private Shared Function ButtonLabelled(ByVal dialog As Form, ByVal label As String) As Button
        ' Single throws when no button or more than one button has the label, so a relabelled or
        ' duplicated button fails the test.
        Return dialog.Controls.OfType(Of Button)().Single(Function(button) button.Text = label)
    End Function

    <Fact>
    Public Sub Start_OpensTheMainWindowWithDrawAndStopDisabled()
        Run(Sub()
                Dim main = NewMain()
                Assert.Equal("Crosshair", main.Text)
                Assert.NotNull(main.Icon)
                ' Until a program is chosen, Draw and Stop are disabled while Extra Options and
                ' Options are enabled.
                Assert.Equal({False, False, True, True}, {main.Button1.Enabled, main.Button2.Enabled, main.Button3.Enabled, main.Button4.Enabled})
            End Sub)
    End Sub

    <Fact>
    Public Sub Choosing_OneRunningProgram_TakesItsNameWithoutExeAndItsSavedIndex()
        Dim name = StartTarget()
        ' The index is saved as "name;7|". Choosing name.exe must find it, which shows that ".exe"
        ' is stripped before the lookup.
        SaveSetting(Product, Product, "ClientIndex", name & ";7|")
        Run(Sub()
                Dim main = NewMain()
                Assert.Empty(Choose(name & ".exe"))
                Assert.Equal(name, SettingsStore.SettingKey)
                Assert.Equal(7, SettingsStore.CurrentCount)
                Assert.True(main.Button1.Enabled)
                Assert.False(main.Button2.Enabled)
                Assert.False(My.Forms.Processes.Visible)
            End Sub)
    End Sub

    ''' <summary>
    ''' The name is started once, while twin is started twice.
    ''' </summary>
    <Fact>
    Public Sub Choosing_NoNameOrAProgramNotRunningExactlyOnce_IsRefused()
        Dim name = StartTarget()
        Dim twin = StartTarget()
        ' Passing twin again starts a second process with the same name, so choosing it is refused
        ' because the program is not running exactly once.
        StartTarget(twin)
        Run(Sub()
                Dim main = NewMain()
                Assert.Equal({"No Process Name"}, Choose(""))
                Assert.Empty(Choose(name))
                Assert.Equal({"Process Not Found"}, Choose(name & "x"))
                ' Draw was enabled by the accepted choice just before, so this assertion shows
                ' that a refused choice disables Draw again.
                Assert.False(main.Button1.Enabled)
                Assert.Empty(Choose(name))
                Assert.Equal({"Process Not Found"}, Choose(twin))
                Assert.Equal({False, False}, {main.Button1.Enabled, main.Button2.Enabled})
            End Sub)
    End Sub

    <Fact>
    Public Sub Draw_PaintsTheChosenCrosshairBelowTheTargetsCentre()
        Dim name = StartTarget()
        ' Red is saved before the start, yet the pixel is asserted Blue. The style picked in the
        ' dialog during drawing must therefore take effect on the next tick.
        SaveSetting(Product, Product, "Crosshair Color", "Red")
        Run(Sub()
                Dim main = Drawing(name)
                Assert.Equal({False, True, False}, {main.Button1.Enabled, main.Button2.Enabled, main.Button4.Enabled})
                Assert.Equal({True, True, True}, {My.Forms.Form1.Button1.Enabled, My.Forms.Form1.Button2.Enabled, My.Forms.Form1.Button3.Enabled})
                Dialogs(Sub() main.Button3.PerformClick(),
                        Sub(dialog)
                            If TypeOf dialog Is Form1 Then My.Forms.Form1.Button1.PerformClick()
                            If TypeOf dialog Is Form2 Then
                                My.Forms.Form2.RadioButton5.PerformClick()
                                My.Forms.Form2.RadioButton2.PerformClick()
                            End If
                        End Sub)
                ' The message loop runs for 300 ms so that the DrawCrosshair timer ticks and
                ' paints.
                Pump(300)
                Assert.True(main.DrawCrosshair.Enabled)
                Dim screen = Windows.Forms.Screen.PrimaryScreen.Bounds
                Using shot As New Bitmap(1, 1)
                    Using g = Graphics.FromImage(shot)
                        ' One pixel is sampled at the screen's centre, moved down by CurrentCount.
                        ' For example, on a 1920x1080 screen with CurrentCount 7 it is (960, 547).
                        g.CopyFromScreen(CInt(screen.Width / 2), CInt(screen.Height / 2 + SettingsStore.CurrentCount), 0, 0, New Size(1, 1))
                    End Using
                    Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(0, 0).ToArgb())
                End Using
                ' Stop is clicked so the timer does not keep drawing into later tests.
                main.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub Draw_WhenTheTargetHasEnded_StopsWithAMessageAndReturnsToIdle()
        Dim name = StartTarget()
        Run(Sub()
                Dim main = Drawing(name)
                ' The test waits for the exit, so the next tick finds the target gone.
                Targets.Last().Kill()
                Targets.Last().WaitForExit()
                ' Pumping inside Dialogs counts the messages the timer raises. Exactly one message
                ' is expected before the form is back to idle.
                Assert.Single(Dialogs(Sub() Pump(500)))
                AssertIdle(main)
            End Sub)
    End Sub

    <Fact>
    Public Sub Stop_ReturnsToIdle()
        Dim name = StartTarget()
        Run(Sub()
                Dim main = Drawing(name)
                Pump(100)
                main.Button2.PerformClick()
                AssertIdle(main)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExtraOptions_OpensStyleDebugAndCredits()
        Dim name = StartTarget()
        Run(Sub()
                Dim main = Drawing(name)
                Dim titles = Dialogs(Sub() main.Button3.PerformClick(),
                                     Sub(dialog)
                                         If TypeOf dialog Is Form1 Then
                                             My.Forms.Form1.Button1.PerformClick()
                                             My.Forms.Form1.Button2.PerformClick()
                                             My.Forms.Form1.Button3.PerformClick()
                                         End If
                                     End Sub)
                ' The titles are in opening order: Extra Options itself, then each dialog its
                ' buttons open. Each of those blocks its click until Dialogs closes it, so they
                ' follow one another.
                Assert.Equal({"Extra Options", "Crosshair Style", "Debug", "Credits"}, titles)
                main.Button2.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub CrosshairStyle_IsSavedAndRestoredAtTheNextStart()
        Run(Sub()
                NewMain()
                ' The style dialog is opened directly rather than through Main, and every dialog
                ' that opens gets the same two clicks.
                Dialogs(Sub() My.Forms.Form2.ShowDialog(),
                        Sub(dialog)
                            My.Forms.Form2.RadioButton3.PerformClick()
                            My.Forms.Form2.RadioButton8.PerformClick()
                        End Sub)
                Assert.Equal({"Green", "Hourglass"}, {Setting("Crosshair Color"), Setting("Crosshair Type")})
                ' Dropping the Form2 default instance means the next access builds new radio
                ' buttons. Their checked states can then come only from Main_Load, which NewMain
                ' runs.
                My.Forms.Form2 = Nothing
                NewMain()
                Dim form2 = My.Forms.Form2
                Assert.Equal({False, True, False}, {form2.RadioButton4.Checked, form2.RadioButton3.Checked, form2.RadioButton5.Checked})
                Assert.True(form2.RadioButton8.Checked)
                Assert.False(form2.RadioButton1.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub Debug_EachButtonDoesWhatItsLabelSays()
        Dim name = StartTarget()
        ' ClientIndex is emptied so that no saved index exists for the new name. The asserts below
        ' move by one per click, which puts the starting value at 11.
        SaveSetting(Product, Product, "ClientIndex", "")
        Run(Sub()
                NewMain()
                Choose(name)
                ' Copy Info reads this box for the client resolution line.
                My.Forms.Form1.TextBox1.Text = "800x600"
                Dim titles = Dialogs(Sub() My.Forms.Debug.ShowDialog(),
                                     Sub(dialog)
                                         If TypeOf dialog IsNot ExternalCrosshairV2.Debug Then Return
                                         ButtonLabelled(dialog, "Increase Index").PerformClick()
                                         Assert.Equal(12, SettingsStore.CurrentCount)
                                         Assert.Equal(name & ";12|", Setting("ClientIndex"))
                                         ButtonLabelled(dialog, "Decrease Index").PerformClick()
                                         ButtonLabelled(dialog, "Decrease Index").PerformClick()
                                         Assert.Equal(10, SettingsStore.CurrentCount)
                                         Assert.Equal(name & ";10|", Setting("ClientIndex"))
                                         ButtonLabelled(dialog, "Copy Info").PerformClick()
                                         ' The copied text has six lines separated by CRLF. The
                                         ' index is on the third line, the resolution on the
                                         ' fourth and the operating system on the sixth.
                                         Dim lines = Clipboard.GetText().Split({vbNewLine}, StringSplitOptions.None)
                                         Assert.Equal(6, lines.Length)
                                         Assert.Equal("Client Index: 10", lines(2))
                                         Assert.Equal("Client Resolution: 800x600", lines(3))
                                         Assert.StartsWith("Operating System: ", lines(5))
                                         ' The credits dialog opens from Debug as well, and
                                         ' Dialogs closes it.
                                         ButtonLabelled(dialog, "Credits").PerformClick()
                                     End Sub)
                Assert.Equal({"Debug", "Credits"}, titles)
            End Sub)
    End Sub

    <Fact>
    Public Sub Close_ReleasesTheScreensDeviceContext()
        Run(Sub()
                Dim main = NewMain()
                ' Open descriptors are counted from /proc/self/fd, which is one entry per
                ' descriptor this process holds.
                Dim openFiles = Function() IO.Directory.GetFileSystemEntries("/proc/self/fd").Length
                Dim before = openFiles()
                main.Close()
                ' Closing Main must free exactly one descriptor, which the test name identifies as
                ' the screen's device context.
                Assert.Equal(before - 1, openFiles())
            End Sub)
    End Sub
End Class
