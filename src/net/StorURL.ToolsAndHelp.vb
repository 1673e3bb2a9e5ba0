Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region "Link scanning"
    Private Sub mnuScanSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScanSelected.Click
        ' Only the first selected site is checked. rescan True checks it even if it was already
        ' OK.
        If lstMain.SelectedItems.Count > 0 Then ScanLinks(New ListViewItem() {lstMain.SelectedItems(0)}, True)
    End Sub

    ''' <summary>
    ''' Scans the category's sites, leaving out those already found good unless Rescan good links
    ''' is on, and sums up the bad links in BadLinkMsg.
    ''' </summary>
    Private Sub mnuScanAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScanAll.Click
        ' Copied into an array because ScanLinks may remove rows (HideSuccess) while it walks
        ' them.
        Dim items(lstMain.Items.Count - 1) As ListViewItem
        lstMain.Items.CopyTo(items, 0)
        Dim bad As Integer = ScanLinks(items, RescanLinks)
        ' The summary is not shown after an aborted scan.
        If bad > 0 And Not abortScan Then
            Dim blm As New BadLinkMsg
            blm.TopMost = KeepOnTop
            ' Fills the placeholders by count. For 1: "1", site, was, has, It has. For 3: "3",
            ' sites, were, have, They have.
            blm.lblMain.Text = blm.lblMain.Text.Replace("%n", bad.ToString).Replace("%e", If(bad = 1, "site", "sites")).Replace("%w", If(bad = 1, "was", "were")).Replace("%f", If(bad = 1, "has", "have")).Replace("%i", If(bad = 1, "It has", "They have"))
            blm.ShowDialog(Me)
            blm.Dispose()
        End If
    End Sub

    Private Sub tvwMain_AfterSelectScanAll(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwMain.AfterSelect
        ' Uses the clicked node's name in the menu text unless Language is Spanish.
        If Language <> "Spanish" Then mnuScanAll.Text = "All links in " & e.Node.Text
    End Sub

    ''' <summary>
    ''' Puts CheckURL's answer in each item's Error Message column and returns how many were bad.
    ''' The toolbar's Abort button sets abortScan, which ends the loop before the next site.
    ''' </summary>
    Private Function ScanLinks(ByVal items As ListViewItem(), ByVal rescan As Boolean) As Integer
        Dim bad As Integer = 0
        abortScan = False
        btnAbortScan.Visible = True
        ' Value below is the index of the site being scanned, from 0 to Length - 1.
        statusProgBar.Maximum = items.Length
        For i As Integer = 0 To items.Length - 1
            Dim lvi As ListViewItem = items(i)
            statusMainLabel.Text = "Scanning " & lvi.Text & "..."
            statusProgBar.Value = i
            ' Example: with 4 sites, i = 1 shows 25%.
            statusPercentage.Text = Math.Round(i / items.Length * 100).ToString & "%"
            ' DoEvents lets the Abort click be handled and the status labels redraw between sites.
            Application.DoEvents()
            If abortScan Then Exit For
            ' A row not yet scanned has "" in that column, so it is always checked.
            If rescan Or lvi.SubItems(2).Text <> "OK" Then
                Dim result As String = CheckURL(lvi.SubItems(1).Text, lvi.Text)
                lvi.SubItems(2).Text = result
                If result = "OK" Then
                    lvi.ImageIndex = 2
                    ' The removed row is still in the array, so the loop goes on unaffected.
                    If HideSuccess Then lvi.Remove()
                Else
                    lvi.ImageIndex = 3
                    bad += 1
                End If
            End If
        Next
        statusProgBar.Value = 0
        statusPercentage.Text = ""
        ' The message reports whether the scan was aborted or completed, with the count of bad
        ' links.
        statusMainLabel.Text = If(abortScan, "Scan aborted. ", "Scan complete. ") & bad & " bad link(s) found."
        btnAbortScan.Visible = False
        Return bad
    End Function
#End Region

    Private Sub mnuEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEmail.Click
        Dim el As New EmailLink
        el.TopMost = KeepOnTop
        el.ShowDialog(Me)
        el.Dispose()
    End Sub

    Private Sub mnuContents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuContents.Click
        ' Help\index.html from the program's folder, shown at 80% of this form's size; for
        ' example, a 1000×700 form gives an 800×560 window.
        InfoDisplayWindow(IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "Help", "index.html")), "StorURL Help", Me, New Size(CInt(Me.Width * 0.8), CInt(Me.Height * 0.8)))
    End Sub

    ''' <summary>
    ''' Asks the update service for the latest version and offers its download page when it is
    ''' newer than this one.
    ''' </summary>
    Public Sub CheckUpdatesInvoke()
        Dim resp As String
        Try
            ' Network failures are reported and end the check.
            resp = New System.Net.WebClient().DownloadString("http://updates.software-vendor.example/check.php?application=1")
        Catch ex As System.Net.WebException
            MessageBox.Show("Unable to check for updates, error was: " & ex.Message, "Unable to check for updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try
        ' Pulls the quoted latest_version value out of the reply. The result is "" when that value
        ' is missing.
        Dim latest As String = System.Text.RegularExpressions.Regex.Match(resp, """latest_version""\s*:\s*""([^""]*)""").Groups(1).Value
        If latest = "" Then
            ' Without a version, the reply's message value is shown instead.
            MessageBox.Show(System.Text.RegularExpressions.Regex.Match(resp, """message""\s*:\s*""([^""]*)""").Groups(1).Value, "Unable to check for updates", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf New Version(latest) > My.Application.Info.Version Then
            Dim ui As New UpdateInfo
            ui.TopMost = KeepOnTop
            ui.Label1.Text = ui.Label1.Text.Replace("%v", latest)
            ui.txtInformation.Text = "Installed version: " & My.Application.Info.Version.ToString & vbCrLf & "Available version: " & latest
            ' OK opens the download page in the default browser; if the shell cannot open it, a
            ' message explains why.
            If ui.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Try
                    Process.Start("http://www.software-vendor.example")
                Catch ex As System.ComponentModel.Win32Exception
                    MessageBox.Show("The download page http://www.software-vendor.example could not be opened: " & ex.Message, "Unable to open the download page", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If
            ui.Dispose()
        Else
            MessageBox.Show("You are running the latest version of StorURL: " & My.Application.Info.Version.ToString & ".", "Latest Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
End Namespace
