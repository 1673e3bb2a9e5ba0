' A dialog that lets the user pick one .url file or a folder of favorites to import. Path and
' Recursive read and write the text box and checkbox directly, so the caller sets or reads them
' around ShowDialog. The browse buttons fill the path box. Each path change decides whether the
' recursive option is shown.
Imports System.IO
Imports System.Windows.Forms

Namespace StorURL.net
Public Class ImportSingle

    Public Property Path() As String
        Get
            Return tbPath.Text
        End Get
        Set(ByVal value As String)
            ' Assigning a new value raises TextChanged, so the recursive checkbox's visibility
            ' follows the path.
            tbPath.Text = value
        End Set
    End Property

    Public Property Recursive() As Boolean
        Get
            Return cbRecursive.Checked
        End Get
        Set(ByVal value As Boolean)
            cbRecursive.Checked = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub btnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFile.Click
        Dim Dialog As New OpenFileDialog
        Dialog.Filter = "Internet Explorer URL Files (*.url)|*.url"
        Dialog.InitialDirectory = FavoritesFolder()

        If Dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tbPath.Text = Dialog.FileName
        End If
    End Sub

    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        Dim Dialog As New FolderBrowserDialog
        Dialog.SelectedPath = FavoritesFolder()
        Dialog.ShowNewFolderButton = False
        Dialog.Description = "Select a folder containing Internet Explorer favorites"

        If Dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tbPath.Text = Dialog.SelectedPath
        End If
    End Sub

    Private Sub tbPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPath.TextChanged
        ' This runs on every edit, so a file path or a missing folder hides the option. Recursive
        ' still returns the hidden checkbox's state.
        cbRecursive.Visible = Directory.Exists(tbPath.Text)
    End Sub

End Class
End Namespace
