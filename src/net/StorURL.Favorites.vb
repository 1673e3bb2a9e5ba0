' Favorites import/export and category handling for the main form. Category tree nodes carry a
' directory path in Tag, and list items carry a site file path in Tag. Imports, refresh and moves
' all read the selected tree node's Tag, so a node must be selected first. Export walks a folder
' tree recursively, reporting each file through exportbgw, and writes matching .url shortcuts
' under the Favorites folder. Quick-search buttons only toggle hover borders and restore the list.
' The move commands send a site file into the category stored by mnuSetDefaultCat.
Imports System.IO
Imports System.ComponentModel

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region "Variables, structures and such"
    Dim Selected As String
    ''' <summary>
    ''' ExportFolderToIE reports each file name through this worker, so it must be assigned and have
    ''' WorkerReportsProgress set before an export runs.
    ''' </summary>
    Dim exportbgw As BackgroundWorker
    ''' <summary>
    ''' Category node that mnuMoveTo moves sites into; it stays Nothing until mnuSetDefaultCat runs,
    ''' which is also where the move menus get enabled.
    ''' </summary>
    Dim defaultnode As TreeNode
#End Region
    Friend WithEvents txtQuickSearch As System.Windows.Forms.TextBox
    Friend WithEvents lstMain As System.Windows.Forms.ListView
#Region "Import, Export"
    ''' <summary>
    ''' startFolder stays the root through every recursion, and stripping it yields the relative
    ''' path: startFolder "C:\db" and subfolder "C:\db\News" give IEFolder "\News", created as
    ''' FavFolder &amp; "\News".
    ''' </summary>
    Private Sub ExportFolderToIE(ByVal parentFolder As String, ByVal startFolder As String)
        Dim FavFolder As String = FavoritesFolder()
        For Each subfolder As String In Directory.GetDirectories(parentFolder)
            Dim IEFolder As String = subfolder.Replace(startFolder, "")
            If Not Directory.Exists(FavFolder & IEFolder) Then Directory.CreateDirectory(FavFolder & IEFolder)
            ExportFolderToIE(subfolder, startFolder)
        Next
        ' Subfolders are created and exported before this point, but files sitting directly in the
        ' root are not exported.
        If parentFolder = startFolder Then
            Return
        End If
        Dim url As String = ""
        Dim description As String = ""
        Dim counter As Integer = 0
        For Each thesite As String In Directory.GetFiles(parentFolder)
            exportbgw.ReportProgress(0, thesite.Substring(thesite.LastIndexOfAny("\/".ToCharArray) + 1))
            Dim sr As New StreamReader(thesite)
            Dim line As String
            While sr.Peek <> -1
                line = sr.ReadLine
                ' Only lines starting with ":" count as fields; blank and other lines are skipped
                ' without advancing counter.
                If Not line = "" And line.StartsWith(":") Then
                    ' The first colon field is discarded, the second becomes the URL, and the
                    ' third starts the description, which also swallows the rest of the file.
                    Select Case counter
                        Case 0
                            line = Mid(line, 2)
                        Case 1
                            line = Mid(line, 2)
                            url = line
                        Case 2
                            line = Mid(line, 2)
                            description = line
                            description = description & sr.ReadToEnd
                            ' Newlines become "¬" so a multi-line description fits in a single INI
                            ' value.
                            description = description.Replace(Environment.NewLine, "¬")
                            Exit While
                    End Select
                    counter = counter + 1
                End If
            End While
            sr.Close()
            sr.Dispose()
            ' Substring without +1 keeps the separator: parentFolder "C:\db\News" and file
            ' "C:\db\News\Site" give FavFolder & "\News" & "\Site" & ".url".
            Dim fullfilename As String = FavFolder & parentFolder.Replace(startFolder, "") & thesite.Substring(thesite.LastIndexOfAny("\/".ToCharArray)) & ".url"
            PublicStuff.WriteINI("InternetShortcut", "URL", url, fullfilename)
            PublicStuff.WriteINI("InternetShortcut", "Description", description, fullfilename)
            ' The field counter and the fields restart for each site file.
            counter = 0
            url = ""
            description = ""
        Next
    End Sub
    ''' <summary>
    ''' Each child whose directory has subfolders gets a "filler" child so it shows an expand
    ''' marker. Any "filler" placeholder at this level is removed. The loop runs backward so
    ''' removals don't shift unvisited indices.
    ''' </summary>
    Private Sub tvwMain_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs)
        For i As Integer = e.Node.Nodes.Count - 1 To 0 Step -1
            If Not e.Node.Nodes(i).Tag Is Nothing Then
                If Directory.GetDirectories(e.Node.Nodes(i).Tag.ToString).Length > 0 Then
                    e.Node.Nodes(i).Nodes.Add("filler")
                End If
            End If
            If e.Node.Nodes(i).Text = "filler" Then e.Node.Nodes(i).Remove()
        Next
        tvwMain.SelectedNode = e.Node
        ' Reloads the site list for the expanded node through the same path a selection uses.
        tvwMain_AfterSelect(tvwMain, New TreeViewEventArgs(e.Node))
    End Sub
