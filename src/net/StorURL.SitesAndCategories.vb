Imports System.IO

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Path of the site file chosen by Copy. Paste reads it without clearing it, so one copied site
    ''' can be pasted into several categories.
    ''' </summary>
    Dim copiedSite As String
    ''' <summary>
    ''' Row under the left button since the last press on a site. MouseMove starts at most one drag
    ''' from it and clears it, and MouseUp clears it when no drag began.
    ''' </summary>
    Dim dragItem As ListViewItem

#Region "Sites"
    ''' <summary>
    ''' Writes a new site file into the selected category's folder from the AddSite dialog, then
    ''' reloads that category's list so the new row shows.
    ''' </summary>
    Private Sub mnuNewSite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewSite.Click, mnuPNewsite.Click, tvwPopupSite.Click
        ' The new site's folder comes from the selected node's Tag, so there is nowhere to put it
        ' without a selection.
        If tvwMain.SelectedNode Is Nothing Then
            MessageBox.Show("Please select a category on the left before adding a site to it.", "No category selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim frm As New AddSite
        frm.TopMost = KeepOnTop
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The category's folder is passed to CreateFav with any trailing backslash removed.
            CreateFav(frm.txtTitle.Text, frm.txtURL.Text, frm.txtDescription.Text, tvwMain.SelectedNode.Tag.ToString.TrimEnd("\"c))
            ' LoadURLS with clearList True empties the list first, so existing rows are not listed
            ' twice.
            LoadURLS(tvwMain.SelectedNode.Tag.ToString, True)
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' AddSite filled with the selected site; Save writes it anew under its (new) title.
    ''' </summary>
    Private Sub mnuProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProperties.Click, mnuEditSite.Click
        If lstMain.SelectedItems.Count = 0 Then Exit Sub
        ' Each row's Tag holds the site file path set by LoadURLS. Only the first selected row is
        ' edited.
        Dim siteFile As String = lstMain.SelectedItems(0).Tag.ToString
        ' ReadSite always returns three strings (title, URL, description), with "" where the file
        ' has fewer marked lines, so indexes 0 to 2 are in range.
        Dim data() As String = ReadSite(siteFile)
        Dim frm As New AddSite
        frm.TopMost = KeepOnTop
        frm.txtTitle.Text = data(0)
        frm.txtURL.Text = data(1)
        frm.txtDescription.Text = data(2)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The old file goes before the new one is written so that a changed title does not
            ' leave the site listed twice. The new file is written into the category selected in
            ' the tree.
            File.Delete(siteFile)
            CreateFav(frm.txtTitle.Text, frm.txtURL.Text, frm.txtDescription.Text, tvwMain.SelectedNode.Tag.ToString.TrimEnd("\"c))
            LoadURLS(tvwMain.SelectedNode.Tag.ToString, True)
            ' The info pane shows the site as saved.
            For Each lvi As ListViewItem In lstMain.Items
                ' Only rows whose title equals the saved title end up selected; if two sites share
                ' that title, both are selected.
                lvi.Selected = lvi.Text = frm.txtTitle.Text
            Next
            ' lstMain_Click fills the info pane from the first selected row.
            lstMain_Click(lstMain, EventArgs.Empty)
        End If
        frm.Dispose()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelete.Click, mnuDeleteSite.Click
        If lstMain.SelectedItems.Count = 0 Then Exit Sub
        Dim lvi As ListViewItem = lstMain.SelectedItems(0)
        If MessageBox.Show("Are you sure you want to delete " & lvi.Text & "?", "Delete site", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The file is deleted before the row is removed. The info pane is then emptied because
            ' it may still show the deleted site.
            File.Delete(lvi.Tag.ToString)
            lvi.Remove()
            lblInfoTitle.Text = Nothing
            lblInfoURL.Text = Nothing
            lblInfoDescription.Text = Nothing
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click, mnuCopySite.Click
        If lstMain.SelectedItems.Count = 0 Then Exit Sub
        ' Only the path is kept, not the contents, so a later paste copies the file as it is at
        ' that time.
        copiedSite = lstMain.SelectedItems(0).Tag.ToString
        ' Paste is enabled only once something has been copied.
        mnuPaste.Enabled = True
        btnPaste.Enabled = True
    End Sub

    ''' <summary>
    ''' A site of the same name already in the category is left as it is.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click
        If copiedSite Is Nothing Or tvwMain.SelectedNode Is Nothing Then Exit Sub
        ' The target keeps the source file's name: a site file Work\a copied into the category
        ' with folder Home\ becomes Home\a.
        Dim target As String = tvwMain.SelectedNode.Tag.ToString.TrimEnd("\"c) & "\" & Path.GetFileName(copiedSite)
        ' Pasting back into the site's own category hits this check, so nothing is duplicated.
        If Not File.Exists(target) Then File.Copy(copiedSite, target)
        LoadURLS(tvwMain.SelectedNode.Tag.ToString, True)
    End Sub
#End Region

#Region "Categories"
    Private Sub mnuNewMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewMain.Click, mnuPNewCat.Click, tvwPopUpMain.Click
        ' Nothing as the parent puts the new category directly in the profile's folder.
        NewCategory(Nothing)
    End Sub

    Private Sub mnuNewSub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewSub.Click, mnuPNewSub.Click, tvwPopUpSub.Click
        If tvwMain.SelectedNode Is Nothing Then
            MessageBox.Show("Please select the category on the left that the new one goes under.", "No category selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        NewCategory(tvwMain.SelectedNode)
    End Sub

    ''' <summary>
    ''' A folder at the profile's root (parent Nothing) or under the parent's folder, and its node.
    ''' </summary>
    Private Sub NewCategory(ByVal parent As TreeNode)
        Dim frm As New AddCategory
        frm.TopMost = KeepOnTop
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Root of the current profile, used when there is no parent.
            Dim folder As String = asp & "\Profiles\" & UserName
            If parent IsNot Nothing Then folder = parent.Tag.ToString.TrimEnd("\"c)
            ' The cleaned name is both the node text and the folder name. Rename and
            ' AddCategoryNodes rely on the two being equal.
            Dim tn As New TreeNode(SafeFileName(frm.txtTitle.Text))
            tn.Tag = folder & "\" & tn.Text
            ' CategoryInUse shows its own message when the folder already exists, so in that case
            ' nothing is created and the dialog's input is dropped.
            If Not CategoryInUse(tn.Tag.ToString) Then
                Directory.CreateDirectory(tn.Tag.ToString)
                If parent Is Nothing Then
                    tvwMain.Nodes.Add(tn)
                Else
                    parent.Nodes.Add(tn)
                    parent.Expand()
                End If
                ' Selecting the new node raises AfterSelect, which loads its still empty site
                ' list.
                tvwMain.SelectedNode = tn
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub mnuRenameCategory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRenameCategory.Click, tvwPopUpRename.Click
        Dim tn As TreeNode = tvwMain.SelectedNode
        If tn Is Nothing Then Exit Sub
        Dim frm As New AddCategory
        frm.TopMost = KeepOnTop
        frm.txtTitle.Text = tn.Text
        ' The dialog starts with the current name. Nothing happens if it is cancelled or the
        ' cleaned name is unchanged.
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK And SafeFileName(frm.txtTitle.Text) <> tn.Text Then
            Dim oldPath As String = tn.Tag.ToString.TrimEnd("\"c)
            ' Swaps the last path part. Example: oldPath C:\P\Work with node text Work (4 chars)
            ' keeps C:\P\ and gives C:\P\Jobs for the name Jobs. This works only because the node
            ' text equals the folder name.
            Dim newPath As String = oldPath.Substring(0, oldPath.Length - tn.Text.Length) & SafeFileName(frm.txtTitle.Text)
            If Not CategoryInUse(newPath) Then
                ' Directory.Move takes the subfolders and site files along with the folder.
                Directory.Move(oldPath, newPath)
                tn.Text = SafeFileName(frm.txtTitle.Text)
                ' Every node in this subtree still has a Tag that starts with oldPath, so that
                ' prefix is replaced all the way down.
                RetagNodes(tn, oldPath, newPath)
                ' The list is reloaded because its rows' Tags still point into the old folder.
                tvwMain_AfterSelect(tvwMain, New TreeViewEventArgs(tn))
            End If
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' True, once a message has said so, when the folder a new or renamed category would take is
    ''' there already.
    ''' </summary>
    Private Function CategoryInUse(ByVal folder As String) As Boolean
        If Not Directory.Exists(folder) Then Return False
        MessageBox.Show("There is already a category named " & Path.GetFileName(folder) & " here. Please choose another name.", "Category name in use", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function

    ''' <summary>
    ''' The node and those under it get their folders' new paths.
    ''' </summary>
    Private Sub RetagNodes(ByVal tn As TreeNode, ByVal oldPath As String, ByVal newPath As String)
        ' Example: Tag C:\P\Work\Old with oldPath C:\P\Work and newPath C:\P\Jobs becomes
        ' C:\P\Jobs\Old.
        If tn.Tag IsNot Nothing Then tn.Tag = newPath & tn.Tag.ToString.Substring(oldPath.Length)
        For Each child As TreeNode In tn.Nodes
            RetagNodes(child, oldPath, newPath)
        Next
    End Sub

    Private Sub tvwPopUpDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tvwPopUpDel.Click
        Dim tn As TreeNode = tvwMain.SelectedNode
        If tn Is Nothing Then Exit Sub
        If MessageBox.Show("Are you sure you want to delete the category " & tn.Text & " and everything in it?", "Delete category", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            ' The True argument deletes recursively, so every subcategory and site file inside
            ' goes too.
            Directory.Delete(tn.Tag.ToString, True)
            tn.Remove()
            ' The list is cleared because its rows point at files that no longer exist.
            lstMain.Items.Clear()
        End If
    End Sub
#End Region

#Region "Site list"
    Private Sub lstMain_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstMain.DoubleClick
        If lstMain.SelectedItems.Count = 0 Then Exit Sub
        ' With the preview pane shown, the site opens there using the URL that the click before
        ' the double-click placed in the info pane. Otherwise it is handed to OpenURL.
        If panBrowser.Visible Then
            PreviewURL(lblInfoURL.Text)
        Else
            OpenURL(BrowserTypes.DefaultBrowser)
        End If
    End Sub

    Private Sub lstMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstMain.SelectedIndexChanged
        ' Buttons and menus that act on a site follow whether any row is selected.
        Dim selected As Boolean = lstMain.SelectedItems.Count > 0
        btnOpenSite.Enabled = selected
        btnCopy.Enabled = selected
        btnExport.Enabled = selected
        mnuExportIE.Enabled = selected
        mnuScanSelected.Enabled = selected
        mnuEmail.Enabled = selected
    End Sub

    ''' <summary>
    ''' The arrow keys change the selection without a click, so the info pane follows here.
    ''' </summary>
    Private Sub lstMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMain.KeyUp
        ' The Ctrl and Shift flags are cleared here when the key is released.
        If e.KeyCode = Keys.ControlKey Then controlKeyDown = False
        If e.KeyCode = Keys.ShiftKey Then shiftKeyDown = False
        If (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down) And lstMain.SelectedItems.Count > 0 Then lstMain_Click(lstMain, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The right button shows the site popup for the site under the cursor; the left button may
    ''' start dragging the site onto a category (held Ctrl copies it, else it moves).
    ''' </summary>
    Private Sub lstMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMain.MouseDown
        ' GetItemAt returns Nothing over empty space, and then the press is ignored.
        Dim lvi As ListViewItem = lstMain.GetItemAt(e.X, e.Y)
        If lvi Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The row under the cursor is selected first, so the popup acts on the site that was
            ' right-clicked.
            lvi.Selected = True
            lstMain_Click(lstMain, EventArgs.Empty)
            mnuSitePopup.Show(lstMain, New Point(e.X, e.Y))
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' The drag only starts on the next MouseMove, so a plain click just selects the row.
            dragItem = lvi
        End If
    End Sub

    Private Sub lstMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMain.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left And dragItem IsNot Nothing Then
            Dim lvi As ListViewItem = dragItem
            ' The field is cleared before DoDragDrop so further mouse moves do not start a second
            ' drag.
            dragItem = Nothing
            ' DoDragDrop returns only once the drop is over; tvwMain_DragDrop does the copy or
            ' move.
            lstMain.DoDragDrop(lvi, DragDropEffects.Move Or DragDropEffects.Copy)
            ' Mono's list is still in its own mouse-move here, which reads the dragged row's index
            ' after this returns: the row of a moved site goes once that has returned.
            If Not File.Exists(lvi.Tag.ToString) Then BeginInvoke(New MethodInvoker(AddressOf lvi.Remove))
        End If
    End Sub

    Private Sub lstMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMain.MouseUp
        ' A release without any movement ends the pending drag.
        dragItem = Nothing
    End Sub

    ''' <summary>
    ''' Only a dragged ListViewItem can be dropped. DragDrop reads the copy or move choice made here
    ''' from e.Effect.
    ''' </summary>
    Private Sub tvwMain_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwMain.DragOver
        ' KeyState 8 is the Ctrl key.
        If Not e.Data.GetDataPresent(GetType(ListViewItem)) Then
            e.Effect = DragDropEffects.None
        ElseIf (e.KeyState And 8) = 8 Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwMain.DragDrop
        ' The drop point arrives in screen coordinates and is converted to the tree's own
        ' coordinates to find the node.
        Dim tn As TreeNode = tvwMain.GetNodeAt(tvwMain.PointToClient(New Point(e.X, e.Y)))
        Dim lvi As ListViewItem = CType(e.Data.GetData(GetType(ListViewItem)), ListViewItem)
        If tn Is Nothing Or lvi Is Nothing Then Exit Sub
        ' Dropping on the category being shown does nothing, since the list only holds that
        ' category's sites.
        If tn Is tvwMain.SelectedNode Or tn.Tag Is Nothing Then Exit Sub
        Dim target As String = tn.Tag.ToString.TrimEnd("\"c) & "\" & Path.GetFileName(lvi.Tag.ToString)
        ' As with Paste, an existing site of the same file name in the target is left as it is.
        If File.Exists(target) Then Exit Sub
        If e.Effect = DragDropEffects.Copy Then
            File.Copy(lvi.Tag.ToString, target)
        Else
            ' After a move the source file is gone, and lstMain_MouseMove checks for exactly that
            ' to drop the row.
            File.Move(lvi.Tag.ToString, target)
        End If
    End Sub
#End Region

End Class
End Namespace
