Imports StorURL.net

''' <summary>
''' Drives the main form's tool menus end to end on a fresh profile: link scans against a local web
''' server, the e-mail dialog, the help page, an update check against a local service, and
''' registration through a proxy that refuses connections. Each test resets the profile with
''' TestProfile, writes site files, opens the form, and queues an answer for each modal dialog with
''' OnDialog before clicking the menu item that opens it. The timer behind OnDialog ticks inside the
''' dialog's own message loop. The tests share one profile and one settings store, so the assembly
''' runs them one at a time.
''' </summary>
Public Class ToolsTests
    ''' <summary>
    ''' A web server on 127.0.0.1 for the link scans: /ok answers 200, /slow answers 200 after a
    ''' second and a half, anything else 404. It keeps each request's path and user agent.
    ''' </summary>
    Private Class Sites
        Implements IDisposable
        ''' <summary>
        ''' Port 0 lets the system pick a free loopback port; the constructor reads the chosen port
        ''' back after Start to build Url.
        ''' </summary>
        Private ReadOnly Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ''' <summary>
        ''' Handles one connection at a time, so a request that arrives while /slow sleeps waits
        ''' behind it.
        ''' </summary>
        Private ReadOnly Worker As Threading.Thread
        ''' <summary>
        ''' One entry per request: the path, a space, then the user agent, or an empty string if no
        ''' User-Agent header came. A concurrent queue is used because the worker writes it while
        ''' the test thread reads it.
        ''' </summary>
        Public ReadOnly Seen As New Concurrent.ConcurrentQueue(Of String)
        Public ReadOnly Url As String

        Public Sub New()
            Listener.Start()
            ' Ends in a slash, so site files append a bare path such as "ok" to get the full
            ' address.
            Url = "http://127.0.0.1:" & CType(Listener.LocalEndpoint, Net.IPEndPoint).Port & "/"
            Worker = New Threading.Thread(Sub()
                                              ' Stop on the listener makes the blocked
                                              ' AcceptTcpClient throw, and the empty catch takes
                                              ' that as the end of the thread.
                                              Try
                                                  While True
                                                      ' Using disposes the client and the reader after
                                                      ' each answer, closing the connection; HTTP/1.0 with
                                                      ' Content-Length 0 tells the client the body is
                                                      ' empty.
                                                      Using c = Listener.AcceptTcpClient(), r As New StreamReader(c.GetStream())
                                                          ' The request line is method, path and version
                                                          ' separated by spaces, so element 1 of "GET /ok
                                                          ' HTTP/1.1" is "/ok".
                                                          Dim path As String = r.ReadLine().Split(" "c)(1)
                                                          Dim agent As String = ""
                                                          Dim line As String = r.ReadLine()
                                                          ' Headers end at the first blank line. ReadLine
                                                          ' returns Nothing at end of stream, and VB treats
                                                          ' Nothing as equal to "", so a dropped connection
                                                          ' also ends the loop.
                                                          While line <> ""
                                                              ' Substring(11) drops the 11 characters of
                                                              ' "User-Agent:", and Trim removes the space after
                                                              ' the colon.
                                                              If line.StartsWith("User-Agent:") Then agent = line.Substring(11).Trim
                                                              line = r.ReadLine()
                                                          End While
                                                          Seen.Enqueue(path & " " & agent)
                                                          ' The 1500 ms delay outlasts a 300 ms client timeout
                                                          ' but fits within 5000 ms; the scan-settings test
                                                          ' relies on both.
                                                          If path = "/slow" Then Threading.Thread.Sleep(1500)
                                                          ' Only /ok and /slow get 200; every other path, such
                                                          ' as /gone, gets 404.
                                                          Dim answer As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.0 " & If(path = "/ok" Or path = "/slow", "200 OK", "404 Not Found") & vbCrLf & "Content-Length: 0" & vbCrLf & vbCrLf)
                                                          c.GetStream().Write(answer, 0, answer.Length)
                                                      End Using
                                                  End While
                                              Catch ex As Exception
                                              End Try
                                          End Sub)
            Worker.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Listener.Stop()
            ' Waits up to five seconds for the worker to leave; a request still sleeping in /slow
            ' must finish first.
            Worker.Join(5000)
        End Sub
    End Class

    ''' <summary>
    ''' One sorted string per row in the form title=status/image index, with the status taken from
    ''' the third column, e.g. "C Good=OK/2". Sorting makes the asserts independent of the list's
    ''' order.
    ''' </summary>
    Private Shared Function Column(ByVal f As StorURL.net.StorURL) As String()
        Return f.lstMain.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(2).Text & "/" & i.ImageIndex).OrderBy(Function(s) s).ToArray
    End Function

    ''' <summary>
    ''' One malformed URL, one 404 and one 200 are checked in the list, the summary dialog, the
    ''' agent the server saw and scanlog.txt.
    ''' </summary>
    <Fact>
    Public Sub ScanAllMarksBadLinksLogsThemAndSumsThemUp()
        TestProfile.Reset()
        Using web As New Sites
            TestProfile.AddSiteFile("Links", "A Bad", "not a url")
            TestProfile.AddSiteFile("Links", "B Gone", web.Url & "gone")
            TestProfile.AddSiteFile("Links", "C Good", web.Url & "ok")
            Dim f = TestProfile.OpenForm()
            ' Set after OpenForm and before the scan; the agent keeps %v so the server log can
            ' show that it was replaced.
            PublicStuff.LogScans = True
            PublicStuff.UserAgent = "Checker %v"
            ' Selecting the category node puts its name into the scan menu item's text.
            f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Links")
            Assert.Equal("All links in Links", f.mnuScanAll.Text)
            Dim summary As String = ""
            ' Queued before the click, because the scan ends by showing BadLinkMsg modally; the
            ' handler copies its text and closes it so that PerformClick returns.
            TestProfile.OnDialog(Of BadLinkMsg)(Sub(d)
                                                    summary = d.lblMain.Text
                                                    d.Close()
                                                End Sub)
            f.mnuScanAll.PerformClick()
            ' Image index 3 marks the two failures and 2 the good site. "not a url" fails as
            ' Invalid URL, without the 404 that the server gives B Gone.
            Assert.Equal({"A Bad=Invalid URL/3", "B Gone=404 Not Found/3", "C Good=OK/2"}, Column(f))
            Assert.StartsWith("The category of sites has been scanned. 2 sites, which were not available", summary)
            ' The agent the server received starts with Checker and no longer holds %v.
            Assert.Contains(web.Seen, Function(s) s.StartsWith("/ok Checker ") And Not s.Contains("%v"))
            Assert.False(f.btnAbortScan.Visible)
            ' Log lines are status, a tab, then the title; the 404 is logged as NotFound, not as
            ' the list's "404 Not Found".
            Dim log As String = File.ReadAllText(Path.Combine(TestProfile.ProfilePath, "scanlog.txt"))
            Assert.Contains("OK" & vbTab & "C Good", log)
            Assert.Contains("NotFound" & vbTab & "B Gone", log)
            Assert.Contains("Invalid URL" & vbTab & "A Bad", log)
            f.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Covers the scan timeout, aborting a scan, skipping links already OK, and hiding successes.
    ''' </summary>
    <Fact>
    Public Sub ScanSettingsTimeoutRescanHideSuccessAndAbort()
        TestProfile.Reset()
        Using web As New Sites
            TestProfile.AddSiteFile("Links", "A Slow", web.Url & "slow")
            TestProfile.AddSiteFile("Links", "B Good", web.Url & "ok")
            TestProfile.AddSiteFile("Links", "C Gone", web.Url & "gone")
            Dim f = TestProfile.OpenForm()
            ' Ascending sort makes row 0 A Slow, the only site scanned first.
            f.lstMain.Sorting = SortOrder.Ascending
            f.tvwMain.SelectedNode = TestProfile.NodeByText(f.tvwMain.Nodes, "Links")
            ' 300 ms is below the server's 1500 ms delay on /slow, so this scan ends as Timed Out.
            PublicStuff.ScanTimeout = 300
            f.lstMain.Items(0).Selected = True
            f.mnuScanSelected.PerformClick()
            Assert.Equal("A Slow=Timed Out/3", Column(f)(0))

            ' Abort during the slow site leaves the others unscanned.
            PublicStuff.ScanTimeout = 5000
            ' Disposed at its first tick, so it fires once, about 100 ms into the scan while /slow
            ' is still pending. The toolbar's protected OnButtonClick is called by reflection with
            ' the abort button, as a click would.
            Dim tmr As New Timer With {.Interval = 100}
            AddHandler tmr.Tick, Sub()
                                     tmr.Dispose()
                                     GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ToolBar1, {New ToolBarButtonClickEventArgs(f.btnAbortScan)})
                                 End Sub
            tmr.Start()
            f.mnuScanAll.PerformClick()
            ' Only A Slow answered, within the 5000 ms timeout; B and C were never asked, so their
            ' status stays empty.
            Assert.Equal({"A Slow=OK/2", "B Good=/2", "C Gone=/2"}, Column(f))

            ' Good links are not asked again unless Rescan good links is on; Hide removes them.
            f.lstMain.Items(0).Remove()
            f.lstMain.Items(0).SubItems(2).Text = "OK"
            PublicStuff.HideSuccess = True
            TestProfile.OnDialog(Of BadLinkMsg)(Sub(d) d.Close())
            f.mnuScanAll.PerformClick()
            Assert.Equal({"B Good=OK/2", "C Gone=404 Not Found/3"}, Column(f))
            ' No request for /ok has been made so far: the abort came before B Good, and this scan
            ' skipped it.
            Assert.DoesNotContain(web.Seen, Function(s) s.StartsWith("/ok"))
            PublicStuff.RescanLinks = True
            TestProfile.OnDialog(Of BadLinkMsg)(Sub(d) d.Close())
            f.mnuScanAll.PerformClick()
            ' With RescanLinks on, B Good is asked again, answers OK and is hidden, leaving only
            ' the failure.
            Assert.Equal({"C Gone=404 Not Found/3"}, Column(f))
            f.Close()
        End Using
    End Sub

    ''' <summary>
    ''' The e-mail item stays disabled until a site is selected; the dialog is filled, previewed and
    ''' sent, and the following message carries the mailto link.
    ''' </summary>
    <Fact>
    Public Sub EmailLinkHandsTheMessageToTheMailProgram()
        TestProfile.Reset()
        TestProfile.AddSiteFile("Work", "Docs", "http://docs.example/")
        Dim f = TestProfile.OpenForm()
        Assert.False(f.mnuEmail.Enabled)
        f.lstMain.Items(0).Selected = True
        ' Setting Selected raises no click, so the handler is called directly to update the menus.
        f.lstMain_Click(f.lstMain, EventArgs.Empty)
        Assert.True(f.mnuEmail.Enabled And f.mnuEmail.Visible)
        Dim preview As String = ""
        ' Checking send to self is what the CC line in the preview and the trailing cc parameter
        ' are asserted on.
        TestProfile.OnDialog(Of EmailLink)(Sub(d)
                                               d.txtTo.Text = "ann@mail.example"
                                               d.chkSendToSelf.Checked = True
                                               d.cmdPreview.PerformClick()
                                               preview = d.txtPreview.Text
                                               d.cmdSend.PerformClick()
                                           End Sub)
        ' Mono starts no mail program for a mailto: link, and the message says so with the link.
        Dim said As String = ""
        AnswerMessage(DialogResult.OK, Sub(t) said = t)
        f.mnuEmail.PerformClick()
        Assert.Contains("CC: support@software-vendor.example", preview)
        ' Spaces in the subject are encoded as %20.
        Assert.Contains("mailto:ann@mail.example?subject=Check%20out%20this%20website", said)
        ' The site's URL is percent-encoded inside the link, so its colon and slashes appear as
        ' %3A and %2F.
        Assert.Contains("http%3A%2F%2Fdocs.example%2F", said)
        Assert.EndsWith("&cc=support@software-vendor.example", said)
        f.Close()
    End Sub

    ''' <summary>
    ''' Copies the help page from the program assembly's folder into Help under
    ''' Application.StartupPath, then expects Contents to show a window titled StorURL Help whose
    ''' first control is a WebBrowser.
    ''' </summary>
    <Fact>
    Public Sub HelpContentsShowsTheHelpPageShippedBesideTheProgram()
        TestProfile.Reset()
        ' CodeBase is a file URI; LocalPath turns it into a path whose folder holds the shipped
        ' Help folder.
        Dim shipped As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(StorURL.net.StorURL).Assembly.CodeBase).LocalPath), "Help", "index.html")
        Assert.True(File.Exists(shipped))
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Help"))
        ' Overwrite is on, so a rerun replaces the earlier copy.
        File.Copy(shipped, Path.Combine(Application.StartupPath, "Help", "index.html"), True)
        Dim f = TestProfile.OpenForm()
        Dim shown As Boolean = False
        OnForm(Function(x) x.Text = "StorURL Help", Sub(h)
                                                       shown = TypeOf h.Controls(0) Is WebBrowser
                                                       h.Close()
                                                   End Sub)
        f.mnuContents.PerformClick()
        Assert.True(shown)
        f.Close()
    End Sub

    ''' <summary>
    ''' versions.txt maps an application id to its latest version. The test rewrites the file to
    ''' give a newer version, the same version and an unknown id, then kills the service to test the
    ''' error case.
    ''' </summary>
    <Fact>
    Public Sub CheckForUpdatesShowsWhatTheServiceAnswers()
        TestProfile.Reset()
        Dim data As String = Path.Combine(Path.GetTempPath(), "vb-updates")
        Directory.CreateDirectory(data)
        ' Id 1 with a version far above the program's, so the check offers an update.
        File.WriteAllText(Path.Combine(data, "versions.txt"), "1 = 99.1.0.0" & vbLf)
        Dim stub = StartStub(data)
        Dim f = TestProfile.OpenForm()
        Dim said As New List(Of String)
        Try
            ' A newer version: UpdateInfo names it, and Update opens the download page.
            TestProfile.OnDialog(Of UpdateInfo)(Sub(d)
                                                    said.Add(d.Label1.Text)
                                                    ' Update leads to a message holding the download
                                                    ' address, which the next queued answer records as
                                                    ' said(1).
                                                    d.cmdUpdate.PerformClick()
                                                End Sub)
            AnswerMessage(DialogResult.OK, Sub(t) said.Add(t))
            f.mnuUpdates.PerformClick()
            Assert.StartsWith("Version 99.1.0.0 is available", said(0))
            Assert.Contains("http://www.software-vendor.example", said(1))

            ' The same version, from About's button; then an id the service does not know.
            File.WriteAllText(Path.Combine(data, "versions.txt"), "1 = " & GetType(StorURL.net.StorURL).Assembly.GetName().Version.ToString & vbLf)
            ' The message answer is queued from inside About, because the message shows only after
            ' cmdUpdate is clicked there; About is then closed so mnuAbout returns.
            TestProfile.OnDialog(Of About)(Sub(a)
                                               AnswerMessage(DialogResult.OK, Sub(t) said.Add(t))
                                               a.cmdUpdate.PerformClick()
                                               a.Close()
                                           End Sub)
            f.mnuAbout.PerformClick()
            Assert.StartsWith("Latest Version: You are running the latest version", said(2))
            ' Only id 7 is listed, so the lookup for id 1 fails and the message names the id.
            File.WriteAllText(Path.Combine(data, "versions.txt"), "7 = 1.0.0.0" & vbLf)
            AnswerMessage(DialogResult.OK, Sub(t) said.Add(t))
            f.mnuUpdates.PerformClick()
            Assert.Contains("Unknown application id: 1", said(3))
        Finally
            ' Killing the service in Finally means a failed assert does not leave it running.
            stub.Kill()
        End Try
        ' The service is down: the message says so.
        AnswerMessage(DialogResult.OK, Sub(t) said.Add(t))
        f.mnuUpdates.PerformClick()
        StopStub(stub)
        ' The error text names the failure twice: once in the outer message and once in the inner
        ' error.
        Assert.StartsWith("Unable to check for updates: Unable to check for updates, error was:", said(4))
        f.Close()
    End Sub

    ''' <summary>
    ''' The default proxy points at a loopback port that nothing listens on, so the registration
    ''' request fails and its error message is asserted.
    ''' </summary>
    <Fact>
    Public Sub RegisterThatCannotReachTheServiceSaysSo()
        TestProfile.Reset()
        ' Port 0 gives a free port; Stop releases it right after it is read, so connections to it
        ' are refused.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", CType(l.LocalEndpoint, Net.IPEndPoint).Port)
        l.Stop()
        Dim f = TestProfile.OpenForm()
        Dim said As String = ""
        TestProfile.OnDialog(Of Register)(Sub(r)
                                              r.txtEmail.Text = "ann@mail.example"
                                              ' Setting DialogResult closes the modal Register
                                              ' form as OK would, with the e-mail field filled.
                                              r.DialogResult = DialogResult.OK
                                          End Sub)
        AnswerMessage(DialogResult.OK, Sub(t) said = t)
        Try
            f.mnuRegister.PerformClick()
        Finally
            ' Cleared in Finally so that later requests in the test run do not go through the dead
            ' proxy.
            Net.WebRequest.DefaultWebProxy = Nothing
        End Try
        Assert.StartsWith("Error sending registration: The registration could not be sent:", said)
        f.Close()
    End Sub
End Class