#Region "Import Single"
    Private Sub mnuImportSingle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportSingle.Click
        ImportSingle()
    End Sub
    Private Sub ImportSingle()
        Dim singleimport As New ImportSingle
        If singleimport.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' A .url file becomes one site in the selected category. A folder imports either its
            ' whole tree or just its own shortcuts, depending on Recursive.
            If singleimport.Path.EndsWith(".url", StringComparison.OrdinalIgnoreCase) Then
                Dim currentitem As String = singleimport.Path.Substring(singleimport.Path.LastIndexOfAny("\/".ToCharArray) + 1)
                ' Drops the extension: "Site.url" becomes "Site".
                currentitem = currentitem.Substring(0, currentitem.LastIndexOf("."))
                Dim uri As String = PublicStuff.ReadINI("InternetShortcut", "URL", singleimport.Path)
                Dim description As String = PublicStuff.ReadINI("InternetShortcut", "Description", singleimport.Path)
                Dim catid As String = tvwMain.SelectedNode.Tag.ToString
                CreateFav(currentitem, uri, description, catid)
                LoadURLS(catid, True)
            ElseIf Directory.Exists(singleimport.Path) Then
                If singleimport.Recursive Then
                    ' A recursive import can add many categories, so the whole database is
                    ' reloaded for UserName rather than a single category.
                    ImportIEFavorites(singleimport.Path)
                    LoadDatabase(UserName)
                Else
                    ImportSingleFolder(singleimport.Path)
                End If
            Else
                MessageBox.Show("That file or folder does not exist.", "Cannot import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only *.url files directly inside path are imported, all into the selected category; the list
    ''' is reloaded once after the loop.
    ''' </summary>
    Private Sub ImportSingleFolder(ByVal path As String)
        Dim catid As String = tvwMain.SelectedNode.Tag.ToString
        Dim currentitem As String = ""
        Dim struri As String = ""
        Dim strdescription As String = ""
        For Each f As String In Directory.GetFiles(path, "*.url")
            currentitem = f.Substring(f.LastIndexOfAny("\/".ToCharArray) + 1)
            currentitem = currentitem.Substring(0, currentitem.LastIndexOf("."))
            struri = PublicStuff.ReadINI("InternetShortcut", "URL", f)
            strdescription = PublicStuff.ReadINI("InternetShortcut", "Description", f)
            CreateFav(currentitem, struri, strdescription, catid)
        Next
        LoadURLS(catid, True)
    End Sub
#End Region
#End Region
#Region "Search"
#Region "Refresh/Reload"
    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click, mnuRefreshCat.Click
        LoadURLS(tvwMain.SelectedNode.Tag.ToString, True)
    End Sub
#End Region
#Region "Quick Search Closed Captioneding"
    Private Sub btnQSClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQSClear.Click
        txtQuickSearch.Text = ""
        btnQSClear.Visible = False
        lSearchResultsStatus.Text = String.Empty
        ' Rerunning the selection handler restores the category's full list now that the search
        ' text is empty.
        tvwMain_AfterSelect(tvwMain, New TreeViewEventArgs(tvwMain.SelectedNode))
    End Sub

    Private Sub btnQSClear_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btnQSClear.MouseEnter
        btnQSClear.BorderStyle = BorderStyle.FixedSingle
        ' Entering one quick-search button clears the other's border, so only one looks
        ' highlighted at a time.
        cmdQSGo.BorderStyle = BorderStyle.None
    End Sub

    Private Sub btnQSClear_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnQSClear.MouseLeave
        ' Mono sends a Leave when the border changes under the cursor; only a real leave clears it.
        If Not btnQSClear.ClientRectangle.Contains(btnQSClear.PointToClient(Cursor.Position)) Then btnQSClear.BorderStyle = BorderStyle.None
    End Sub

    Private Sub cmdQSGo_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles cmdQSGo.MouseEnter
        cmdQSGo.BorderStyle = BorderStyle.FixedSingle
        btnQSClear.BorderStyle = BorderStyle.None
    End Sub

    Private Sub cmdQSGo_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdQSGo.MouseLeave
        If Not cmdQSGo.ClientRectangle.Contains(cmdQSGo.PointToClient(Cursor.Position)) Then cmdQSGo.BorderStyle = BorderStyle.None
    End Sub
#End Region
#End Region
#Region "Other functions"
    Private Sub mnuSetDefaultCat_Click(sender As Object, e As EventArgs) Handles mnuSetDefaultCat.Click
        Me.defaultnode = tvwMain.SelectedNode
        Me.mnuMoveTo.Text = "Move to " & defaultnode.Text
        Me.mnuMoveToEdit.Text = Me.mnuMoveTo.Text
        Me.mnuMoveTo.Enabled = True
        Me.mnuMoveToEdit.Enabled = True
    End Sub
    Private Sub mnuMoveTo_Click(sender As Object, e As EventArgs) Handles mnuMoveTo.Click, mnuMoveToEdit.Click
        If lstMain.SelectedItems.Count > 0 Then
            ' Moving is skipped when the list already shows the default category. Only the first
            ' selected item is moved.
            If tvwMain.SelectedNode IsNot Me.defaultnode Then
                Dim lvi As ListViewItem = lstMain.SelectedItems(0)
                Dim newcat As String = Me.defaultnode.Tag.ToString
                Dim fileName As String = lvi.Tag.ToString
                fileName = fileName.Substring(fileName.LastIndexOfAny("\/".ToCharArray) + 1)
                ' File.Move throws if a file with that name already exists in the target category.
                File.Move(lvi.Tag.ToString, newcat & "\" & fileName)
                Dim ii As Integer = lvi.Index
                lvi.Remove()
                ' Keeps the selection near the removed row: with 3 items, removing index 2 leaves
                ' 2 items, so ii drops to 1. Removing the only item gives -1, clamped to 0, and
                ' nothing is selected.
                If ii > lstMain.Items.Count - 1 Then ii = lstMain.Items.Count - 1
                If ii < 0 Then ii = 0
                If Me.lstMain.Items.Count > 0 Then Me.lstMain.Items.Item(ii).Selected = True
            End If
        Else
            MessageBox.Show("Please select a site from the window on the right before trying to move it to a different category.", "Having a hard time moving nothing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
#End Region
End Class
End Namespace
