Namespace ExternalCrosshairV2
Public Class Processes

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click

        If TextBox1.Text <> "" Then
            ' GetProcessesByName takes a name without an extension, so every case-sensitive ".exe"
            ' is removed and written back to the box; for example, "game.exe" becomes "game".
            TextBox1.Text = Replace(TextBox1.Text, ".exe", "")
            ' Only exactly one matching instance is accepted; none or several both take the
            ' failure branch.
            If ProcessesRunning(TextBox1.Text) = 1 Then
                SettingsStore.SettingKey = TextBox1.Text
                Main.Button1.Enabled = True
                Main.Button2.Enabled = False
                SettingsStore.CurrentCount = SettingsStore.LoadCount()
                Me.Close()
            Else
                Main.Button1.Enabled = False
                Main.Button2.Enabled = False
                MsgBox("Process is not found. Are you sure the process name is correct?", MsgBoxStyle.Exclamation, "Process Not Found")
            End If
        Else
            MsgBox("Please enter a process name to proceed", MsgBoxStyle.Exclamation, "No Process Name")
        End If

    End Sub

    Public Function ProcessesRunning(ByVal ProcessName As String) As Integer
        Dim intProcesses As Integer
        Try
            ' UBound plus one is the array length: two matches give UBound 1 and a count of 2,
            ' while no match gives -1 and a count of 0; any exception also yields 0.
            intProcesses = UBound(Process.GetProcessesByName(ProcessName)) + 1
        Catch
            intProcesses = 0
        End Try
        Return intProcesses
    End Function

    Private Sub Processes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
