Namespace ExternalCrosshairV2
''' <summary>
''' The crosshair style dialog. Each tick of Main reads its default instance's buttons, and each
''' choice is saved under the names Main_Load restores at the next start.
''' </summary>
Public Class Form2

    Private Sub Colour_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton4.Click, RadioButton3.Click, RadioButton5.Click
        SaveSetting(Application.ProductName, Application.ProductName, "Crosshair Color", CType(sender, RadioButton).Text)
    End Sub

    Private Sub Type_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton6.Click, RadioButton7.Click, RadioButton8.Click, RadioButton10.Click
        SaveSetting(Application.ProductName, Application.ProductName, "Crosshair Type", CType(sender, RadioButton).Text)
    End Sub
End Class
End Namespace
