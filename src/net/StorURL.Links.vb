Imports System.IO
Imports System.Net
Imports System.Threading
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Text.UnicodeEncoding
Imports System.Security.Cryptography
Imports StorURL.net
Imports System.Text.RegularExpressions

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds part of the main form's link handling, and the fields here are shared with the rest of
    ''' the class. CheckURL probes a bookmark with an HTTP HEAD request and turns the outcome into a
    ''' readable status string, optionally appending a line to a per-user scan log. The URL
    ''' currently shown in lblInfoURL is the single source for previewing, the popup menu and
    ''' OpenURL, which launches either the shell default or a configured browser executable. The
    ''' options handler copies settings such as browser paths, LogScans, ScanTimeout and UserAgent
    ''' into a dialog and back; CheckURL and OpenURL later read them, and Encrypt hashes the
    ''' password before it is stored.
    ''' </summary>
    Private FindDialog As Find

    ''' <summary>
    ''' Each node's Tag holds a category path; NewFindDialog passes the selected node's path so the
    ''' search can be limited to that category.
    ''' </summary>
    Friend WithEvents tvwMain As System.Windows.Forms.TreeView

    ''' <summary>
    ''' Returns the response status name on success (for example "OK" for 200), a formatted code
    ''' such as "404 Not Found" for HTTP errors, or one of "Invalid URL", "Timed Out", "No
    ''' Response", "Unknown Response" and "General Error". Each outcome is also logged when a log
    ''' file is open.
    ''' </summary>
    Private Function CheckURL(ByVal url As String, ByVal sitetitle As String) As String

        Dim myHttpWebRequest As HttpWebRequest
        Dim myWebRequest As WebRequest
        Dim myHttpWebResponse As HttpWebResponse
        Dim LogFile As StreamWriter = Nothing

        ' The log is opened in append mode. If opening fails, LogFile stays Nothing, so every
        ' later write and close is skipped and the scan continues unlogged.
        If LogScans Then
            Try
                LogFile = New StreamWriter(asp & "\Profiles\" & UserName & "\scanlog.txt", True)
            Catch MyEx As Exception
                MessageBox.Show("The following error occured. Logging will not take place for " & _
                                "this scan." & Environment.NewLine & Environment.NewLine & MyEx.Message, _
                                "Error opening the scan log file", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If
            url = url.Replace("\", "/")

            If Not IsValidUrl(url) Then
                ' This exit happens before the Try, so the Finally below does not run; the log
                ' file has to be closed here.
                CheckURL = "Invalid URL"
                If LogFile IsNot Nothing Then LogFile.WriteLine(Now.ToString & vbTab & "Invalid URL" & vbTab & sitetitle & vbTab & url) : LogFile.Close()
                Exit Function
            End If

            Try

                myWebRequest = WebRequest.Create(url)

                myHttpWebRequest = CType(myWebRequest, HttpWebRequest)

                ' HEAD asks only for headers, so a link can be checked without downloading the
                ' page body.
                myHttpWebRequest.Method = "HEAD"
                ' HttpWebRequest.Timeout is in milliseconds, so ScanTimeout is taken as
                ' milliseconds.
                myHttpWebRequest.Timeout = ScanTimeout
                ' "%v" in the configured agent string is a placeholder for the application
                ' version.
                myHttpWebRequest.UserAgent = UserAgent.Replace("%v", Application.ProductVersion)

                myHttpWebResponse = CType(myHttpWebRequest.GetResponse(), HttpWebResponse)
                If LogScans Then
                If logfile IsNot Nothing Then
                logfile.WriteLine(Now.ToString & vbTab & myHttpWebResponse.StatusCode.ToString & vbTab & sitetitle & vbTab & url)
                End If
            End If
                CheckURL = myHttpWebResponse.StatusCode.ToString

            Catch iWebException As WebException
                ' A timeout is detected by the exception's message text containing "timed out",
                ' not by its Status property.
                If iWebException.Message.Contains("timed out") Then 'timeout
                    If LogScans Then
                    If logfile IsNot Nothing Then
                    logfile.WriteLine(Now.ToString & vbTab & "Timed Out" & vbTab & sitetitle & vbTab & url)
                    End If
                End If
                    CheckURL = "Timed Out"
                    Exit Function
                End If

                ' GetResponse throws for error status codes such as 404, but the server's reply is
                ' still carried on the exception. A Nothing response means no HTTP reply arrived
                ' at all, for example a DNS or connection failure.
                myHttpWebResponse = CType(iWebException.Response, HttpWebResponse)

                If myHttpWebResponse Is Nothing Then
                    If LogScans Then
                    If logfile IsNot Nothing Then
                    logfile.WriteLine(Now.ToString & vbTab & "No Response" & vbTab & sitetitle & vbTab & url)
                    End If
                End If
                    CheckURL = "No Response"
                    Exit Function
                End If

                ' Unlike the other branches, this write is not guarded by LogScans. It relies on
                ' LogFile being Nothing whenever logging is off.
                If LogFile IsNot Nothing Then LogFile.WriteLine(Now.ToString & vbTab & myHttpWebResponse.StatusCode.ToString & vbTab & sitetitle & vbTab & url)
                ' Matches on the enum name rather than the number, e.g. HttpStatusCode.NotFound
                ' gives "NotFound", which maps to "404 Not Found".
                Select Case myHttpWebResponse.StatusCode.ToString
                    Case "NoContent" ' 204 No Content 
                        CheckURL = "204 No Content"
                        Exit Function
                    Case "Moved" ' 301 Moved 
                        CheckURL = "301 Moved"
                        Exit Function
                    Case "MovedPermanently" ' 301 Moved Permanently 
                        CheckURL = "301 Moved Permanently"
                        Exit Function
                    Case "NotModified" ' 304 Not Modified 
                        CheckURL = "304 Not Modified"
                        Exit Function
                    Case "TemporaryRedirect" '307 Temporary Redirect 
                        CheckURL = "307 Temporary Redirect"
                        Exit Function
                    Case "BadRequest" ' 400 Bad Request 
                        CheckURL = "400 Bad Request"
                        Exit Function
                    Case "Unauthorized" '401 Unauthorized 
                        CheckURL = "401 Unauthorized"
                        Exit Function
                    Case "Forbidden" ' 403 Forbidden 
                        CheckURL = "403 Forbidden"
                        Exit Function
                    Case "NotFound" ' 404 Not Found 
                        CheckURL = "404 Not Found"
                        Exit Function
                    Case "MethodNotAllowed" ' 405 Method Not Allowed 
                        CheckURL = "405 Method Not Allowed"
                        Exit Function
                    Case "NotAcceptable" ' 406 Not Acceptable 
                        CheckURL = "406 Not Acceptable"
                        Exit Function
                    Case "RequestTimeout" ' 408 Request Timeout 
                        CheckURL = "408 Request Timeout"
                        Exit Function
                    Case "Conflict" ' 409 Conflict 
                        CheckURL = "409 Conflict"
                        Exit Function
                    Case "Gone" ' 410 Gone 
                        CheckURL = "410 Gone"
                        Exit Function
                    Case "InternalServerError" ' 500 Internal Server Error 
                        CheckURL = "500 Internal Server Error"
                        Exit Function
                    Case "NotImplemented" ' 501 Not Implemented 
                        CheckURL = "501 Not Implemented"
                        Exit Function
                    Case "BadGateway" ' 502 Bad Gateway 
                        CheckURL = "502 Bad Gateway"
                        Exit Function
                    Case "GatewayTimeout" ' 504 Gateway Timeout 
                        CheckURL = "504 Gateway Timeout"
                        Exit Function
                    Case "HttpVersionNotSupported" ' 505 HTTP Version Not Supported 
                        CheckURL = "505 HTTP Version Not Supported"
                        Exit Function
                    ' Any status not listed, such as 503 ServiceUnavailable, collapses to "Unknown
                    ' Response".
                    Case Else
                        CheckURL = "Unknown Response"
                        Exit Function
                End Select

            Catch iUriFormatException As UriFormatException
                If LogScans Then
                If LogFile IsNot Nothing Then
                LogFile.WriteLine(Now.ToString & vbTab & "Invalid URL" & vbTab & sitetitle & vbTab & url)
                End If
            End If
                CheckURL = "Invalid URL"
            Exit Function

            Catch ex As Exception
                If LogScans Then
                If LogFile IsNot Nothing Then
                LogFile.WriteLine(Now.ToString & vbTab & "General Error" & vbTab & sitetitle & vbTab & url)
                End If
            End If
                CheckURL = "General Error"
            Exit Function

            Finally
                ' Finally also runs after each Exit Function inside the Try and its Catch blocks,
                ' so the response and log file are released on every path that reached the Try.
                If myHttpWebResponse IsNot Nothing Then myHttpWebResponse.Close()
                If LogScans And LogFile IsNot Nothing Then
                logfile.Close()
                logfile.Dispose()
            End If
        End Try
    End Function

    Public Function IsValidUrl(ByVal url As String) As Boolean

        Return Regex.IsMatch(url, "^(http|ftp|https)://[\w-]+(\.[\w-]+)*(:\d+)?([/?#].*)?$")

    End Function

    Private Sub mnuFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFind.Click
        NewFindDialog()
    End Sub


    Private Sub NewFindDialog()
        ' The dialog is built from the size remembered from its last use, which is saved back when
        ' it closes.
        FindDialog = New Find(searchWindowWidth, searchWindowHeight)
        If tvwMain.SelectedNode IsNot Nothing Then FindDialog.selectedPath = tvwMain.SelectedNode.Tag.ToString
        ' The "selected category" option is only usable when a tree node supplied a path.
        FindDialog.chkSelectedCat.Enabled = FindDialog.selectedPath IsNot Nothing
        ' Starts at a fixed compact height of 132 with that height as the minimum, while keeping
        ' the width passed to the constructor.
        FindDialog.MinimumSize = New Size(FindDialog.Width, 132)
        FindDialog.Height = 132
        ' A Yes result means a search result was chosen; the first selected item's Tag is shown.
        ' The code assumes at least one item is selected at that point.
        If FindDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
            Dim lviSearch As ListViewItem = FindDialog.lstResults.SelectedItems(0)
            MessageBox.Show(lviSearch.Tag.ToString)
        End If
        searchWindowHeight = FindDialog.Height
        searchWindowWidth = FindDialog.Width
    End Sub

    Private Sub lblInfoURL_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblInfoURL.MouseDown
        ' In VB, comparing a String to Nothing is also true for an empty string, so a blank label
        ' ignores clicks.
        If lblInfoURL.Text = Nothing Then
            Exit Sub
        End If
        ' A right click opens the popup at the click point relative to the label. A left click
        ' previews in the embedded browser when its panel is visible, otherwise it opens the
        ' default browser.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuPopUp.Show(lblInfoURL, New Point(e.X, e.Y))
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            If (panBrowser.Visible) Then
                wbPreview.Url = New Uri(lblInfoURL.Text)
            Else
                OpenURL(BrowserTypes.DefaultBrowser)
                Exit Sub
            End If
        End If

    End Sub

    Private Sub mnuOpenDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenDefault.Click
        ' With only FileName set, the URL is passed to the shell, which opens it with whatever
        ' handler is associated with it.
        Dim si As New ProcessStartInfo
        si.FileName = lblInfoURL.Text
        Process.Start(si)
    End Sub

    ''' <summary>
    ''' The URL is first set as the argument to a browser executable. For DefaultBrowser it becomes
    ''' the file to open instead, and the arguments are cleared.
    ''' </summary>
    Private Sub OpenURL(ByVal WhatBrowser As BrowserTypes)
        Dim startInfo As New ProcessStartInfo
        startInfo.Arguments = lblInfoURL.Text

        Select Case WhatBrowser
            Case BrowserTypes.DefaultBrowser
                startInfo.FileName = lblInfoURL.Text
                startInfo.Arguments = ""
            Case BrowserTypes.InternetExplorer
                startInfo.FileName = IEPath
            Case BrowserTypes.Firefox
                startInfo.FileName = FFPath
            Case BrowserTypes.Mozilla
                startInfo.FileName = MozPath
            Case BrowserTypes.Opera
                startInfo.FileName = OpPath
            Case BrowserTypes.Other
                startInfo.FileName = OtherPath
        End Select

        ' Configured browser paths are checked with File.Exists before launching, so a wrong path
        ' gives a warning naming the file instead of an exception.
        If WhatBrowser <> BrowserTypes.DefaultBrowser Then
            If File.Exists(startInfo.FileName) Then
                System.Diagnostics.Process.Start(startInfo)
            Else
                MessageBox.Show("The browser was not found. Check to see if your browser is in the right place." & vbCrLf & vbCrLf & "Missing File: " & vbCrLf & startInfo.FileName, "Error opening browser", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            ' The default-browser path launches the trimmed URL directly rather than using
            ' startInfo, and does nothing if the label is empty.
            If (lblInfoURL.Text.Length) > 0 Then
                System.Diagnostics.Process.Start(lblInfoURL.Text.Trim())
            End If

        End If
        startInfo = Nothing
    End Sub

    ''' <summary>
    ''' Each browser handler is wired to two menu items, so both menus share the same OpenURL logic.
    ''' </summary>
    Private Sub mnuIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIE.Click, mnuIE2.Click
        OpenURL(BrowserTypes.InternetExplorer)
    End Sub

    Private Sub mnuMoz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMoz.Click, mnuMoz2.Click
        OpenURL(BrowserTypes.Mozilla)
    End Sub

    Private Sub mnuFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFF.Click, mnuFF2.Click
        OpenURL(BrowserTypes.Firefox)
    End Sub

    Private Sub mnuOpera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpera.Click, mnuOpera2.Click
        OpenURL(BrowserTypes.Opera)
    End Sub

    Private Sub mnuOther_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOther.Click, mnuOther2.Click
        OpenURL(BrowserTypes.Other)
    End Sub

    Private Sub TransClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrans100.Click, mnuTrans80.Click, mnuTrans60.Click, mnuTrans40.Click, mnuTrans20.Click
        ' Unchecks every sibling item so only the clicked level stays checked, giving radio-button
        ' behaviour.
        For Each menu As MenuItem In CType(sender, MenuItem).Parent.MenuItems
            menu.Checked = False
        Next
        ' Val reads the leading number from the caption, e.g. "80%" gives 80 and an opacity of
        ' 0.8.
        Me.Opacity = Val(CType(sender, MenuItem).Text) / 100
        CType(sender, MenuItem).Checked = True
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        Dim optionsForm As Options = New Options
        optionsForm.lstIndex.SelectedIndex = 0
        optionsForm.txtCSS.Text = StyleSheet
        optionsForm.txtIEPath.Text = IEPath
        optionsForm.txtFFPath.Text = FFPath
        optionsForm.txtMozPath.Text = MozPath
        optionsForm.txtOpPath.Text = OpPath
        optionsForm.txtOtherPath.Text = OtherPath
        optionsForm.txtPassword.Text = Password
        optionsForm.chkPassword.Checked = PasswordProtect
        optionsForm.lblQSResBG.BackColor = QSBackColor
        optionsForm.lblQSResFG.BackColor = QSForeColor
        optionsForm.chkMinToTray.Checked = MinimizeToTray
        optionsForm.cboTransparency.Text = CStr(DefaultTransparency * 100) & "%"
        optionsForm.chkLogLinkScans.Checked = LogScans
        optionsForm.TopMost = KeepOnTop
        optionsForm.chkLargeFonts.Checked = UseLargeFonts
        optionsForm.lblLanguage.Text = Language
        optionsForm.numScanTimeout.Value = ScanTimeout
        optionsForm.chkRescanLinks.Checked = PublicStuff.RescanLinks
        optionsForm.tbUserAgent.Text = PublicStuff.UserAgent
        optionsForm.chkHideSuccess.Checked = PublicStuff.HideSuccess
        ' Settings are only copied back when the dialog returns OK; cancelling leaves every field
        ' unchanged.
        If optionsForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            IEPath = optionsForm.txtIEPath.Text
            FFPath = optionsForm.txtFFPath.Text
            MozPath = optionsForm.txtMozPath.Text
            OpPath = optionsForm.txtOpPath.Text
            OtherPath = optionsForm.txtOtherPath.Text
            DefaultTransparency = Val(optionsForm.cboTransparency.Text) / 100
            MinimizeToTray = optionsForm.chkMinToTray.Checked
            LogScans = optionsForm.chkLogLinkScans.Checked
            PasswordProtect = optionsForm.chkPassword.Checked
            QSForeColor = optionsForm.lblQSResFG.BackColor
            QSBackColor = optionsForm.lblQSResBG.BackColor
            StyleSheet = optionsForm.txtCSS.Text
            UseLargeFonts = optionsForm.chkLargeFonts.Checked
            ' Font size is applied to the form immediately, in either direction, so switching the
            ' option off reverses it.
            If UseLargeFonts Then
                GrowFonts(Me)
            Else
                ShrinkFonts(Me)
            End If
            ' The password is replaced only when protection is on and both entries match.
            ' Otherwise the previously stored value is kept.
            If PasswordProtect And optionsForm.txtPassword.Text = optionsForm.txtVerify.Text Then
                Password = Encrypt(optionsForm.txtPassword.Text)
            End If
            ScanTimeout = CInt(optionsForm.numScanTimeout.Value)
            PublicStuff.RescanLinks = optionsForm.chkRescanLinks.Checked
            PublicStuff.UserAgent = optionsForm.tbUserAgent.Text
            PublicStuff.HideSuccess = optionsForm.chkHideSuccess.Checked
            ' Saves the user's options and then reads them back, so the in-memory settings match
            ' what was written. DoEvents lets pending window messages run in between.
            WriteOptions(PublicStuff.UserName)
            Application.DoEvents()
            ReadOptions(PublicStuff.UserName)
        End If
    End Sub

    ''' <summary>
    ''' Produces a one-way MD5 digest of the string's UTF-16 bytes, not reversible encryption. The
    ''' 16-byte hash is Base64-encoded into a 24-character string, so equal inputs always give equal
    ''' output.
    ''' </summary>
    Public Function Encrypt(ByVal str As String) As String
        Dim encode As New System.Text.UnicodeEncoding()
        Dim btyeSourceText As Byte() = encode.GetBytes(str)
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim byteTarget As Byte() = md5.ComputeHash(btyeSourceText)
        Dim base64 As String = System.Convert.ToBase64String(byteTarget)
        Return base64
    End Function

End Class

End Namespace 'end namespace
