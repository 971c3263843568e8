Namespace ExternalCrosshairV2.Tabs
''' <summary>
''' The credits dialog: the program's product name and version.
''' </summary>
Public Class credits

    Private Sub credits_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Label1.Text = Application.ProductName & " " & Application.ProductVersion
    End Sub
End Class
End Namespace
