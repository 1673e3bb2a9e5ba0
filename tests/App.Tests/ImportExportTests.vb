Imports StorURL.net

''' <summary>
''' Answers Mono's file dialogs and starts the service stand-in (stubs/ServiceStub) as the programs'
''' proxy on a free port of 127.0.0.1, with its data in a folder the test fills.
''' </summary>
Public Module Services
    ''' <summary>Runs act on the first visible open form that pick accepts, once it shows.</summary>
    Public Sub OnForm(ByVal pick As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        ' The 50 ms WinForms Timer ticks on the UI thread inside whatever message loop is running,
        ' so the modal loop of a dialog shown later still delivers the ticks; that is why callers
        ' set up the answer before the command that shows the dialog.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 ' Only visible forms count, so a form still being built or
                                 ' already hidden is passed over until a later tick finds it
                                 ' shown.
                                 Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso pick(x))
                                 If d Is Nothing Then Return
                                 ' Disposing the timer before act runs stops further ticks, so act
                                 ' runs at most once even when act itself opens another modal loop
                                 ' in which a second tick would otherwise fire.
                                 tmr.Dispose()
                                 act(d)
                             End Sub
        ' If no form ever matches, the timer keeps polling every 50 ms for the rest of the run.
        tmr.Start()
    End Sub

    ''' <summary>Answers the next message box, handing its text to seen.</summary>
    Public Sub AnswerMessage(ByVal result As DialogResult, Optional ByVal seen As Action(Of String) = Nothing)
        ' The message box is matched by its type name and its text is read from the non-public
        ' field msgbox_text, so seen gets the caption, ": ", then the text; an "Operation failed"
        ' box thus yields "Operation failed: Could not find the Opera hotlist file. ...".
        OnForm(Function(x) x.GetType().Name = "MessageBoxForm", Sub(m)
                                                                   If seen IsNot Nothing Then seen(m.Text & ": " & m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m).ToString)
                                                                   ' Setting DialogResult on a modal form closes it and
                                                                   ' makes that value the result the showing code
                                                                   ' receives.
                                                                   m.DialogResult = result
                                                               End Sub)
    End Sub

    ''' <summary>
    ''' Answers the next open or save dialog alike by typing the given path into its name box and
    ''' pressing its accept button.
    ''' </summary>
    Public Sub AnswerFileDialog(ByVal file As String)
        OnForm(Function(x) x.GetType().Name = "DialogForm", Sub(d)
                                                               ' The exact-type test leaves out ComboBox subclasses
                                                               ' and the DropDown test leaves out list-only boxes,
                                                               ' so only the editable name box qualifies; First
                                                               ' throws if there is none.
                                                               d.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                                               ' AcceptButton is the dialog's confirming button, so
                                                               ' the dialog handles the typed name as it would for
                                                               ' a user.
                                                               CType(d.AcceptButton, Button).PerformClick()
                                                           End Sub)
    End Sub

    ''' <summary>
    ''' Starts ServiceStub.exe from the test assembly's folder under mono with the port and data
    ''' folder as arguments, then points every WebRequest at it; each call needs a matching
    ''' StopStub.
    ''' </summary>
    Public Function StartStub(ByVal dataFolder As String) As Process
        ' Port 0 makes the system choose a free loopback port; the listener is stopped at once
        ' only so that the stub can bind the port it learned.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        ' The exe path and the data folder are quoted so that paths with spaces stay single
        ' arguments; CodeBase is a URI, so it goes through Uri.LocalPath before being used as a
        ' path.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(New Uri(GetType(Services).Assembly.CodeBase).LocalPath), "ServiceStub.exe") & """ " & port & " """ & dataFolder & """")
        psi.UseShellExecute = False
        ' Redirected output lets StartStub wait for the stub's first line and lets a test read
        ' later what the stub wrote.
        psi.RedirectStandardOutput = True
        Dim p As Process = Process.Start(psi)
        ' Reading and discarding one line blocks until the stub has written it, so the proxy is
        ' set only after that point.
        p.StandardOutput.ReadLine()
        ' DefaultWebProxy applies to any WebRequest without its own proxy, so the program's
        ' requests, plain or https, are routed through the stub.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        Return p
    End Function

    ''' <summary>
    ''' Clears the proxy before stopping, so later requests do not go to a port nobody listens on.
    ''' </summary>
    Public Sub StopStub(ByVal p As Process)
        Net.WebRequest.DefaultWebProxy = Nothing
        ' A test may already have killed the process to read its output, and Kill on an exited
        ' process throws, hence the check.
        If Not p.HasExited Then p.Kill()
        p.Dispose()
    End Sub

    Public Function Lines(ByVal ParamArray parts() As String) As String
        ' Joins the parts with LF and appends one more, so Lines("a", "b") is "a" LF "b" LF, and a
        ' call with no parts gives a single LF.
        Return String.Join(vbLf, parts) & vbLf
    End Function
