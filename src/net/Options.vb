' A settings window whose side list shows one panel at a time, covering browser paths, password
' protection, style sheet editing, language and online sync. Each browser path box can be filled
' from a file dialog or from registry auto-detection, and Delete empties it. The password boxes
' and the protection check box together decide whether OK is enabled. The style sheet text goes
' out to a profile file for an external editor and is read back into both the shared StyleSheet
' value and the text box.
Namespace StorURL.net
Public Class Options

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' All five Browse buttons share this handler, and the button's Tag picks the target box. Each
    ''' Tag must be set to one of the five strings below, or the chosen file goes nowhere.
    ''' Cancelling the dialog leaves every box unchanged.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseFF.Click, cmdBrowseIE.Click, cmdBrowseMoz.Click, cmdBrowseOp.Click, cmdBrowseOth.Click
        Dim ofd As New OpenFileDialog

        ofd.Filter = "Executable Files (*.exe)|*.exe"

        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim strBrowser As String = CType(sender, Button).Tag.ToString
        Select Case strBrowser
            Case "IE"
                txtIEPath.Text = ofd.FileName
            Case "Firefox"
                txtFFPath.Text = ofd.FileName
            Case "Mozilla"
                txtMozPath.Text = ofd.FileName
            Case "Opera"
                txtOpPath.Text = ofd.FileName
            Case "Other"
                txtOtherPath.Text = ofd.FileName
        End Select

    End Sub


    Private Sub lblCaption01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCaption01.Click
        Process.Start("http://www.spreadfirefox.com/?q=affiliates&id=YOUR_AFFILIATE_ID&t=54")
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged, txtVerify.TextChanged
        ' The tick label is shown only when both boxes match and are not empty. For example, "abc"
        ' and "abc" show it, while "" and "" do not.
        lblCheckBox.Visible = (txtPassword.Text = txtVerify.Text) And txtPassword.Text <> ""
        ' OK follows the tick only while protection is on. chkPassword_CheckedChanged re-enables
        ' OK when protection is off.
        If chkPassword.Checked = True Then cmdOK.Enabled = lblCheckBox.Visible
    End Sub

    Private Sub lstIndex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstIndex.SelectedIndexChanged
        ' This hides every Panel that sits directly on the form before the selected one is shown.
        ' A list text that matches no case leaves all panels hidden.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Panel Then ctl.Visible = False
        Next
        Dim strOption As String = lstIndex.Text
        Select Case strOption
            Case "General"
                panGeneral.Visible = True
            Case "Browser"
                panBrowser.Visible = True
            Case "HTML Generation"
                panHTML.Visible = True
            Case "Privacy"
                panPrivacy.Visible = True
            Case "Online"
                panOnline.Visible = True
            Case "Link Scanning"
                panLinkScanning.Visible = True
        End Select
    End Sub

    Private Sub chkPassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassword.CheckedChanged
        txtPassword.Enabled = chkPassword.Checked
        txtVerify.Enabled = chkPassword.Checked
        lblCaption07.Enabled = chkPassword.Checked
        lblCaption08.Enabled = chkPassword.Checked
        If chkPassword.Checked = False Then cmdOK.Enabled = True
        ' Turned on by the user, protection needs the same password in both boxes, as in
        ' txtPassword_TextChanged.
        If chkPassword.Checked And Visible Then cmdOK.Enabled = lblCheckBox.Visible
    End Sub

    Private Sub txtPath_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIEPath.KeyDown, txtFFPath.KeyDown, txtOpPath.KeyDown, txtMozPath.KeyDown, txtOtherPath.KeyDown
        ' Delete is the key that empties a path box, so a browser can be left unset.
        If e.KeyCode = Keys.Delete Then CType(sender, TextBox).Text = ""
    End Sub

    Private Sub cmdAutoDetect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoDetect.Click
        Try
            ' Registry.GetValue returns Nothing for a missing key, and Convert.ToString turns that
            ' into "". A browser that is not found therefore leaves its box as it was, and a found
            ' one overwrites it.
            Dim strFFPath As String = Convert.ToString(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\firefox.exe", "", ""))
            If strFFPath <> "" Then Me.txtFFPath.Text = strFFPath

            Dim strOPTemp As String = ""
            Dim OPset = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Opera Software", "Plugin Path", "")
            If Not OPset Is Nothing Then strOPTemp = OPset.ToString
            ' The Opera install folder comes from its plugin path. For example,
            ' "C:\Opera\Program\Plugins" becomes "C:\Opera\Opera.exe".
            strOPTemp = strOPTemp.Replace("Program\Plugins", "Opera.exe")
            If strOPTemp <> "" Then Me.txtOpPath.Text = strOPTemp

            Dim strIEPath As String = Convert.ToString(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\iexplore.exe", "", ""))
            If strIEPath <> "" Then Me.txtIEPath.Text = strIEPath

            Dim strMozPath As String = ""
            Dim strMozVersion As String = ""

            Dim mozset = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Mozilla\Mozilla", "CurrentVersion", "")
            If Not mozset Is Nothing Then
                strMozVersion = mozset.ToString
                If strMozVersion <> "" Then
                    ' For example, a CurrentVersion of "1.7" makes the lookup key
                    ' "Software\Mozilla\Mozilla 1.7\bin", where PathToExe is read.
                    strMozVersion = "Mozilla " & strMozVersion
                    strMozPath = Convert.ToString(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Mozilla\" & strMozVersion & "\bin", "PathToExe", ""))
                    If strMozPath <> "" Then Me.txtMozPath.Text = strMozPath
                End If
            End If

        Catch ex As Exception
            ' Any exception ends detection at that point. Browsers after the failing step are not
            ' checked, and boxes already filled keep their new values.
            MessageBox.Show(ex.ToString, "Auto-Detection error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub lblQSResFG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblQSResFG.Click
        Dim cd As New ColorDialog
        ' The label's BackColor is where the chosen colour is kept. Cancel keeps the previous
        ' colour.
        If cd.ShowDialog = Windows.Forms.DialogResult.OK Then lblQSResFG.BackColor = cd.Color
    End Sub

    Private Sub lblQSResBG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblQSResBG.Click
        Dim cd As New ColorDialog
        If cd.ShowDialog = Windows.Forms.DialogResult.OK Then lblQSResBG.BackColor = cd.Color
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

    End Sub

    Private Sub btnChangeLang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeLang.Click
        Dim langPicker As New LanguagePicker
        langPicker.SelectedLanguage = PublicStuff.Language
        langPicker.ShowDialog()
        ' The picker's value is copied back however the dialog closes, so PublicStuff.Language
        ' always ends up with whatever SelectedLanguage holds then.
        PublicStuff.Language = langPicker.SelectedLanguage
    End Sub

    Private Sub chkSyncOnline_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyncOnline.CheckedChanged
        Me.gbSyncOnline.Enabled = chkSyncOnline.Checked
    End Sub

    Private Sub cmdExternalEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExternalEditor.Click
        If MessageBox.Show("Now launching the system default editor for cascading style sheet files. Please save and close the editor before returning to StorURL." & lf & lf & "Are you sure you would like to continue?", "External Editor", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

        ' The CSS text travels to the editor through html.css in the current user's profile
        ' folder. That folder has to exist, or the writer throws.
        Dim fqPath As String = Application.StartupPath & "\Profiles\" & UserName & "\html.css"

        ' StreamWriter replaces any existing html.css with the text box contents, so the editor
        ' opens the text as it currently stands.
        Dim sw As New IO.StreamWriter(fqPath)
        sw.Write(Me.txtCSS.Text)
        sw.Close()
        sw = Nothing

        Dim Proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(fqPath)
        ' This blocks the UI thread until the editor exits, which is why the prompt above asks the
        ' user to close it. An editor that was already running starts no new process to wait for.
        If Proc IsNot Nothing Then Proc.WaitForExit()

        ' The file is read only after the editor has closed, so saved edits reach StyleSheet and
        ' the text box. If the user did not save, the text comes back unchanged.
        Dim sr As New IO.StreamReader(fqPath)
        StyleSheet = sr.ReadToEnd
        sr.Close()
        sr = Nothing

        Me.txtCSS.Text = StyleSheet
    End Sub


    Private Sub cmdClassHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClassHelp.Click
        Dim strText As String = ""
        strText &= "<h3>Class information</h3>" & lf & lf
        strText &= "<ul>" & lf
        strText &= "<li>Title :: Class id 'title'" & lf
        strText &= "<ul><li>This is the H1 object containing the username.</li></ul></li>" & lf
        strText &= "<li>Headers :: Class id  'header'" & lf
        strText &= "<ul><li>These are the top headers that say 'Site Name' and 'Description.'</li></ul></li>" & lf
        strText &= "<li>Category :: Class id 'category'" & lf
        strText &= "<ul><li>These are the &lt;th&gt; objects containing the current category.</li></ul></li>" & lf
        strText &= "<li>Row A :: Class id 'rowA'" & lf
        strText &= "<ul><li>Each entry in the database alternates between row A and row B. This makes it easy to alternate row colors.</li></ul></li>" & lf
        strText &= "<li>Row B :: Class id 'rowB'" & lf
        strText &= "<ul><li>Each entry in the database alternates between row A and row B. This makes it easy to alternate row colors.</li></ul></li>" & lf
        strText &= "<li>Indent :: Class id 'indent'" & lf
        strText &= "<ul><li>This is an empty table cell to indent database entries relative to the parent category.</li></ul></li>" & lf
        strText &= "<li>URL :: Class id 'url'" & lf
        strText &= "<ul><li>This is the table cell containing the link and title to the database entry currently being rendered.</li></ul></li>" & lf
        strText &= "<li>Description :: Class id 'description'" & lf
        strText &= "<ul><li>This is the table cell containing the description of the database entry currently being rendered.</li></ul></li>" & lf
        strText &= "</ul>" & lf
        strText &= "<h2>External Editor</h2>" & lf
        strText &= "<p>If you launch the external editor from within StorURL, you will need to close that editor before StorURL will become responsive.</p>" & lf

        ' The HTML lists the class names the generated page uses, so the user knows which
        ' selectors to style. The window is 1.5 times the form's size, so a 400 by 300 form gives
        ' 600 by 450.
        InfoDisplayWindow(strText, "Style Sheet Information", Me, New System.Drawing.Size(CInt(Me.Width * 1.5), CInt(Me.Height * 1.5)))
    End Sub

    Private Sub Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim g As Graphics = Me.CreateGraphics()
        ' Starting at 1 means the drop-down width is 1 unless some item measures wider.
        Dim maxWidthfound As New SizeF(1, 1)
        Dim thisitemSize As SizeF

        For Each it As String In tbUserAgent.Items
            ' A layout width of 500 makes long agent strings wrap, so no measured width goes above
            ' 500 pixels.
            thisitemSize = g.MeasureString(it, tbUserAgent.Font, 500)
            If thisitemSize.Width > maxWidthfound.Width Then
                maxWidthfound = thisitemSize
            End If
        Next
        ' The drop-down list becomes as wide as the widest user agent string, so full strings show
        ' even if the box itself is narrower.
        tbUserAgent.DropDownWidth = CInt(maxWidthfound.Width)
        g.Dispose()
    End Sub
End Class
End Namespace
