Namespace ExternalCrosshairV2
Public Class Debug

    ''' <summary>
    ''' Reads the index through LoadCount, lowers it by one, saves it with SaveClientIndex, then
    ''' copies it into CurrentCount; there is no lower bound, so 0 becomes -1.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim Index As Integer = SettingsStore.LoadCount
        Index -= 1
        SaveClientIndex(SettingsStore.SettingKey, Index)
        SettingsStore.CurrentCount = Index
    End Sub

    ''' <summary>
    ''' Adds one by the same steps; with the entry "abc;11|" and key "abc", the stored text becomes
    ''' "abc;12|".
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Index As Integer = SettingsStore.LoadCount
        Index += 1
        SaveClientIndex(SettingsStore.SettingKey, Index)
        SettingsStore.CurrentCount = Index
    End Sub

    ''' <summary>
    ''' Joins six labelled lines with vbNewLine and puts them on the clipboard; the index is read
    ''' again from settings, not taken from CurrentCount.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ScreenHeight As String = "Client Screen Height: " & My.Computer.Screen.Bounds.Size.Height
        Dim ScreenWidth As String = "Client Screen Width: " & My.Computer.Screen.Bounds.Size.Width
        Dim ClientIndex As String = "Client Index: " & SettingsStore.LoadCount
        Dim ClientResolution As String = "Client Resolution: " & Form1.TextBox1.Text
        Dim WindowCaption As String = "Window Caption: " & Main.GetWindowName
        Dim OperatingSystem As String = "Operating System: " & Main.GenerateOperatingSystem
        Clipboard.SetDataObject(ScreenHeight & vbNewLine & ScreenWidth & vbNewLine & ClientIndex & vbNewLine & ClientResolution & vbNewLine & WindowCaption & vbNewLine & OperatingSystem)
    End Sub

    ''' <summary>
    ''' Shows the credits form modally, so this dialog waits until it closes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Tabs.credits.ShowDialog()
    End Sub

    ''' <summary>
    ''' Keeps every entry in one ClientIndex setting as "key;index" pairs separated by "|"; does
    ''' nothing when Key is empty.
    ''' </summary>
    Private Sub SaveClientIndex(ByVal Key As String, ByVal Index As Integer)
        If Key <> Nothing Then
            Dim Settings As String = GetSetting(Application.ProductName, Application.ProductName, "ClientIndex", "11")
            Dim Pos() As String = Settings.Split("|"c)
            If Settings.Contains(Key & ";") Then
                For N As Integer = 0 To Pos.Length - 1
                    If Pos(N).Contains(Key & ";") Then
                        Dim Temp() As String = Pos(N).Split(";"c)
                        Dim OldIndex As Integer = CInt(Temp(1))
                        ' Replaces the text "key;old", so every copy of that pair in the string
                        ' changes.
                        Settings = Settings.Replace(SettingsStore.SettingKey & ";" & OldIndex, SettingsStore.SettingKey & ";" & Index)
                    End If
                Next
            Else
                ' A new key is added with a trailing "|" so later entries stay separate.
                Settings = Settings & SettingsStore.SettingKey & ";" & Index & "|"
            End If
            SaveSetting(Application.ProductName, Application.ProductName, "ClientIndex", Settings)
        End If
    End Sub

    Private Sub Debug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
End Namespace

Module SettingsStore
    ''' <summary>
    ''' When empty, LoadCount always returns 11.
    ''' </summary>
    Public SettingKey As String
    Public CurrentCount As Integer

    ''' <summary>
    ''' Returns the number after ";" in the first "|" entry whose text contains SettingKey followed
    ''' by ";".
    ''' </summary>
    Public Function LoadCount() As Integer
        Dim ClientIndex As String = GetSetting(Application.ProductName, Application.ProductName, "ClientIndex", 11)
        Dim Pos() As String = ClientIndex.Split("|"c)
        If SettingKey <> Nothing Then
            For N As Integer = 0 To Pos.Length - 1
                If Pos(N).Contains(SettingKey & ";") Then
                    Dim Temp() As String = Pos(N).Split(";"c)
                    Return CInt(Temp(1))
                End If
            Next
        End If
        ' Reached when SettingKey is empty or no entry matches.
        Return 11
    End Function
End Module
