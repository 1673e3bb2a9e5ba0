Namespace StorURL.net
Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set the version label to include the version
        Dim appVersion As String = Application.ProductVersion

        appVersion = Mid(appVersion, 1, appVersion.LastIndexOf("."))

        lblVersion.Text = "v" & appVersion

    End Sub

    Private Sub lblMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMain.Click
        ' If main picture clicked, load the website
        Process.Start("http://www.bookmark-software.example")

    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click

        PublicStuff.mainForm.CheckUpdatesInvoke()

    End Sub

End Class
End Namespace
