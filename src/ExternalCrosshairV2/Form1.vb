Namespace ExternalCrosshairV2
''' <summary>
''' Extra Options: the client resolution box read by Debug's Copy Info, and three buttons, enabled
''' by Main only while drawing, that open the crosshair style, Debug and credits dialogs.
''' </summary>
Public Class Form1

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Form2.ShowDialog()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Debug.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Tabs.credits.ShowDialog()
    End Sub
End Class
End Namespace
