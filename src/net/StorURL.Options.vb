' Loads, applies and saves the main form's per-user options and handles several menu and toolbar
' actions. ReadOptions takes values either from My.Settings or from registry keys under the user's
' "General" and "Browsers" subkeys, then applies them to menus, panels, opacity, fonts, language
' and the stylesheet. WriteOptions always writes back to the registry under the same key names
' that ReadOptions' registry branch reads, so a key renamed in one must be renamed in the other.
' The import routines turn two pipe-separated text formats into folders and three-line entry files
' under the profile's "StorURL Imports" folder and then reload the database. Closing saves the
' window bounds and then calls WriteOptions.
#Region " Imports "
Imports System.IO
Imports System.Drawing.Printing
#End Region

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form


#Region " Private Subs "

    ''' <summary>
    ''' The un argument selects the registry subkey. fromRegistry only chooses where the options
    ''' come from; the steps after the If block apply whichever values were loaded to language,
    ''' stylesheet, menus, opacity and fonts.
    ''' </summary>
    Private Sub ReadOptions(ByVal un As String, ByVal fromRegistry As Boolean)
        Dim ch As ColumnHeader
        ' Column widths come from the registry in both branches. They are keyed by column index
        ' ("Col0", "Col1", ...) and default to 128 pixels; WriteOptions saves them under the same
        ' names.
        For Each ch In lstMain.Columns
            ch.Width = CInt(GetSetting("StorURL", un & "\General", "Col" & CStr(ch.Index), "128"))
        Next

        Dim ShowToolbar As Boolean
        ' ScanTimeout, RescanLinks, UserAgent and HideSuccess are set only in the registry branch,
        ' so on this path they keep whatever values they already held.
        If fromRegistry = False Then
            IEPath = My.Settings.InternetExplorer
            FFPath = My.Settings.Firefox
            MozPath = My.Settings.Mozilla
            OpPath = My.Settings.Opera
            OtherPath = My.Settings.OtherBrowser
            DefaultTransparency = My.Settings.Transparency
            MinimizeToTray = My.Settings.MinToTray
            KeepOnTop = My.Settings.TopMost
            LogScans = My.Settings.LogScans
            PasswordProtect = My.Settings.FontBold
            Password = My.Settings.CSSBinaryData
            UseLargeFonts = My.Settings.LargeFonts
            QSForeColor = My.Settings.QSForeColor
            QSBackColor = My.Settings.QSBackColor

            Language = My.Settings.Language

            ShowToolbar = My.Settings.ShowToolbar
            floatingtoolbar.Left = My.Settings.ToolbarLeft
            floatingtoolbar.Top = My.Settings.ToolbarTop
            Me.panCategories.Width = My.Settings.CWidth
            panLstMain.Height = My.Settings.CHeight
            Me.panBrowser.Height = My.Settings.BHeight
            searchWindowHeight = My.Settings.SearchWindowHeight
            searchWindowWidth = My.Settings.SearchWindowWidth
        Else
            ' Each GetSetting default applies when the key is absent. Only the Internet Explorer
            ' path has a non-empty default, so on a fresh profile that is the only browser whose
            ' menu items get enabled below.
            IEPath = GetSetting("StorURL", un & "\Browsers", "InternetExplorer", "C:\Program Files\Internet Explorer\iexplore.exe")
            FFPath = GetSetting("StorURL", un & "\Browsers", "FireFox", "")
            MozPath = GetSetting("StorURL", un & "\Browsers", "Mozilla", "")
            OpPath = GetSetting("StorURL", un & "\Browsers", "Opera", "")
            OtherPath = GetSetting("StorURL", un & "\Browsers", "Other", "")
            ' Double.Parse and Integer.Parse throw FormatException on a non-numeric stored value,
            ' and nothing here catches it, so a bad key ends ReadOptions at that point.
            DefaultTransparency = Double.Parse(GetSetting("StorURL", un & "\General", "Transparency", "1"))
            MinimizeToTray = GetSetting("StorURL", un & "\General", "MinToTray", "false")
            KeepOnTop = GetSetting("StorURL", un & "\General", "KeepOnTop", "false")
            LogScans = GetSetting("StorURL", un & "\General", "LogScans", "false")
            PasswordProtect = GetSetting("StorURL", un & "\General", "FontBold", "false")
            Password = GetSetting("StorURL", un & "\General", "CSSPath", "")
            UseLargeFonts = GetSetting("StorURL", un & "\General", "LargeFonts", "false")
            ' Colours are stored as the signed ARGB integer from Color.ToArgb, which WriteOptions
            ' writes, and are rebuilt with Color.FromArgb. The back colour's default is DarkGray's
            ' ARGB value as text.
            QSForeColor = Color.FromArgb(GetSetting("StorURL", un & "\General", "QSForeColor", "-1"))
            QSBackColor = Color.FromArgb(GetSetting("StorURL", un & "\General", "QSBackColor", Color.DarkGray.ToArgb.ToString))
            Language = GetSetting("StorURL", un & "\General", "Language", "none")
            ScanTimeout = Integer.Parse(GetSetting("StorURL", un & "\General", "ScanTimeout", "5000"))
            RescanLinks = GetSetting("StorURL", un & "\General", "RescanLinks", "false")
            UserAgent = GetSetting("StorURL", un & "\General", "UserAgent", "StorURL Link Checking Utility %v [LantaVia Software]")
            HideSuccess = GetSetting("StorURL", un & "\General", "HideSuccess", "false")
            searchWindowWidth = Integer.Parse(GetSetting("StorURL", un & "\General", "SearchWindowWidth", "446"))
            searchWindowHeight = Integer.Parse(GetSetting("StorURL", un & "\General", "SearchWindowHeight", "415"))
            ShowToolbar = Boolean.Parse(GetSetting("StorURL", un & "\General", "ShowToolbar", "false"))
            ' The toolbar position defaults to the form's current Left and Top, so a profile
            ' without saved values places it at the main window's corner.
            floatingtoolbar.Left = Integer.Parse(GetSetting("StorURL", un & "\General", "ToolbarLeft", Me.Left.ToString))
            floatingtoolbar.Top = Integer.Parse(GetSetting("StorURL", un & "\General", "ToolbarTop", Me.Top.ToString))
            Me.panCategories.Width = GetSetting("StorURL", un & "\General", "CWidth", "150")
            ' The list and preview panes default to a third of the form height. For example,
            ' Height 600 gives "200" for both.
            Me.panLstMain.Height = GetSetting("StorURL", un & "\General", "CHeight", (Me.Height / 3).ToString)
            Me.panBrowser.Height = GetSetting("StorURL", un & "\General", "BHeight", (Me.Height / 3).ToString)
        End If


        ' ShowToolbar only sets this menu check here. WriteOptions saves the check state as
        ' ShowToolbar, which closes the round trip.
        Me.mnuFloatingToolbar.Checked = ShowToolbar

        ' "none" is the registry default, meaning no language has been saved. The picker opens
        ' with English preselected, and the choice is stored in Language, which WriteOptions
        ' saves.
        If Language.Equals("none") Then
            Dim picker As New LanguagePicker
            picker.SelectedLanguage = "English"
            picker.ShowDialog()
            Language = picker.SelectedLanguage
        End If

        ' A name that none of DoLoadLanguage's cases match leaves the interface texts unchanged.
        Me.DoLoadLanguage(Language)

        ' On first use a minimal style block is written, so the read below always finds a file.
        ' The path uses UserName, and StreamWriter throws DirectoryNotFoundException if that
        ' profile folder does not exist.
        Dim cssPath As String = Application.StartupPath & "\Profiles\" & UserName & "\html.css"
        If Not File.Exists(cssPath) Then
            Dim writer As New StreamWriter(cssPath)
            writer.Write("<style type='text/css'>" & lf)
            writer.Write("body { color: #000000; }" & lf)
            writer.Write("</style>")
            writer.Close()
            writer = Nothing
        End If

        ' The whole file is held in StyleSheet, and WriteOptions later writes it back.
        Dim reader As New StreamReader(cssPath)
        StyleSheet = reader.ReadToEnd
        reader.Close()
        reader = Nothing

        ' Each browser's pair of menu items is only ever enabled here. An empty path leaves the
        ' pair in whatever state it already had.
        If IEPath <> "" Then
            Me.mnuIE.Enabled = True
            Me.mnuIE2.Enabled = True
        End If
        If FFPath <> "" Then
            Me.mnuFF.Enabled = True
            Me.mnuFF2.Enabled = True
        End If
        If MozPath <> "" Then
            Me.mnuMoz.Enabled = True
            Me.mnuMoz2.Enabled = True
        End If
        If OpPath <> "" Then
            Me.mnuOpera.Enabled = True
            Me.mnuOpera2.Enabled = True
        End If
        If OtherPath <> "" Then
            Me.mnuOther.Enabled = True
            Me.mnuOther2.Enabled = True
        End If

        Dim m As MenuItem

        Me.mnuOnTop.Checked = KeepOnTop
        Me.TopMost = KeepOnTop
        Me.Opacity = DefaultTransparency

        ' A menu item is checked when the number at the start of its text equals the opacity times
        ' 100. For example, the default opacity 1 matches an item whose text starts with 100. If
        ' no item matches, none is checked.
        For Each m In mnuTransparency.MenuItems
            If Val(m.Text) = DefaultTransparency * 100 Then m.Checked = True
        Next

        If UseLargeFonts Then Me.GrowFonts(Me)
    End Sub
    ''' <summary>
    ''' The single-argument form always reads from the registry.
    ''' </summary>
    Private Sub ReadOptions(ByVal un As String)
        ReadOptions(un, True)
    End Sub

    ''' <summary>
    ''' Matching is exact and case-sensitive, so "english" falls through to Case Else and changes
    ''' nothing.
    ''' </summary>
    Private Sub DoLoadLanguage(ByVal lang As String)
        Select Case lang
            Case "English" : LoadEnglish()
            Case "French" : LoadFrench()
            Case "German" : LoadGerman()
            Case "Spanish" : LoadSpanish()
            Case Else
                ' do nothing
        End Select
    End Sub
    ''' <summary>
    ''' Every control below 15 points gets 6 points more, and recursion goes only into Panel
    ''' children, so controls inside other container types are not reached. A font still under 15
    ''' after one pass grows again on a second call: 8.25 becomes 14.25, then 20.25.
    ''' </summary>
    Private Sub GrowFonts(ByVal start As Control)
        Dim ctrl As Control
        For Each ctrl In start.Controls
            If ctrl.Font.Size < 15 Then
                ctrl.Font = New Font(ctrl.Font.Name, ctrl.Font.Size + 6, ctrl.Font.Style)
            End If
            If TypeOf ctrl Is Panel Then Me.GrowFonts(ctrl)
        Next
    End Sub
    ''' <summary>
    ''' Subtracts 6 points from every font above 12, recursing only into Panels. This reverses one
    ''' GrowFonts pass for sizes that end above 12 (14.25 back to 8.25, 12 via 18 back to 12). A
    ''' control that was never grown but is already above 12 also shrinks.
    ''' </summary>
    Private Sub ShrinkFonts(ByVal start As Control)
        Dim ctrl As Control
        For Each ctrl In start.Controls
            If ctrl.Font.Size > 12 Then
                ctrl.Font = New Font(ctrl.Font.Name, ctrl.Font.Size - 6, ctrl.Font.Style)
            End If
            If TypeOf ctrl Is Panel Then Me.ShrinkFonts(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Every option is written to the registry under un, whether ReadOptions loaded it from
    ''' My.Settings or from the registry.
    ''' </summary>
    Private Sub WriteOptions(ByVal un As String)
        SaveSetting("StorURL", un & "\Browsers", "InternetExplorer", IEPath)
        SaveSetting("StorURL", un & "\Browsers", "FireFox", FFPath)
        SaveSetting("StorURL", un & "\Browsers", "Mozilla", MozPath)
        SaveSetting("StorURL", un & "\Browsers", "Opera", OpPath)
        SaveSetting("StorURL", un & "\Browsers", "Other", OtherPath)
        SaveSetting("StorURL", un & "\General", "Transparency", DefaultTransparency.ToString)
        SaveSetting("StorURL", un & "\General", "MinToTray", MinimizeToTray.ToString)
        SaveSetting("StorURL", un & "\General", "LogScans", LogScans.ToString)
        SaveSetting("StorURL", un & "\General", "KeepOnTop", KeepOnTop.ToString)
        SaveSetting("StorURL", un & "\General", "LargeFonts", UseLargeFonts.ToString)
        SaveSetting("StorURL", un & "\General", "FontBold", PasswordProtect.ToString)
        SaveSetting("StorURL", un & "\General", "CSSPath", Password)
        SaveSetting("StorURL", un & "\General", "QSForeColor", QSForeColor.ToArgb.ToString)
        SaveSetting("StorURL", un & "\General", "QSBackColor", QSBackColor.ToArgb.ToString)
        ' Toolbar visibility is saved from the menu check rather than from a separate field,
        ' matching how ReadOptions applies ShowToolbar to that check.
        SaveSetting("StorURL", un & "\General", "ShowToolbar", Me.mnuFloatingToolbar.Checked.ToString)
        SaveSetting("StorURL", un & "\General", "ToolbarLeft", floatingtoolbar.Left.ToString)
        SaveSetting("StorURL", un & "\General", "ToolbarTop", floatingtoolbar.Top.ToString)
        SaveSetting("StorURL", un & "\General", "Language", Language)
        SaveSetting("StorURL", un & "\General", "ScanTimeout", ScanTimeout.ToString)
        SaveSetting("StorURL", un & "\General", "RescanLinks", RescanLinks.ToString)
        SaveSetting("StorURL", un & "\General", "UserAgent", UserAgent)
        SaveSetting("StorURL", un & "\General", "HideSuccess", HideSuccess.ToString)
        SaveSetting("StorURL", un & "\General", "SearchWindowWidth", searchWindowWidth.ToString)
        SaveSetting("StorURL", un & "\General", "SearchWindowHeight", searchWindowHeight.ToString)

        Dim ch As ColumnHeader
        For Each ch In lstMain.Columns
            ' Each column is written in its own Try, so one failure skips only that column and is
            ' logged to debug output.
            Try
                SaveSetting("StorURL", un & "\General", "Col" & CStr(ch.Index), ch.Width.ToString)
            Catch ex As Exception
                Debug.WriteLine(ex.ToString)
            End Try
        Next

        Try
            SaveSetting("StorURL", un & "\General", "CWidth", Me.panCategories.Width.ToString)
            SaveSetting("StorURL", un & "\General", "CHeight", Me.panLstMain.Height.ToString)
            ' A hidden preview has height 0 (see ShowHideBrowser). Restoring previewSize first
            ' makes BHeight hold the last visible height, so the next ReadOptions does not give a
            ' zero-height pane. This also changes the live panel.
            If Me.panBrowser.Height = 0 Then Me.panBrowser.Height = Me.previewSize
            SaveSetting("StorURL", un & "\General", "BHeight", Me.panBrowser.Height.ToString)
        Catch ex As Exception
            Debug.WriteLine(ex.ToString)
        End Try

        ' The StreamWriter replaces the profile's html.css in full with the current StyleSheet
        ' text.
        Dim writer As New StreamWriter(asp & "\Profiles\" & un & "\html.css")
        writer.Write(StyleSheet)
        writer.Close()
        writer = Nothing
    End Sub

#End Region


#Region " Events "

    ''' <summary>
    ''' Dispatch is by the clicked button's Tag string, and a tag not listed does nothing. Most
    ''' buttons reuse the menu handlers with EventArgs.Empty.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case CType(e.Button.Tag, String)
            Case "New" : Me.mnuNewSite_Click(sender, EventArgs.Empty)
            Case "Delete" : Me.mnuDelete_Click(sender, EventArgs.Empty)
            Case "Properties" : Me.mnuProperties_Click(sender, EventArgs.Empty)
            Case "Open" : Me.mnuOpenDefault_Click(sender, EventArgs.Empty)
            Case "Export" : Me.mnuExportIE_Click(sender, EventArgs.Empty)
            Case "Copy" : Me.mnuCopy_Click(sender, EventArgs.Empty)
            Case "Paste" : Me.mnuPaste_Click(sender, EventArgs.Empty)
            ' Passes the button's current Pushed state, so the preview pane follows the button.
            Case "Browser" : ShowHideBrowser(Me.btnBrowser.Pushed)
            Case "AbortScan" : Me.abortScan = True
            Case "Find" : Me.NewFindDialog()
        End Select
    End Sub
    ''' <summary>
    ''' Hides or shows the splitter and the preview pane together and keeps mnuViewPreview's check
    ''' in step.
    ''' </summary>
    Private Sub ShowHideBrowser(ByVal showit As Boolean)
        Me.mnuViewPreview.Checked = showit
        Splitter3.Visible = showit
        panBrowser.Visible = showit

        If Not showit Then
            ' The height must be saved before it is zeroed, otherwise showing the pane again would
            ' restore 0.
            Me.previewSize = panBrowser.Height
            panBrowser.Height = 0
            ' With the preview gone the info panel fills the freed space. When the preview is
            ' shown it is docked back to the top.
            panInfo.Dock = DockStyle.Fill
        Else
            panBrowser.Height = Me.previewSize
            panInfo.Dock = DockStyle.Top
        End If

    End Sub

    Private Sub mnuLogViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogViewer.Click
        Dim lv As New LogViewer
        lv.TopMost = PublicStuff.KeepOnTop
        ' Large fonts are applied before the viewer opens modally, and it is disposed once it
        ' closes.
        If PublicStuff.UseLargeFonts Then Me.GrowFonts(lv)
        lv.ShowDialog()
        lv.Dispose()
    End Sub

    ''' <summary>
    ''' Each non-blank line of the input is name|url|desc, and each becomes one file in the imports
    ''' folder holding three lines, each prefixed with ":".
    ''' </summary>
    Private Sub ImportSU1DB(ByVal fName As String)
        Dim path As String = asp & "\Profiles\" & UserName & "\StorURL Imports"
        If Not Directory.Exists(path) Then Directory.CreateDirectory(path)
        Dim reader As New StreamReader(fName)
        Try
        ' Peek returns -1 at end of file, which ends the loop. Finally closes the reader even if a
        ' write throws.
        While reader.Peek <> -1
            Dim line As String = reader.ReadLine
            If line.Length > 0 Then
                Dim parts() As String = line.Split("|".ToCharArray)
                ' A line needs at least a name and a URL; a one-field line is skipped, and a
                ' missing description is written as an empty one.
                If parts.Length > 1 Then
                    Dim name As String = parts(0)
                    Dim url As String = parts(1)
                    Dim desc As String = If(parts.Length > 2, parts(2), "")
                    ' The file is named after the sanitised entry name, so "A.b|u|d" creates file
                    ' "A_b". A later line with the same name overwrites the earlier file.
                    Dim writer As New StreamWriter(path & "\" & SanitizeTitle(name))
                    writer.WriteLine(":" & name)
                    writer.WriteLine(":" & url)
                    writer.WriteLine(":" & desc)
                    writer.Close()
                    writer = Nothing
                End If
            End If
        End While
        Finally
        reader.Close()
        End Try
        reader = Nothing

        ' The database is reloaded after import so the new entries appear.
        LoadDatabase(UserName)
    End Sub
    ''' <summary>
    ''' Replaces only these six characters with "_". For example, "a.b/c?d" becomes "a_b_c_d"; other
    ''' characters pass through unchanged.
    ''' </summary>
    Private Function SanitizeTitle(ByVal input As String) As String
        Dim output As String = input
        output = output.Replace(".", "_")
        output = output.Replace("?", "_")
        output = output.Replace("\", "_")
        output = output.Replace("/", "_")
        output = output.Replace("*", "_")
        output = output.Replace(":", "_")
        Return output
    End Function
    ''' <summary>
    ''' Reads the file in two passes. The first creates every folder, because StreamWriter does not
    ''' create missing folders; the second writes the entry files into them.
    ''' </summary>
    Private Sub ImportSU2DB(ByVal fName As String)
        Dim reader As New StreamReader(fName)
        Dim path As String = asp & "\Profiles\" & UserName & "\StorURL Imports"
        Try
        While reader.Peek <> -1
            Dim line As String = reader.ReadLine
            ' Lines starting with "#" and blank lines are skipped. The imports folder is created
            ' only when a line that is neither is met.
            If Not line.StartsWith("#") And line.Length > 0 Then
                If Not Directory.Exists(path) Then Directory.CreateDirectory(path)
                If line.StartsWith("+") Then
                    ' A "+" line names a category path relative to the imports folder. A path that
                    ' ResolveImportPath rejects is skipped without notice.
                    Dim dir As String = ResolveImportPath(path, line.Substring(1))
                    If dir IsNot Nothing Then Directory.CreateDirectory(dir)
                End If
                If line.StartsWith("-") Then
                    Dim f As String = line.Substring(1)
                    ' A "-" line gives its folder as the text before the first "|". A line with no
                    ' "|" makes IndexOf return -1, so Substring throws
                    ' ArgumentOutOfRangeException; the reader is still closed by Finally, and no
                    ' reload happens.
                    f = f.Substring(0, f.IndexOf("|"))
                    Dim dir As String = ResolveImportPath(path, f)
                    If dir IsNot Nothing Then Directory.CreateDirectory(dir)
                End If
            End If
        End While
        ' This reload sits inside the Try, so it is skipped if any line throws.
        LoadDatabase(UserName)
        Finally
        reader.Close()
        End Try
        reader = Nothing

        ' The second pass reopens the file from the start and handles only "=" lines.
        reader = New StreamReader(fName)
        Try
        While reader.Peek <> -1
            Dim line As String = reader.ReadLine
            If Not line.StartsWith("#") And line.Length > 0 Then
                If line.StartsWith("=") Then
                    ' Fields are name|url|desc|?|category, and parts(3) is not used.
                    Dim parts() As String = line.Substring(1).Split("|".ToCharArray)
                    Dim name As String = parts(0)
                    Dim url As String = parts(1)
                    Dim desc As String = parts(2)
                    Dim category As String = parts(4)
                    ' The file is named by the sanitised URL inside the category folder. For
                    ' example, category "Tools" and URL "a.b/c" give "Tools\a_b_c". The category
                    ' itself is not sanitised, so a "\" in it refers to nested folders that the
                    ' first pass must have created.
                    Dim target As String = ResolveImportPath(path, category & "\" & SanitizeTitle(url))
                    If target IsNot Nothing Then
                        Dim writer As New StreamWriter(target)
                        writer.WriteLine(":" & name)
                        writer.WriteLine(":" & url)
                        writer.WriteLine(":" & desc)
                        writer.Close()
                        writer = Nothing
                    End If
                End If
            End If
        End While
        Finally
        reader.Close()
        End Try
        reader = Nothing

        LoadDatabase(UserName)
    End Sub
    ''' <summary>
    ''' Returns the full path only when it stays inside basePath, otherwise Nothing. The root gets a
    ''' trailing separator so that a sibling such as "StorURL Imports2" does not pass the prefix test. A
    ''' relative path like "..\x" resolves outside the root and is rejected.
    ''' </summary>
    Private Function ResolveImportPath(ByVal basePath As String, ByVal relative As String) As String
        Dim root As String = System.IO.Path.GetFullPath(basePath).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        ' If relative is rooted, Path.Combine returns it unchanged, so "C:\x" resolves to itself,
        ' fails the prefix test and gives Nothing.
        Dim full As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(root, relative))
        ' The comparison ignores case, so a different casing of the same root is still accepted.
        If full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then Return full
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves the entry shown in the info labels as a .url file, writing its URL and Description
    ''' keys under the InternetShortcut section with WriteINI. Cancelling the dialog writes nothing.
    ''' </summary>
    Private Sub mnuExportIE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportIE.Click
        Dim dlgSfo As New SaveFileDialog
        dlgSfo.Filter = "Internet Explorer Favorite (*.url)|*.url"
        ' The starting folder is built from UserName.
        dlgSfo.InitialDirectory = "C:\Documents and Settings\" & PublicStuff.UserName & "\Favorites\"
        dlgSfo.FileName = Me.lblInfoTitle.Text
        If dlgSfo.ShowDialog = Windows.Forms.DialogResult.OK Then
            WriteINI("InternetShortcut", "URL", Me.lblInfoURL.Text, dlgSfo.FileName)
            WriteINI("InternetShortcut", "Description", Me.lblInfoDescription.Text, dlgSfo.FileName)
        End If
        dlgSfo.Dispose()
    End Sub
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim a As New About
        ' The About box opens modally and follows the main window's stay-on-top option.
        a.TopMost = PublicStuff.KeepOnTop
        a.ShowDialog()
    End Sub
    Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
        Dim r As New Register
        r.TopMost = PublicStuff.KeepOnTop
        r.txtName.Text = PublicStuff.UserName
        ' The name field is cleared when the user name is "Administrator".
        If r.txtName.Text = "Administrator" Then r.txtName.Text = Nothing
        If r.ShowDialog = DialogResult.OK Then
            ' The field names are the form keys sent in the POST. Age, state and country come from
            ' the combo boxes' texts.
            Dim ToSubmit As System.Collections.Specialized.NameValueCollection = New System.Collections.Specialized.NameValueCollection()
            ToSubmit.Add("txtName", r.txtName.Text)
            ToSubmit.Add("txtEmail", r.txtEmail.Text)
            ToSubmit.Add("txtAge", r.cboAge.Text)
            ToSubmit.Add("txtAddress", r.txtAddress.Text)
            ToSubmit.Add("txtCity", r.txtCity.Text)
            ToSubmit.Add("txtState", r.cboState.Text)
            ToSubmit.Add("txtZIP", r.txtPostCode.Text)
            ToSubmit.Add("txtCountry", r.cboCountry.Text)
            ToSubmit.Add("txtHeardAbout", "registered from within StorURL")
            ToSubmit.Add("cboApp", "StorURL " & Application.ProductVersion)
            ToSubmit.Add("regFromApp", "1")
            Dim client As System.Net.WebClient = New System.Net.WebClient
            ' Runs synchronously, so the interface waits for the reply. A failed request is shown
            ' as an error.
            Dim data() As Byte
            Try
                data = client.UploadValues("http://www.lantavia-software.com/appreg2.php", "POST", ToSubmit)
            Catch ex As System.Net.WebException
                MessageBox.Show("The registration could not be sent:" & vbNewLine & vbNewLine & ex.Message, "Error sending registration", MessageBoxButtons.OK, MessageBoxIcon.Error)
                client.Dispose()
                Exit Sub
            End Try
            ' The reply bytes are decoded as ASCII. A reply starting with "Please fill out" is
            ' treated as missing fields; any other reply is shown to the user as it is.
            Dim ReturnMessage As String = System.Text.Encoding.ASCII.GetString(data)
            If ReturnMessage.StartsWith("Please fill out") Then
                MessageBox.Show("Please fill out all the required information on the registration form before submitting.", "Error sending registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show(ReturnMessage, "Registration information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            client.Dispose()
            data = Nothing
            ToSubmit = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The window bounds are saved only when the window is not minimized, because a minimized
    ''' form's Left and Top do not give its restored position. WriteOptions then saves all other
    ''' options.
    ''' </summary>
    Private Sub StorURL_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Not Me.WindowState = FormWindowState.Minimized Then
            SaveSetting("StorURL", UserName & "\General", "Left", Me.Left.ToString)
            SaveSetting("StorURL", UserName & "\General", "Top", Me.Top.ToString)
            SaveSetting("StorURL", UserName & "\General", "Width", Me.Width.ToString)
            SaveSetting("StorURL", UserName & "\General", "Height", Me.Height.ToString)
        End If
        WriteOptions(UserName)
    End Sub

    Private Sub mnuUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdates.Click
        ' Delegates the update check to CheckUpdatesInvoke.
        CheckUpdatesInvoke()
    End Sub

#End Region

End Class
End Namespace