End Module

Public Class ImportExportTests
    ''' <summary>
    ''' Reads a site file by its path parts under the profile; the asserts read its first lines as
    ''' ":Title", ":URL", ":Description".
    ''' </summary>
    Private Shared Function Site(ByVal ParamArray parts() As String) As String()
        Return File.ReadAllLines(Path.Combine(TestProfile.ProfilePath, Path.Combine(parts)))
    End Function

    ''' <summary>
    ''' The Import answer is queued before the click because PerformClick returns only when the
    ''' import, with every dialog it shows, is over; pick selects the source radio button.
    ''' </summary>
    Private Shared Sub Wizard(ByVal f As StorURL.net.StorURL, ByVal pick As Func(Of Import, RadioButton))
        TestProfile.OnDialog(Of Import)(Sub(d)
                                            pick(d).Checked = True
                                            d.DialogResult = DialogResult.OK
                                        End Sub)
        f.mnuImportWizard.PerformClick()
    End Sub

    <Fact>
    Public Sub ImportWizardBringsInFavoritesFirefoxAndOperaBookmarks()
        TestProfile.Reset()
        ' XDG_CONFIG_HOME moves Mono's application data folder to this fresh temp folder, so the
        ' profiles the import reads are the ones written below.
        Dim appData As String = Path.Combine(Path.GetTempPath(), "vb-appdata")
        If Directory.Exists(appData) Then Directory.Delete(appData, True)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Dim ff As String = Path.Combine(appData, "Mozilla", "Firefox", "Profiles", "x.default")
        Directory.CreateDirectory(ff)
        ' One link has ADD_DATE and the other has not, both inside a "Tools" folder; the assert on
        ' One later expects that folder kept as "Previous Category: Tools".
        File.WriteAllText(Path.Combine(ff, "bookmarks.html"), Lines("<DL><p>", "<DT><H3>Tools</H3>", "<DL><p>", "<DT><A HREF=""http://one.example/"" ADD_DATE=""1"">One</A>", "<DT><A HREF=""http://two.example/"">Two</A>", "</DL><p>", "</DL>"))
        Dim opera As String = Path.Combine(appData, "Opera", "Opera", "profile")
        Directory.CreateDirectory(opera)
        ' Two hotlist entries separated by a blank line, the second without an ID line, so both
        ' layouts are read.
        File.WriteAllText(Path.Combine(opera, "opera6.adr"), Lines("Opera Hotlist version 2.0", "#URL", vbTab & "ID=1", vbTab & "NAME=Three", vbTab & "URL=http://three.example/", "", "#URL", vbTab & "NAME=Four", vbTab & "URL=http://four.example/"))
        ' Favorites sit under the real user profile; the "Sub" folder checks nesting, and the
        ' Finally block removes the whole folder again.
        Dim fav As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Favorites", "VB Import")
        Directory.CreateDirectory(Path.Combine(fav, "Sub"))
        File.WriteAllText(Path.Combine(fav, "Five.url"), Lines("[InternetShortcut]", "URL=http://five.example/"))
        File.WriteAllText(Path.Combine(fav, "Sub", "Six.url"), Lines("[InternetShortcut]", "URL=http://six.example/"))
        ' With two Firefox profiles the import asks which one, on the window's own thread.
        Directory.CreateDirectory(Path.Combine(appData, "Mozilla", "Firefox", "Profiles", "y.other"))
        ' Collects, for the profile chooser and later the file dialog, whether each was made on
        ' the main window's thread; both must be True.
        Dim onWindowThread As New List(Of Boolean)
        Dim f = TestProfile.OpenForm()
        Try
            Wizard(f, Function(d) d.optIE)
            ' Set up before the optFirefox import because the chooser appears during it, since two
            ' profile folders exist.
            OnForm(Function(x) x.Text = "Choose Your Profile", Sub(p)
                                                                  ' InvokeRequired is False only for a control owned
                                                                  ' by the calling thread, and the tick runs on the
                                                                  ' thread of the main form's message loop.
                                                                  onWindowThread.Add(Not p.InvokeRequired)
                                                                  ' x.default is the profile holding bookmarks.html;
                                                                  ' y.other is empty.
                                                                  p.Controls.OfType(Of ListBox).Single().SelectedItem = "x.default"
                                                                  p.DialogResult = DialogResult.OK
                                                              End Sub)
            Wizard(f, Function(d) d.optFirefox)
            Wizard(f, Function(d) d.optOpera)
            ' Each source lands in its own top category, and the favorites keep their folder
            ' nesting as VB Import and Sub.
            For Each category In {"IE Favorites", "VB Import", "Sub", "Firefox Imports", "Opera Imports"}
                Assert.NotNull(TestProfile.NodeByText(f.tvwMain.Nodes, category))
            Next
            ' Take(2) checks only the title and URL lines, leaving later lines of the site file
            ' free.
            Assert.Equal({":Six", ":http://six.example/"}, Site("IE Favorites", "VB Import", "Sub", "Six").Take(2))
            Assert.Equal({":Two", ":http://two.example/"}, Site("Firefox Imports", "Two").Take(2))
            Assert.Contains("Previous Category: Tools", Site("Firefox Imports", "One"))
            Assert.Equal({":Four", ":http://four.example/"}, Site("Opera Imports", "Four").Take(2))
            ' Every import must have closed its PleaseWait window by the time the click returns.
            Assert.False(Application.OpenForms.OfType(Of PleaseWait).Any())

            ' A hotlist that is not there: the import asks for it, and No imports nothing.
            Directory.Delete(Path.Combine(TestProfile.ProfilePath, "Opera Imports"), True)
            ' With the hotlist gone, the optOpera import cannot find its file and asks what to do.
            File.Delete(Path.Combine(opera, "opera6.adr"))
            Dim asked As String = ""
            AnswerMessage(DialogResult.No, Sub(t) asked = t)
            Wizard(f, Function(d) d.optOpera)
            Assert.StartsWith("Operation failed: Could not find the Opera hotlist file.", asked)
            ' GetFiles throws on a missing folder, so this also proves the import recreated Opera
            ' Imports before writing nothing into it.
            Assert.Empty(Directory.GetFiles(Path.Combine(TestProfile.ProfilePath, "Opera Imports")))

            ' Yes asks for the file, on the window's own thread.
            Dim moved As String = Path.Combine(appData, "moved.adr")
            ' The hotlist is written where the import does not look and without a header line, so
            ' it is read only via the file dialog.
            File.WriteAllText(moved, Lines("#URL", vbTab & "NAME=Seven", vbTab & "URL=http://seven.example/"))
            ' Three answers queue up in order of need: Yes to the question, then the file dialog
            ' it opens.
            AnswerMessage(DialogResult.Yes)
            ' This timer and the one from AnswerFileDialog both match the same file dialog; this
            ' one only records its thread and leaves the answer to the other.
            OnForm(Function(x) x.GetType().Name = "DialogForm", Sub(d) onWindowThread.Add(Not d.InvokeRequired))
            AnswerFileDialog(moved)
            Wizard(f, Function(d) d.optOpera)
            Assert.Equal({":Seven", ":http://seven.example/"}, Site("Opera Imports", "Seven").Take(2))
            ' Exactly two entries, the profile chooser and the file dialog, each made on the
            ' window's thread.
            Assert.Equal({True, True}, onWindowThread)

            ' An import that fails says so.
            Directory.Delete(Path.Combine(appData, "Mozilla"), True)
            ' With the Mozilla folder deleted there is no profile to read, so the optFirefox
            ' import fails and its message is answered with OK.
            AnswerMessage(DialogResult.OK, Sub(t) asked = t)
            Wizard(f, Function(d) d.optFirefox)
            Assert.StartsWith("Import failed: The bookmarks could not be imported:", asked)
        Finally
            ' Runs even after a failed assert, so the window closes and the favorites written into
            ' the user profile are removed.
            f.Close()
            Directory.Delete(fav, True)
        End Try
    End Sub

    <Fact>
    Public Sub ImportWizardReadsBothOldStorURLDatabases()
        TestProfile.Reset()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "vb-udb")
        Directory.CreateDirectory(dir)
        ' Three pipe-separated fields are title, URL and description; Epsilon has no description
        ' and its third line comes out as ":" alone.
        File.WriteAllText(Path.Combine(dir, "links.udb"), Lines("Alpha|http://alpha.example/|First", "Beta|http://beta.example/|Second", "Epsilon|http://epsilon.example/"))
        ' Lines are marked by "#", "+", "-" and "="; each site's last field names its category, so
        ' Gamma goes under Work and Delta under Work\Tools.
        File.WriteAllText(Path.Combine(dir, "sitedb.udb"), Lines("# StorURL 2", "+Work", "-Work\Tools|Work", "=Gamma|http://gamma.example/|Third|0|Work", "=Delta|http://delta.example/|Fourth|0|Work\Tools"))
        Dim f = TestProfile.OpenForm()
        For Each db In {"links.udb", "sitedb.udb"}
            ' The file dialog is answered before each wizard run because the optStorURL import
            ' asks which database to read.
            AnswerFileDialog(Path.Combine(dir, db))
            Wizard(f, Function(d) d.optStorURL)
        Next
        ' Sites from links.udb sit straight under StorURL Imports and keep their titles as file
        ' names.
        Assert.Equal({":Beta", ":http://beta.example/", ":Second"}, Site("StorURL Imports", "Beta"))
        Assert.Equal({":Epsilon", ":http://epsilon.example/", ":"}, Site("StorURL Imports", "Epsilon"))
        Assert.Equal({":Gamma", ":http://gamma.example/", ":Third"}, Site("StorURL Imports", "Work", "http___gamma_example_"))
        Assert.Equal(":Delta", Site("StorURL Imports", "Work", "Tools", "http___delta_example_")(0))
        Assert.NotNull(TestProfile.NodeByText(f.tvwMain.Nodes, "Tools"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportToStorURLOnlineThenImportBringsTheSitesBack()
        TestProfile.Reset()
        ' The accented description checks that non-ASCII text survives the trip to the service and
        ' back.
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuels à jour")
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        Dim data As String = Path.Combine(Path.GetTempPath(), "vb-stub")
        If Directory.Exists(data) Then Directory.Delete(data, True)
        Directory.CreateDirectory(data)
        ' The stub's data folder gets one account line, user and password separated by a tab.
        File.WriteAllText(Path.Combine(data, "accounts.txt"), Lines("ann" & vbTab & "pw"))
        Dim stub = StartStub(data)
        Dim f = TestProfile.OpenForm()
        Try
            ' Queues the answer to the SUOnline account dialog, so it is called again before each
            ' command that asks for the account.
            Dim account = Sub(user As String, password As String)
                              TestProfile.OnDialog(Of SUOnline)(Sub(d)
                                                                    d.txtUsername.Text = user
                                                                    d.txtPassword.Text = password
                                                                    d.DialogResult = DialogResult.OK
                                                                End Sub)
                          End Sub
            Dim said As String = ""
            account("ann", "wrong")
            ' The failure message is answered with No, and said must hold text about the wrong
            ' password.
            AnswerMessage(DialogResult.No, Sub(t) said = t)
            f.mnuExportSUOnline.PerformClick()
            Assert.Contains("wrong", said)
            ' No bookmarks file for ann may exist after the refused login.
            Assert.False(File.Exists(Path.Combine(data, "bookmarks", "ann.txt")))

            account("ann", "pw")
            AnswerMessage(DialogResult.OK, Sub(t) said = t)
            f.mnuExportSUOnline.PerformClick()
            ' Both site files of the profile must have been sent.
            Assert.Contains("2 sites", said)

            account("ann", "pw")
            Wizard(f, Function(d) d.optSUOnline)
            ' The online import puts the account's sites under SUOnline\ann, named by title.
            Dim docs = Site("SUOnline", "ann", "Docs")
            Assert.Equal({":Docs", ":http://docs.example/", ":Manuels à jour"}, docs.Take(3))
            ' The category a site had online is kept in its file as an "Online Category:" line,
            ' with subcategories as a backslash path.
            Assert.Contains("Online Category: Work", docs)
            Assert.Contains("Online Category: Work\Tools", Site("SUOnline", "ann", "Compiler"))
            Assert.NotNull(TestProfile.NodeByText(f.tvwMain.Nodes, "ann"))
            ' The account's password reaches the service only over TLS.
            stub.Kill()
            Dim served As String = stub.StandardOutput.ReadToEnd()
            Assert.Contains("POST https://suonline.example/sync.php", served)
            Assert.DoesNotContain("http://suonline.example", served)
        Finally
            f.Close()
            StopStub(stub)
        End Try
    End Sub

    <Fact>
    Public Sub BackupThenRestoreReplacesTheProfile()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Dim zip As String = Path.Combine(Path.GetTempPath(), "vb-backup.zip")
        ' An old zip is removed, so Exists afterwards proves this backup wrote the file.
        If File.Exists(zip) Then File.Delete(zip)
        Dim f = TestProfile.OpenForm()
        AnswerFileDialog(zip)
        f.mnuBackup.PerformClick()
        Assert.True(File.Exists(zip))

        ' Changing the profile after the backup (Work gone, News added) lets the asserts tell a
        ' replacing restore from a merging one.
        Directory.Delete(Path.Combine(TestProfile.ProfilePath, "Work"), True)
        TestProfile.AddSiteFile("News", "Paper", "http://paper.example/")
        AnswerFileDialog(zip)
        ' The restore must bring Work back and drop News, and the tree must hold exactly the
        ' restored categories.
        f.mnuRestore.PerformClick()
        Assert.Equal(":http://docs.example/", Site("Work", "Docs")(1))
        Assert.False(Directory.Exists(Path.Combine(TestProfile.ProfilePath, "News")))
        Assert.Equal({"Work"}, f.tvwMain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        f.Close()
    End Sub

    <Fact>
    Public Sub RestoreOfAFileThatIsNoReadableZipLeavesTheProfile()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Dim notZip As String = Path.Combine(Path.GetTempPath(), "vb-not-a.zip")
        Dim damaged As String = Path.Combine(Path.GetTempPath(), "vb-damaged.zip")
        File.WriteAllText(notZip, "not a zip")
        ' File.Delete does nothing when the file is missing, so no check is needed before the
        ' backup writes it.
        File.Delete(damaged)
        Dim f = TestProfile.OpenForm()
        AnswerFileDialog(damaged)
        f.mnuBackup.PerformClick()
        ' The first byte of the first entry's data, after its header, name and extra field.
        Dim bytes As Byte() = File.ReadAllBytes(damaged)
        ' A zip local header is 30 bytes, with the name length at offset 26 and the extra-field
        ' length at 28, both 2-byte little-endian; a 9-byte name with no extra field gives 30 + 9
        ' + 0 = 39.
        Dim at As Integer = 30 + BitConverter.ToUInt16(bytes, 26) + BitConverter.ToUInt16(bytes, 28)
        ' Inverting one data byte keeps the headers readable, so this file opens as a zip while
        ' its first entry's content is wrong.
        bytes(at) = bytes(at) Xor CByte(255)
        File.WriteAllBytes(damaged, bytes)
        For Each bad As String In {notZip, damaged}
            Dim seen As String = ""
            AnswerFileDialog(bad)
            AnswerMessage(DialogResult.OK, Sub(s) seen = s)
            f.mnuRestore.PerformClick()
            Assert.Contains("not a readable", seen)
            ' After each refused restore the site file must still hold its URL.
            Assert.Equal(":http://docs.example/", Site("Work", "Docs")(1))
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub GeneratesHtmlOfTheSelectedCategoryAndOfAll()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/", "Manuals")
        TestProfile.AddSiteFile("Work", "Wiki", "http://wiki.example/")
        TestProfile.AddSiteFile("Work\Tools", "Compiler", "http://cc.example/")
        Dim f = TestProfile.OpenForm()
        ' A custom style sheet is set, so the pages must embed exactly this text.
        PublicStuff.StyleSheet = "<style type='text/css'>.rowB { color: red; }</style>"
        ' tvwPopUpGenHTML works on this selected category; mnuGenHTMLAll works on every category.
        f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Work")
        Dim page As String = Path.Combine(Path.GetTempPath(), "vb-page.html")
        For Each item In {f.tvwPopUpGenHTML, f.mnuGenHTMLAll}
            ' The old page is removed so that each read sees only the output of the current item.
            If File.Exists(page) Then File.Delete(page)
            AnswerFileDialog(page)
            item.PerformClick()
            Dim html As String = File.ReadAllText(page)
            Assert.Contains(".rowB { color: red; }", html)
            Assert.Contains("<th class='category' colspan='2'>Work</th>", html)
            Assert.Contains("<tr class='rowB'><td class='indent'></td><td class='url'><a href='http://wiki.example/'>Wiki</a></td>", html)
            Assert.Contains("<td class='description'>Manuals</td>", html)
            ' The Tools subcategory header must appear in the page for every category and must not
            ' appear in the page for the selected category.
            Assert.Equal(item Is f.mnuGenHTMLAll, html.Contains("<tr><td class='indent'></td><th class='category' colspan='2'>Tools</th></tr>"))
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub QuitSavesTheOptionsAndCloses()
        TestProfile.Reset()
        Dim f = TestProfile.OpenForm()
        ' Changed in memory only, so the stored value can come from nothing but the save done on
        ' quit.
        PublicStuff.ScanTimeout = 2345
        f.mnuQuit.PerformClick()
        Assert.False(f.Visible)
        ' Options are read back from the StorURL settings under "<user>\General", with "" when the
        ' key is absent.
        Assert.Equal("2345", GetSetting("StorURL", Environment.UserName & "\General", "ScanTimeout", ""))
    End Sub
End Class
