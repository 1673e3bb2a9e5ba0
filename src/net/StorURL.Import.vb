Option Explicit On

Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region "Implementation"

#Region "Backgroundworkers, main loops and functions"
    ''' <summary>
    ''' Runs as the worker's DoWork, with the Favorites folder as its argument. Each .url file
    ''' directly in that folder becomes a site file in the "IE Favorites" category, and
    ''' IEImportRecur then copies the subfolders.
    ''' </summary>
    Private Sub DoImportIE(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim userpath As String = e.Argument.ToString() & "\"
        Dim deststring As String = asp & "\Profiles\" & UserName & "\IE Favorites\"
        Dim curfile As String
        ' ImportBookmarks creates this folder and its node before starting the worker, so this
        ' branch runs only if the folder is missing by then.
        If Not Directory.Exists(deststring) Then
            Directory.CreateDirectory(deststring)
            tvwMain.Nodes.Add("IE Favorites").Tag = deststring
        End If
        Dim favTitle As String
        Dim tempstring As String

        For Each curfile In Directory.GetFiles(userpath)

            ' The full path is reported; ImportWorkerReportProgress shows only the part after the
            ' last separator.
            importbgw.ReportProgress(0, curfile)
            If curfile.EndsWith(".url", StringComparison.OrdinalIgnoreCase) Then
                ' Mid is 1-based, so Mid(s, 1, n) keeps the first n characters. Here n is the
                ' 0-based index of the last ".", so the extension is dropped: "C:\Fav\News.url"
                ' gives "C:\Fav\News".
                tempstring = Mid(curfile, 1, curfile.LastIndexOf("."))
                ' LastIndexOfAny gives the 0-based index of the last separator. Adding 1 converts
                ' it to Mid's 1-based position, and adding 1 more skips the separator itself:
                ' "C:\Fav\News" gives "News".
                tempstring = Mid(tempstring, tempstring.LastIndexOfAny("\/".ToCharArray) + 2)
                favTitle = tempstring
                ' Dots become "_" only in the file name; favTitle keeps them for the title line.
                ' For example, "a.b.url" is stored as file "a_b" with the title "a.b".
                tempstring = tempstring.Replace(".", "_")
                Dim srFav As New StreamWriter(deststring & "\" & tempstring)
                srFav.WriteLine(":" & favTitle)
                srFav.WriteLine(":" & ReadINI("InternetShortcut", "URL", curfile))
                ' The blank line does not shift the fields, because ExportFolderToIE skips empty
                ' lines and reads the ":" lines in order as title, URL and description.
                srFav.WriteLine()
                srFav.WriteLine(":" & ReadINI("InternetShortcut", "Description", curfile))
                srFav.Close()
            End If
        Next
        ' Subfolders are copied only after the top-level shortcuts.
        IEImportRecur(userpath, deststring)
    End Sub

    Private Sub DoImportFF(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' The argument is the application data folder that ImportBookmarks passed.
        ImportFFFavorites(e.Argument.ToString)
    End Sub

    Private Sub DoImportOpera(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Takes no argument; ImportOperaFavorites locates the hotlist file itself.
        ImportOperaFavorites()
    End Sub

    ''' <summary>
    ''' Shared as the completion handler of the import worker and of the export worker in
    ''' mnuExportDB. It runs on the window's thread.
    ''' </summary>
    Private Sub ImportWorkerDone(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If wait IsNot Nothing Then
            ' The flag must be set before DialogResult, because setting DialogResult starts the
            ' close. While the flag is False, FormClosing in PleaseWait refuses any result other
            ' than Cancel.
            wait.iamsafetoclose = True
            ' OK makes ShowDialog return OK, so the caller does not call CancelAsync. Abort on
            ' error makes the caller call CancelAsync on a worker that has already finished.
            wait.DialogResult = If(e.Error Is Nothing, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.Abort)
        End If
        ' The message shown is that of the exception thrown by the worker's DoWork handler.
        If e.Error IsNot Nothing Then MessageBox.Show("The bookmarks could not be imported:" & vbNewLine & vbNewLine & e.Error.Message, "Import failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub ImportWorkerReportProgress(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        If wait IsNot Nothing Then
            Dim reportedFile As String = e.UserState.ToString
            ' Keeps the text after the last separator. A bare name with no separator stays whole,
            ' because LastIndexOfAny gives -1 and the start becomes 0.
            wait.Label2.Text = reportedFile.Substring(reportedFile.LastIndexOfAny("\/".ToCharArray) + 1)
            wait.Invalidate()
        End If
    End Sub
#End Region

#Region "Bookmark importing"

    ''' <summary>
    ''' Builds a new worker with the shared completion and progress handlers, and each checked
    ''' browser option adds its own DoWork handler and starts it. The two database options run
    ''' directly on this thread. Any other choice then waits in a PleaseWait dialog until
    ''' ImportWorkerDone closes it.
    ''' </summary>
    Private Sub ImportBookmarks()
        Dim frmImport As New Import
        Dim ires As DialogResult = frmImport.ShowDialog(Me)
        If ires = Windows.Forms.DialogResult.OK Then
            ' A new worker per import keeps handlers attached during earlier imports from firing
            ' again.
            importbgw = New System.ComponentModel.BackgroundWorker()
            importbgw.WorkerSupportsCancellation = True
            importbgw.WorkerReportsProgress = True
            AddHandler importbgw.RunWorkerCompleted, AddressOf ImportWorkerDone
            AddHandler importbgw.ProgressChanged, AddressOf ImportWorkerReportProgress
            ' The category folder and its tree node are created here, on the window's thread,
            ' before the worker starts.
            If frmImport.optIE.Checked Then
                Dim deststring As String = asp & "\Profiles\" & UserName & "\IE Favorites\"
                If Not Directory.Exists(deststring) Then
                    Directory.CreateDirectory(deststring)
                    tvwMain.Nodes.Add("IE Favorites").Tag = deststring
                End If
                Dim userpath As String = FavoritesFolder()
                AddHandler importbgw.DoWork, AddressOf DoImportIE
                ' The Favorites folder reaches DoImportIE as e.Argument.
                importbgw.RunWorkerAsync(userpath)
            End If

            If frmImport.optFirefox.Checked Then
                Dim deststring As String = asp & "\Profiles\" & UserName & "\Firefox Imports\"
                If Not Directory.Exists(deststring) Then
                    Directory.CreateDirectory(deststring)
                    Dim newtn As New TreeNode
                    newtn.Text = "Firefox Imports"
                    newtn.Tag = deststring
                    tvwMain.Nodes.Add(newtn)
                End If
                Dim userpath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                AddHandler importbgw.DoWork, AddressOf DoImportFF
                ' The application data folder reaches ImportFFFavorites, which appends the
                ' browser's profile path to it.
                importbgw.RunWorkerAsync(userpath)
            End If

            If frmImport.optOpera.Checked Then
                Dim deststring As String = asp & "\Profiles\" & UserName & "\Opera Imports\"
                If Not Directory.Exists(deststring) Then
                    Directory.CreateDirectory(deststring)
                    tvwMain.Nodes.Add("Opera Imports").Tag = deststring
                End If
                AddHandler importbgw.DoWork, AddressOf DoImportOpera
                importbgw.RunWorkerAsync()
            End If

            ' No DoWork handler is attached for these two choices, so they run here without the
            ' worker or the wait dialog.
            If frmImport.optStorURL.Checked Then
                ImportStorURL()
            ElseIf frmImport.optSUOnline.Checked Then
                ImportSUOnline()
            Else
                wait = New PleaseWait
                wait.lCaption.Text = "Importing bookmarks, this may take a few minutes."
                ' CancelAsync only sets the worker's cancellation flag; the dialog has already
                ' closed by the time it is called.
                If wait.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then importbgw.CancelAsync()
            End If


        End If
    End Sub

    ''' <summary>
    ''' Posts the account's credentials to the service and turns each reply row into a site. Each
    ''' row holds title, URL, description and online category, tab separated. All sites go into the
    ''' SUOnline\&lt;account name&gt; category.
    ''' </summary>
    Private Sub ImportSUOnline()
        Dim suo As New SUOnline

        Dim dr As DialogResult = suo.ShowDialog

        If dr = Windows.Forms.DialogResult.OK Then
            Dim postData As New Specialized.NameValueCollection
            postData.Add("username", suo.txtUsername.Text)
            postData.Add("password", suo.txtPassword.Text)
            postData.Add("fromdesktop", "requesting from the desktop app")

            Dim webClient As New System.Net.WebClient()
            Dim response As Byte() = webClient.UploadValues("https://suonline.example/sync.php", postData)
            ' The reply is decoded as UTF-8 before it is split into rows.
            Dim responseText As String = System.Text.Encoding.UTF8.GetString(response)

            ' An answer starting with "ERR" is an error; Substring(4) drops those letters and the
            ' character after them. Yes retries as a nested call.
            If responseText.StartsWith("ERR") Then
                Dim dbr As DialogResult = MessageBox.Show("An error has occured. Information is as follows:" & vbNewLine & vbNewLine & responseText.Substring(4) & vbNewLine & vbNewLine & "Would you like to try again?", "Error synchronizing", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                If dbr = Windows.Forms.DialogResult.Yes Then ImportSUOnline()
                Exit Sub
            End If

            Dim catNode As New TreeNode
            ' "nothing" marks the case where the SUOnline folder already existed, so catNode is
            ' never added to the tree. In that case the node added for a new account folder would
            ' not be visible, and the reload below rebuilds the tree instead.
            catNode.Text = "nothing"

            Dim path As String = asp & "\Profiles\" & UserName & "\SUOnline"
            If Not Directory.Exists(path) Then
                Directory.CreateDirectory(path)
                catNode.Text = "SUOnline"
                catNode.Tag = path
                tvwMain.Nodes.Add(catNode)
            End If

            If Not Directory.Exists(path & "\" & suo.txtUsername.Text) Then
                Directory.CreateDirectory(path & "\" & suo.txtUsername.Text)
                catNode.Nodes.Add(suo.txtUsername.Text).Tag = path & "\" & suo.txtUsername.Text
            End If

            ' Splitting on LF leaves an empty last element after the final LF, which the loop
            ' skips by stopping at rows.Length - 2.
            Dim rows As String() = responseText.Split(vbLf.ToCharArray())
            ' Maximum is the index of the last row processed, so the bar and the percentage reach
            ' their end on the last row. For example, 5 rows plus a trailing LF split into 6
            ' items, giving Maximum 4 and the percentages 0, 25, 50, 75 and 100.
            statusProgBar.Maximum = rows.Length - 2

            For i As Integer = 0 To rows.Length - 2
                statusProgBar.Value = i
                statusPercentage.Text = Math.Round((i / statusProgBar.Maximum) * 100, 0).ToString & "%"
                ss1.Refresh()
                Dim data As String() = rows(i).Split(vbTab.ToCharArray())
                ' "[][]" in the description turns back into line breaks, and the online category
                ' is appended after a blank line, since every site lands in the same folder.
                CreateFav(data(0), data(1), data(2).Replace("[][]", vbNewLine) & vbNewLine & vbNewLine & "Online Category: " & data(3), path & "\" & suo.txtUsername.Text)
            Next

            If catNode.Text = "nothing" Then LoadDatabase(UserName)
        End If
    End Sub

    ''' <summary>
    ''' Does the same conversion as DoImportIE, but on the calling thread and without reporting
    ''' progress; ImportSingle calls it with the folder the user chose.
    ''' </summary>
    Private Sub ImportIEFavorites(ByVal userpath As String)
        userpath = userpath & "\"

        Dim deststring As String = asp & "\Profiles\" & UserName & "\IE Favorites\"
        Dim curfile As String
        If Not Directory.Exists(deststring) Then
            Directory.CreateDirectory(deststring)
            tvwMain.Nodes.Add("IE Favorites").Tag = deststring
        End If
        Dim favTitle As String
        Dim tempstring As String

        For Each curfile In Directory.GetFiles(userpath)

            If curfile.EndsWith(".url", StringComparison.OrdinalIgnoreCase) Then
                ' The extension and folder are stripped from the name exactly as in DoImportIE.
                tempstring = Mid(curfile, 1, curfile.LastIndexOf("."))
                tempstring = Mid(tempstring, tempstring.LastIndexOfAny("\/".ToCharArray) + 2)
                favTitle = tempstring
                tempstring = tempstring.Replace(".", "_")
                Dim srFav As New StreamWriter(deststring & "\" & tempstring)
                srFav.WriteLine(":" & favTitle)
                srFav.WriteLine(":" & ReadINI("InternetShortcut", "URL", curfile))
                srFav.WriteLine()
                srFav.WriteLine(":" & ReadINI("InternetShortcut", "Description", curfile))
                srFav.Close()
            End If
        Next
        IEImportRecur(userpath, deststring)
    End Sub

    ''' <summary>
    ''' Finds the browser profile below the given folder, asking the user to choose when there are
    ''' several. It then reads that profile's bookmarks.html line by line and writes one site file
    ''' per link into "Firefox Imports", noting the heading the link was under.
    ''' </summary>
    Private Sub ImportFFFavorites(ByVal userpath As String)
        userpath = userpath & "\Mozilla\Firefox\Profiles\"
        ' With zero or one profile folder no choice is asked; the loop further down keeps the last
        ' folder found.
        If Directory.GetDirectories(userpath).Length > 1 Then
            Dim pform As New Form
            pform.Size = New Size(240, 160)
            pform.FormBorderStyle = FormBorderStyle.FixedDialog
            pform.MinimizeBox = False
            pform.MaximizeBox = False
            pform.StartPosition = FormStartPosition.CenterParent
            pform.Text = "Choose Your Profile"

            Dim btnOK As New Button
            btnOK.Text = "&OK"
            btnOK.DialogResult = Windows.Forms.DialogResult.OK
            ' OK sits at the bottom right of the client area, 5 pixels above the bottom edge, and
            ' Cancel sits 5 pixels to its left.
            btnOK.Location = New Point(pform.ClientRectangle.Right - btnOK.Width, pform.ClientRectangle.Bottom - btnOK.Height - 5)
            pform.Controls.Add(btnOK)

            Dim btnCancel As New Button
            btnCancel.Text = "&Cancel"
            btnCancel.DialogResult = Windows.Forms.DialogResult.Cancel
            btnCancel.Location = New Point(btnOK.Left - btnCancel.Width - 5, btnOK.Top)
            pform.Controls.Add(btnCancel)

            Dim lbProfiles As New ListBox
            lbProfiles.Dock = DockStyle.Top
            For Each profile As String In Directory.GetDirectories(userpath)
                lbProfiles.Items.Add(profile.Substring(profile.LastIndexOfAny("\/".ToCharArray) + 1))
            Next
            pform.Controls.Add(lbProfiles)

            ' This runs on the import worker, so the dialog is shown on the window's own thread.
            If CType(Invoke(New Func(Of DialogResult)(Function() pform.ShowDialog(Me))), DialogResult) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' A ListBox's Text is the text of the selected item, so this is the chosen profile
            ' folder's name.
            userpath = userpath & lbProfiles.Text & "\bookmarks.html"
            If Not File.Exists(userpath) Then
                MessageBox.Show("There are no bookmarks contained in that profile. Operation failed.", "Operation Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            ' Each pass overwrites userpath, leaving the last folder listed. With no profile
            ' folder at all, userpath stays the Profiles folder itself.
            For Each _userprofile As String In Directory.GetDirectories(userpath)
                userpath = _userprofile
            Next
            userpath = userpath & "\bookmarks.html"
        End If

        Dim deststring As String = asp & "\Profiles\" & UserName & "\Firefox Imports\"
        If Not Directory.Exists(deststring) Then
            Directory.CreateDirectory(deststring)
            Dim newtn As New TreeNode
            newtn.Text = "Firefox Imports"
            newtn.Tag = deststring
            tvwMain.Nodes.Add(newtn)
        End If

        'Open file for reading
        Dim srInit As New StreamReader(userpath)

        Dim currCategory As String = ""
        Dim curline As String

        ' Finally closes the reader even when parsing throws, for example on a heading line with
        ' no "<" after its ">".
        Try
        While srInit.Peek <> -1
            'Read the next line
            curline = srInit.ReadLine()
            'Trim the fat (whitespace) from the line
            curline = curline.Trim()

            'get rid of empty <dt>
            curline = curline.Replace("<DT>", "")
            curline = curline.Replace("<dt>", "")

            ' A heading's name is the text between the first ">" and the next "<": "<H3>Work</H3>"
            ' gives "Work".
            If curline.StartsWith("<H3") Or curline.StartsWith("<h3") Then
                'this is a category
                Dim tempstart As Integer = curline.IndexOf(">") + 1
                Dim tempend As Integer = curline.IndexOf("<", tempstart)
                currCategory = curline.Substring(tempstart, tempend - tempstart)
            End If

            ' After any closing list tag, links are labelled "Bookmarks" until the next heading,
            ' even when they sit inside an outer folder.
            If curline.StartsWith("</DL>") Or curline.StartsWith("</dl>") Then
                'end of category
                currCategory = "Bookmarks"
            End If

            ' The tag is found in a lower-cased copy of the line. Its positions are used on
            ' curline, since ToLower maps the text character for character.
            If Not curline.ToLower.IndexOf("<a href=") = -1 Then
                Dim favURL As String
                Dim favName As String

                ' Adding 9 skips the 8 characters of "<a href=" and the opening quote. In <a
                ' href="u">Name</a>, urlpos1 is 9 and urlpos2 is 10, giving "u". namepos1 is 12,
                ' one past the ">" at 11, and namepos2 is 16, giving "Name".
                Dim urlpos1 As Integer = curline.ToLower.IndexOf("<a href=") + 9
                Dim urlpos2 As Integer = curline.IndexOf(Chr(34), urlpos1)

                favURL = curline.Substring(urlpos1, urlpos2 - urlpos1)

                Dim namepos1 As Integer = curline.IndexOf(">", urlpos2) + 1
                Dim namepos2 As Integer = curline.IndexOf("<", namepos1)

                favName = curline.Substring(namepos1, namepos2 - namepos1)

                ' Only the file name is cleaned; the title line keeps the name as written.
                Dim favFileName As String = SafeFileName(favName)

                ' An existing file is left alone, so a later link with the same name in any
                ' heading is skipped. Names of 260 or more characters are skipped as well.
                If Not File.Exists(deststring & favFileName) And favFileName.Length < 260 Then
                    Dim srFav As New StreamWriter(deststring & favFileName)
                    srFav.WriteLine(":" & favName)
                    srFav.WriteLine(":" & favURL)
                    ' The text ends in vbCrLf, so WriteLine leaves an empty line after it.
                    ' ExportFolderToIE reads this third ":" line plus the rest of the file as the
                    ' description, which therefore includes the Previous Category line.
                    srFav.WriteLine(":Imported from Mozilla/Firefox" & vbCrLf)
                    srFav.WriteLine("Previous Category: " & currCategory)
                    srFav.Close()
                    srFav = Nothing
                End If
            End If
        End While
        Finally
        srInit.Close()
        End Try
        srInit = Nothing

    End Sub

    ''' <summary>
    ''' Looks for the hotlist in the program folder, then in application data, then asks the user.
    ''' In the file, "#URL" opens an entry whose tab-indented NAME= and URL= lines give the site,
    ''' and each entry becomes a site in the "Opera Imports" category with no subfolders.
    ''' </summary>
    Private Sub ImportOperaFavorites()
        Dim proffile As String = "C:\Program Files\Opera\profile\opera6.adr"
        If Not File.Exists(proffile) Then proffile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile\opera6.adr"
        If Not File.Exists(proffile) Then
            If MessageBox.Show("Could not find the Opera hotlist file. Do you want to manually specify the location?", "Operation failed", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Dim ofd As New OpenFileDialog
                ofd.Filter = "Opera Hotlist|*.adr"
                ofd.InitialDirectory = "C:\Program Files\Opera\profile"
                ' This runs on the import worker, so the dialog is shown on the window's own thread.
                If CType(Invoke(New Func(Of DialogResult)(Function() ofd.ShowDialog(Me))), DialogResult) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                proffile = ofd.FileName
            End If
        End If

        ' The user may pick a path that still does not exist, so the check is repeated.
        If Not File.Exists(proffile) Then
            MessageBox.Show("Still can't import the Opera Hotlist file. Giving up.", "Operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            Dim deststring As String = asp & "\Profiles\" & UserName & "\Opera Imports\"
            If Not Directory.Exists(deststring) Then
                Directory.CreateDirectory(deststring)
                tvwMain.Nodes.Add("Opera Imports").Tag = deststring
            End If

            Dim srInit As New StreamReader(proffile)

            Dim curline As String
            Dim curname As String = ""
            Dim cururl As String = ""
            Dim startinfav As Boolean = False
            Do While srInit.Peek <> -1
                curline = srInit.ReadLine()
                If curline.StartsWith("#URL") Then
                    startinfav = True
                End If
                If curline.StartsWith("" & vbTab & "NAME=") And startinfav = True Then
                    ' Substring(6) drops the tab and the five characters of "NAME=".
                    curname = curline.Substring(6)
                End If
                If curline.StartsWith("" & vbTab & "URL=") And startinfav = True Then
                    ' Substring(5) drops the tab and "URL=". The site is written at the URL line,
                    ' and startinfav stays False until the next "#URL", so later NAME or URL lines
                    ' in the same entry are ignored.
                    cururl = curline.Substring(5)
                    startinfav = False
                    CreateFav(curname, cururl, "no description.", deststring)
                End If
            Loop
            srInit.Close()
            srInit.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Writes a site file of three ":" lines: title, URL and description. It is named after the
    ''' title, or after the URL when the title is empty. The file is created with a StreamWriter on
    ''' the path, so an existing site of the same name is overwritten.
    ''' </summary>
    Private Sub CreateFav(ByVal favTitle As String, ByVal favUrl As String, ByVal favDesc As String, ByVal favLoc As String)
        If favTitle = "" Then favTitle = favUrl

        Dim tempstring As String = SafeFileName(favTitle)
        ' Forbidden characters become "_" first, then dots do: the title "a.b:c" gives the file
        ' name "a_b_c".
        tempstring = tempstring.Replace(".", "_")

        Dim srFav As New StreamWriter(favLoc & "\" & tempstring)
        srFav.WriteLine(":" & favTitle)
        srFav.WriteLine(":" & favUrl)
        srFav.WriteLine(":" & favDesc)
        srFav.Close()
        srFav.Dispose()
    End Sub

    Private Sub ImportStorURL()
        Dim ofd As New OpenFileDialog
        ofd.Filter = "StorURL Database Files (*.udb)|*.udb"
        ofd.Title = "Choose the database to import..."
        ofd.Multiselect = False
        Dim dr As DialogResult = ofd.ShowDialog(Me)
        If dr = Windows.Forms.DialogResult.OK Then
            ' Only a file named exactly sitedb.udb goes to ImportSU2DB; any other name, including
            ' the same name in other letter case, goes to ImportSU1DB.
            If IO.Path.GetFileName(ofd.FileName) = "sitedb.udb" Then
                ImportSU2DB(ofd.FileName)
            Else
                ImportSU1DB(ofd.FileName)
            End If
        End If

    End Sub


#End Region

#Region "Quicksearch"
#End Region

#Region "Load languages"

    Private Sub LoadFrench()

    End Sub

    Private Sub LoadGerman()

    End Sub

    ''' <summary>
    ''' Sets the same menu, column and tooltip texts as LoadEnglish. One difference: mnuScanAll gets
    ''' a fixed text here, while LoadEnglish appends the selected category's name.
    ''' </summary>
    Private Sub LoadSpanish()

        mnuFile.Text = "Archivo"
        mnuEdit.Text = "Corrija"
        mnuTools.Text = "Herramientas"
        mnuView.Text = "Visión"
        mnuHelp.Text = "Ayuda"

        mnuNew.Text = "Nuevo"
        mnuNewSite.Text = "Sitio"
        mnuNewMain.Text = "Categoría Principal"
        mnuNewSub.Text = "Categoría Secundaria"

        mnuImport.Text = "Importación..."
        mnuImpExp.Text = "Exportación"
        mnuExportIE.Text = "Exportación al Internet Explorer"
        mnuExportSUOnline.Text = "Exportación al StorURL Online"
        mnuGenHTML.Text = "Genere el HTML"
        mnuGenHTMLCur.Text = "Categoría Actual"
        mnuGenHTMLAll.Text = "Todas las Categorías"
        mnuBackupRestore.Text = "Reserva/Restore"
        mnuBackup.Text = "Base de datos Actual De reserva"
        mnuQuit.Text = "Parado"

        mnuProperties.Text = "Corrija Las Características"
        mnuDelete.Text = "Cancelación"
        mnuCopy.Text = "Copy"
        mnuPaste.Text = "Goma"
        mnuRenameCategory.Text = "Retitule La Categoría"
        mnuFind.Text = "Hallazgo..."
        mnuScan.Text = "Exploración"
        mnuScanSelected.Text = "Acoplamiento Seleccionado"
        mnuScanAll.Text = "Todos los acoplamientos en -"
        mnuLogViewer.Text = "Espectador Del Registro De la Exploración"
        mnuOptions.Text = "Opciones"

        mnuViewPreview.Text = "Inspección previo"
        mnuFloatingToolbar.Text = "Herramientas flotantes"
        mnuOnTop.Text = "Siempre en Tapa"
        mnuTransparency.Text = "Transparencia"
        mnuExpandAll.Text = "Amplíese"
        mnuCollapseAll.Text = "Derrumbamiento"

        mnuContents.Text = "Contenido"
        mnuAbout.Text = "Sombre StorURL"
        mnuRegister.Text = "Registro"
        mnuUpdates.Text = "Consiga Las Actualizaciones"

        ' This resets the quick-search box to its placeholder, so any search typed there is
        ' replaced.
        txtQuickSearch.Text = "<Búsqueda Rápida>"
        chName.Text = "Nombre Del Sitio"
        chURL.Text = "URL"
        chError.Text = "Mensaje de Error"
        lblInfo.Text = "Información del sitio"

        btnNew.ToolTipText = "Nuevo..."
        btnProperties.ToolTipText = "Características"
        btnOpenSite.ToolTipText = "Abra el Sitio"
        btnExport.ToolTipText = "Exportación al Internet Explorer"
        btnDelete.ToolTipText = "Cancelación"
        btnCopy.ToolTipText = "Sitio del Copy"
        btnPaste.ToolTipText = "Sitio de la Goma"
        btnBrowser.ToolTipText = "Ventana De la Inspección previo"

        mnuPNewsite.Text = "Sitio"
        mnuPNewCat.Text = "Categoría Principal"
        mnuPNewSub.Text = "Categoría Secundaria"

    End Sub

    Private Sub LoadEnglish()

        mnuFile.Text = "File"
        mnuEdit.Text = "Edit"
        mnuTools.Text = "Tools"
        mnuView.Text = "View"
        mnuHelp.Text = "Help"

        mnuNew.Text = "New"
        mnuNewSite.Text = "Site"
        mnuNewMain.Text = "Main Category"
        mnuNewSub.Text = "Sub Category"

        mnuImport.Text = "Import..."
        mnuImpExp.Text = "Export"
        mnuExportIE.Text = "Export to Internet Explorer"
        mnuExportSUOnline.Text = "Export to StorURL Online"
        mnuGenHTML.Text = "Generate HTML"
        mnuGenHTMLCur.Text = "Current Category"
        mnuGenHTMLAll.Text = "All Categories"
        mnuBackupRestore.Text = "Backup/Restore"
        mnuBackup.Text = "Backup Current Database"
        mnuQuit.Text = "Quit"

        mnuProperties.Text = "Edit Properties"
        mnuDelete.Text = "Delete"
        mnuCopy.Text = "Copy"
        mnuPaste.Text = "Paste"
        mnuRenameCategory.Text = "Rename Category"
        mnuFind.Text = "Find..."
        mnuScan.Text = "Scan Link"
        mnuScanSelected.Text = "Selected Link"
        ' "-" stands in the menu text when no category node is selected.
        Dim selectedCategory As String = "-"
        If tvwMain.SelectedNode Is Nothing Then
            selectedCategory = "-"
        Else
            selectedCategory = tvwMain.SelectedNode.Text
        End If
        mnuScanAll.Text = "All links in " & selectedCategory
        mnuLogViewer.Text = "Scan Log Viewer"
        mnuOptions.Text = "Options"

        mnuViewPreview.Text = "Preview Window"
        mnuFloatingToolbar.Text = "Floating Toolbar"
        mnuOnTop.Text = "Always on Top"
        mnuTransparency.Text = "Transparency"
        mnuExpandAll.Text = "Expand All"
        mnuCollapseAll.Text = "Contract All"

        mnuContents.Text = "Contents"
        mnuAbout.Text = "About StorURL"
        mnuRegister.Text = "Register"
        mnuUpdates.Text = "Check for Updates"

        txtQuickSearch.Text = "<Quick Search>"
        chName.Text = "Site Name"
        chURL.Text = "URL"
        chError.Text = "Error Message"
        lblInfo.Text = "Site Information"

        btnNew.ToolTipText = "New..."
        btnProperties.ToolTipText = "Properties"
        btnOpenSite.ToolTipText = "Open Site"
        btnExport.ToolTipText = "Export to Internet Explorer"
        btnDelete.ToolTipText = "Delete"
        btnCopy.ToolTipText = "Copy Site"
        btnPaste.ToolTipText = "Paste Site"
        btnBrowser.ToolTipText = "Preview Window"

        mnuPNewsite.Text = "Site"
        mnuPNewCat.Text = "Main Category"
        mnuPNewSub.Text = "Sub Category"

    End Sub

#End Region

#End Region

#Region "Event Handlers"
    Private Sub LanguageClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnglish.Click, mnuFrench.Click, mnuGerman.Click, mnuSpanish.Click
        Dim cmnu As MenuItem = DirectCast(sender, MenuItem)
        ' Language takes the menu text as it stands. A text matching none of the four cases below
        ' changes Language and no menu texts.
        Language = cmnu.Text
        Select Case cmnu.Text
            Case "English"
                LoadEnglish()
            Case "French"
                LoadFrench()
            Case "German"
                LoadGerman()
            Case "Spanish"
                LoadSpanish()
        End Select
    End Sub

    Private Sub txtQuickSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQuickSearch.KeyDown

        If e.KeyCode = Keys.Enter Then
            'Submit search
            QuickSearch(txtQuickSearch.Text)
            ' SuppressKeyPress keeps the Enter key from reaching the text box after the search has
            ' run.
            e.SuppressKeyPress = True
        End If

        If e.KeyCode = Keys.Escape Then
            ' Escape restores the full listing of the current category by rerunning the selection
            ' handler, as btnQSClear does, but leaves the search text in place.
            tvwMain_AfterSelect(tvwMain, New TreeViewEventArgs(tvwMain.SelectedNode))
            e.SuppressKeyPress = True
        End If


    End Sub

    Private Sub mnuCopyURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyURL.Click
        ' In Visual Basic, comparing a string with Nothing treats Nothing as "", so an empty label
        ' copies nothing.
        If lblInfoURL.Text <> Nothing Then
            ' The clipboard is cleared before the URL is put on it.
            Clipboard.Clear()
            Clipboard.SetText(lblInfoURL.Text)
        End If
    End Sub

    Private Sub lstMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMain.KeyDown
        ' Only key presses made while the list has focus set these flags here; StorURL_KeyUp is
        ' what clears them.
        If e.KeyCode = Keys.ControlKey Then controlKeyDown = True
        If e.KeyCode = Keys.ShiftKey Then shiftKeyDown = True
    End Sub

    ''' <summary>
    ''' Ctrl and Shift are tracked as flags that are True while the key is held: KeyDown sets them
    ''' and StorURL_KeyUp clears them.
    ''' </summary>
    Private Sub StorURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.ControlKey
                controlKeyDown = True
            Case Keys.ShiftKey
                shiftKeyDown = True
        End Select
    End Sub

    Private Sub StorURL_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.ControlKey
                controlKeyDown = False
            Case Keys.ShiftKey
                shiftKeyDown = False
        End Select
    End Sub

    ''' <summary>
    ''' Warns that the export only adds and updates shortcuts, and optionally opens the Favorites
    ''' folder first. It then runs ExportFolderToIE on a new worker behind a PleaseWait dialog,
    ''' using the same completion and progress handlers as the import.
    ''' </summary>
    Private Sub mnuExportDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportDB.Click
        If MessageBox.Show("StorURL does not remove items from your current Internet Explorer favorites, it only adds new ones and updates existing ones. If you have moved favorites around in StorURL and you are re-exporting to Internet Explorer, you might want to delete your current IE favorites, or move them to a different location." & Environment.NewLine & Environment.NewLine & "Would you like to open the Favorites folder now so you can manually move or delete them?", "User action required", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim psi As New ProcessStartInfo
            psi.Arguments = FavoritesFolder()
            psi.FileName = "explorer.exe"
            ' Process.Start returns without waiting for the folder window, so the second message
            ' box holds the export until the user is ready.
            Process.Start(psi)
            If MessageBox.Show("Click OK when you are ready to initialize the export. Click cancel if you changed your mind.", "User action required", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If

        exportbgw = New System.ComponentModel.BackgroundWorker()
        exportbgw.WorkerSupportsCancellation = True
        exportbgw.WorkerReportsProgress = True
        AddHandler exportbgw.RunWorkerCompleted, AddressOf ImportWorkerDone
        AddHandler exportbgw.ProgressChanged, AddressOf ImportWorkerReportProgress
        AddHandler exportbgw.DoWork, AddressOf DoIEExport
        ' The worker starts before wait is assigned. Its progress and completion events are posted
        ' to this thread and are handled once ShowDialog begins pumping messages.
        exportbgw.RunWorkerAsync()

        wait = New PleaseWait
        wait.lCaption.Text = "Exporting bookmarks, this may take a few minutes."
        If wait.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then exportbgw.CancelAsync()
    End Sub

    Private Sub DoIEExport(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Both arguments are the profile folder, so ExportFolderToIE treats it as the start folder
        ' and exports only the sites inside its categories.
        ExportFolderToIE(asp & "\Profiles\" & UserName, asp & "\Profiles\" & UserName)
    End Sub

#End Region

End Class


End Namespace
