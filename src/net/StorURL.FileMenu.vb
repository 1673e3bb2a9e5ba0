Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region "Import, Export"
    Private Sub mnuImportWizard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportWizard.Click
        ' ImportBookmarks returns only after its modal dialogs have closed, so the reload below
        ' sees the finished import.
        ImportBookmarks()
        ' The workers write folders only, so the tree is read again once the wait dialog closes.
        LoadDatabase(UserName)
    End Sub

    ''' <summary>
    ''' Copies each subfolder of userpath into deststring as a category of its own, with one site
    ''' per .url file, and goes on into its subfolders.
    ''' </summary>
    Private Sub IEImportRecur(ByVal userpath As String, ByVal deststring As String)
        ' Only subfolders are walked here. The .url files directly in userpath are converted by
        ' DoImportIE and ImportIEFavorites before they call this.
        For Each folder As String In IO.Directory.GetDirectories(userpath)
            ' dest mirrors each folder level: Favorites\Work\Tools becomes deststring\Work\Tools
            ' over two levels of recursion.
            Dim dest As String = deststring & "\" & IO.Path.GetFileName(folder)
            If Not IO.Directory.Exists(dest) Then IO.Directory.CreateDirectory(dest)
            For Each curfile As String In IO.Directory.GetFiles(folder, "*.url")
                ' Progress is reported only while a worker is running. When ImportIEFavorites
                ' calls this on the window's thread, importbgw is Nothing or already finished, and
                ' the call is skipped.
                If importbgw IsNot Nothing AndAlso importbgw.IsBusy Then importbgw.ReportProgress(0, curfile)
                ' The site name is the file name without its extension. ReadINI gives "" for a
                ' missing URL or Description key, so such a site is written with an empty field.
                CreateFav(IO.Path.GetFileNameWithoutExtension(curfile), ReadINI("InternetShortcut", "URL", curfile), ReadINI("InternetShortcut", "Description", curfile), dest)
            Next
            IEImportRecur(folder, dest)
        Next
    End Sub

    ''' <summary>
    ''' Sends every site of the profile to StorURL Online in the rows ImportSUOnline reads: title,
    ''' URL, description ("[][]" for line breaks) and category, tab separated, one row a line.
    ''' </summary>
    Private Sub mnuExportSUOnline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportSUOnline.Click
        Dim suo As New SUOnline
        If suo.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim root As String = asp & "\Profiles\" & UserName
        Dim rows As New System.Text.StringBuilder
        Dim count As Integer = 0
        ' AllDirectories yields every category at any depth, but site files lying directly in root
        ' are not sent.
        For Each folder As String In IO.Directory.GetDirectories(root, "*", IO.SearchOption.AllDirectories)
            ' The category is the path below root with every separator turned into "\" and the
            ' outer ones trimmed: root\Work\Tools gives "Work\Tools".
            Dim category As String = folder.Substring(root.Length).Replace("/", "\").Trim("\"c)
            For Each site As String In IO.Directory.GetFiles(folder)
                Dim data As String() = ReadSite(site)
                ' Line breaks in the description become "[][]" so that each site stays on one row;
                ' ImportSUOnline turns "[][]" back into line breaks.
                rows.Append(data(0) & vbTab & data(1) & vbTab & data(2).Replace(vbCrLf, "[][]").Replace(vbLf, "[][]") & vbTab & category & vbLf)
                count += 1
            Next
        Next

        Dim postData As New Specialized.NameValueCollection
        postData.Add("username", suo.txtUsername.Text)
        postData.Add("password", suo.txtPassword.Text)
        postData.Add("fromdesktop", "requesting from the desktop app")
        postData.Add("bookmarks", rows.ToString)

        Dim webClient As New System.Net.WebClient()
        Dim responseText As String = System.Text.Encoding.ASCII.GetString(webClient.UploadValues("https://suonline.example/sync.php", postData))
        ' An answer starting with "ERR" is an error. Substring(4) drops those three letters and
        ' the character that follows them.
        If responseText.StartsWith("ERR") Then
            Dim dbr As DialogResult = MessageBox.Show("An error has occured. Information is as follows:" & vbNewLine & vbNewLine & responseText.Substring(4) & vbNewLine & vbNewLine & "Would you like to try again?", "Error synchronizing", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
            ' Yes reruns the whole handler, so the credentials are asked for again and the rows
            ' are rebuilt; each retry is a nested call.
            If dbr = Windows.Forms.DialogResult.Yes Then mnuExportSUOnline_Click(sender, e)
            Exit Sub
        End If
        MessageBox.Show(count & " sites have been sent to StorURL Online.", "Export complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

#Region "Backup/Restore"
    Private Sub mnuBackup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBackup.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "StorURL Backup (*.zip)|*.zip"
        ' The suggested name is the user name with forbidden characters replaced, a space, and
        ' today's date in year-month-day order.
        sfd.FileName = SafeFileName(UserName) & " " & Now.ToString("yyyy-MM-dd") & ".zip"
        If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim zip As New ICSharpCode.SharpZipLib.Zip.FastZip
            zip.CreateEmptyDirectories = True
            ' Passing True recurses into subfolders, and CreateEmptyDirectories keeps empty
            ' categories. Entries are stored relative to the profile folder, which is the folder
            ' mnuRestore extracts into.
            zip.CreateZip(sfd.FileName, asp & "\Profiles\" & UserName, True, Nothing)
        End If
        sfd.Dispose()
    End Sub

    Private Sub mnuRestore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRestore.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "StorURL Backup (*.zip)|*.zip"
        If ofd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The profile is emptied only once the backup is known to be a readable zip.
            Dim readable As Boolean = False
            Try
                Using backup As New ICSharpCode.SharpZipLib.Zip.ZipFile(ofd.FileName)
                    ' TestArchive(True) checks the data of every entry, not only the directory. A
                    ' ZipException thrown while opening the file leaves readable False.
                    readable = backup.TestArchive(True)
                End Using
            Catch ex As ICSharpCode.SharpZipLib.Zip.ZipException
            End Try
            If Not readable Then
                MessageBox.Show(ofd.FileName & " is not a readable StorURL backup, so nothing was restored.", "Restore failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ofd.Dispose()
                Exit Sub
            End If
            Dim path As String = asp & "\Profiles\" & UserName
            ' Everything inside the profile folder is deleted, so a restore replaces the
            ' categories rather than merging with them; the profile folder itself is kept.
            For Each folder As String In IO.Directory.GetDirectories(path)
                IO.Directory.Delete(folder, True)
            Next
            For Each f As String In IO.Directory.GetFiles(path)
                IO.File.Delete(f)
            Next
            Dim zip As New ICSharpCode.SharpZipLib.Zip.FastZip
            zip.CreateEmptyDirectories = True
            zip.ExtractZip(ofd.FileName, path, Nothing)
            ' The tree is reloaded so that it shows the restored categories.
            LoadDatabase(UserName)
        End If
        ofd.Dispose()
    End Sub
#End Region

#Region "Generate HTML"
    Private Sub mnuGenHTMLCur_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGenHTMLCur.Click, tvwPopUpGenHTML.Click
        If tvwMain.SelectedNode Is Nothing Then Exit Sub
        ' Only the selected folder is written, without its subcategories, under the node's text as
        ' heading.
        GenerateHTML(New String() {tvwMain.SelectedNode.Tag.ToString}, tvwMain.SelectedNode.Text, False)
    End Sub

    Private Sub mnuGenHTMLAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGenHTMLAll.Click
        ' Each top-level category is passed with nested set to True, so its subcategories follow
        ' it. Site files lying directly in the profile folder are not listed.
        GenerateHTML(IO.Directory.GetDirectories(asp & "\Profiles\" & UserName), UserName, True)
    End Sub

    ''' <summary>
    ''' Writes the categories as one table styled by the profile's style sheet, with the classes
    ''' Options lists: title, header, category, rowA/rowB, indent, url and description.
    ''' </summary>
    Private Sub GenerateHTML(ByVal folders As String(), ByVal name As String, ByVal nested As Boolean)
        Dim sfd As New SaveFileDialog
        sfd.Filter = "HTML Files (*.html)|*.html"
        sfd.FileName = SafeFileName(name) & ".html"
        If sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim html As New System.Text.StringBuilder
            ' The page title is HTML-encoded, but StyleSheet goes into the head exactly as the
            ' option holds it.
            html.Append("<html>" & lf & "<head>" & lf & "<title>StorURL - " & System.Net.WebUtility.HtmlEncode(name) & "</title>" & lf & StyleSheet & lf & "</head>" & lf & "<body>" & lf)
            html.Append("<h1 class='title'>" & System.Net.WebUtility.HtmlEncode(UserName) & "</h1>" & lf & "<table>" & lf)
            html.Append("<tr><th class='header'>Site Name</th><th class='header'>Description</th></tr>" & lf)
            For Each folder As String In folders
                ' In a nested listing each top folder is headed by its own folder name; otherwise
                ' the single category is headed by name.
                AppendCategoryHTML(html, folder, If(nested, IO.Path.GetFileName(folder), name), 0, nested)
            Next
            html.Append("</table>" & lf & "</body>" & lf & "</html>")
            IO.File.WriteAllText(sfd.FileName, html.ToString)
        End If
        sfd.Dispose()
    End Sub

    Private Sub AppendCategoryHTML(ByVal html As System.Text.StringBuilder, ByVal folder As String, ByVal category As String, ByVal depth As Integer, ByVal nested As Boolean)
        ' Adds one empty indent cell per level: depth 2 gives two cells before the heading.
        Dim indent As String = String.Concat(Enumerable.Repeat("<td class='indent'></td>", depth))
        html.Append("<tr>" & indent & "<th class='category' colspan='2'>" & System.Net.WebUtility.HtmlEncode(category) & "</th></tr>" & lf)
        Dim row As Integer = 0
        For Each site As String In IO.Directory.GetFiles(folder)
            Dim data As String() = ReadSite(site)
            ' Rows alternate rowA and rowB, restarting at rowA for each category, so three sites
            ' give A, B, A. Each site row carries one more indent cell than its heading.
            html.Append("<tr class='row" & If(row Mod 2 = 0, "A", "B") & "'>" & indent & "<td class='indent'></td>")
            html.Append("<td class='url'><a href='" & System.Net.WebUtility.HtmlEncode(data(1)) & "'>" & System.Net.WebUtility.HtmlEncode(data(0)) & "</a></td>")
            ' The text is encoded before line breaks become "<br>", so the inserted tags are not
            ' escaped.
            html.Append("<td class='description'>" & System.Net.WebUtility.HtmlEncode(data(2)).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>") & "</td></tr>" & lf)
            row += 1
        Next
        If nested Then
            For Each subfolder As String In IO.Directory.GetDirectories(folder)
                ' Subcategories come after the category's own sites, one level deeper.
                AppendCategoryHTML(html, subfolder, IO.Path.GetFileName(subfolder), depth + 1, True)
            Next
        End If
    End Sub
#End Region

    Private Sub mnuQuit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQuit.Click
        ' Options are written before the window closes.
        WriteOptions(UserName)
        Me.Close()
    End Sub

End Class
End Namespace
