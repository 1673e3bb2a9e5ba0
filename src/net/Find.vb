' Searches the user's bookmark files on disk and lists the matches in a window, from which a match
' can be opened in a browser or its URL copied. A search starts either at the profile folder under
' the startup path or at the single folder in selectedPath. SearchAll or SearchSelected walks the
' folder and hands each file to SearchFile, which parses title, URL and description and adds a
' result row on a match. Each row holds the title as its text, the category and URL as subitems
' and the description in its Tag. The selection, popup menu and link label handlers all read the
' URL back from subitem 2. Window height and width are kept in shared variables, so a new search
' restores the last size.
Imports System.IO

Namespace StorURL.net
Public Class Find

    ''' <summary>
    ''' The size is set after InitializeComponent, so the values passed here override whatever size
    ''' the designer gave the form.
    ''' </summary>
    Public Sub New(ByVal width As Integer, ByVal height As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Width = width
        Me.Height = height

    End Sub

    Public Sub New()
        ' The parameterless form opens at 446 by 415.
        Me.New(446, 415)
    End Sub


    ''' <summary>
    ''' Folder searched when the selected-category box is checked. SearchSelected refuses the value
    ''' "!!All!!" rather than reading it as a path.
    ''' </summary>
    Public selectedPath As String

    Private Sub txtDescription_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.GotFocus

        lstResults.Focus()

    End Sub

    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click

        Dim foldername As String
        Dim tn As TreeNode
        Dim allSearchers As IEnumerator

        'Make sure the results listbox is empty
        Me.lstResults.Items.Clear()

        'restore the min size limiting
        Me.MinimumSize = New Size(446, 398)

        'Restore size and make the window resizable
        Me.Height = searchWindowHeight
        ' searchWindowHeight is kept current by Find_Resize, so a new search reopens at the height
        ' the user last dragged to. The border is made sizable again on each search.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

        'Make sure the desc box is empty
        Me.txtDescription.Text = ""


        ' Root of this user's bookmarks. SearchAll gets it with isRootFolder True, so files lying
        ' directly in it are skipped and only its subfolders are read.
        foldername = Application.StartupPath + "\Profiles\" + UserName

        ' Both branches pass the same three field flags that txtQuery_TextChanged and
        ' chkTitle_CheckedChanged check before enabling this button.
        If chkSelectedCat.Checked Then
            SearchSelected(txtQuery.Text, selectedPath, chkTitle.Checked, chkURL.Checked, chkDescription.Checked)
        Else
            SearchAll(txtQuery.Text, foldername, chkTitle.Checked, chkURL.Checked, chkDescription.Checked, True)
        End If
        Exit Sub 'Stop right here


        Try

            allSearchers = mainForm.tvwMain.Nodes.GetEnumerator
            While allSearchers.MoveNext
                tn = allSearchers.Current
                'if the selected node is an actually folder(not the "All Folders")  
                If tn.Tag.ToString <> "!!All!!" Then
                    'make the folder selected in the treeview
                    mainForm.tvwMain.SelectedNode = tn

                    'call search on it
                    Search(mainForm.tvwMain.SelectedNode)
                End If
            End While

        Finally
            'clean up
            If TypeOf allSearchers Is IDisposable Then
                DirectCast(allSearchers, IDisposable).Dispose()
            End If
        End Try

    End Sub
    Private Sub SearchSelected(ByVal needle As String, ByVal folder As String, ByVal search_title As Boolean, ByVal search_url As Boolean, ByVal search_description As Boolean)

        ' "!!All!!" stands for the All Links category, not a folder, so the user gets a warning
        ' and nothing is read.
        If folder = "!!All!!" Then
            MessageBox.Show("Cannot search the All Links category. If you want to search your database, uncheck the """"selected category"""" option and try again.", "Can't search that folder", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        Dim filename, localFolder As String

        ' Only files directly in this folder are searched; subfolders are not visited here.
        For Each filename In Directory.GetFiles(folder)
            ' The category shown in the results is the path after the profile folder. "\Profiles\"
            ' is 10 characters, plus the name, plus 1 for the next backslash. For
            ' "C:\App\Profiles\bob\Work\Dev", IndexOf gives 6, 6 + 3 + 11 = 20, and the substring
            ' is "Work\Dev".
            localFolder = folder.Substring(folder.IndexOf("\Profiles\" & UserName) + UserName.Length + 11)
            SearchFile(filename, localFolder, needle, search_title, search_url, search_description, chkCaseSensitive.Checked)
        Next

    End Sub
    ''' <summary>
    ''' Depth-first walk: a folder's own files come first, then each subfolder in turn, so results
    ''' are listed folder by folder.
    ''' </summary>
    Private Sub SearchAll(ByVal needle As String, ByVal parentfolder As String, ByVal search_title As Boolean, ByVal search_url As Boolean, ByVal search_description As Boolean, ByVal isRootFolder As Boolean)

        Dim filename, folder, localFolder As String

        'first, scan for links in this folder
        If Not isRootFolder Then
            For Each filename In Directory.GetFiles(parentfolder)
                ' Same category offset as in SearchSelected: the text after
                ' "\Profiles\<UserName>\".
                localFolder = parentfolder.Substring(parentfolder.IndexOf("\Profiles\" & UserName) + UserName.Length + 11)
                SearchFile(filename, localFolder, needle, search_title, search_url, search_description, chkCaseSensitive.Checked)
            Next
        End If

        'then, scan subfolders
        For Each folder In Directory.GetDirectories(parentfolder)
            ' Every level below the root passes False, so only the top call skips its own files.
            SearchAll(needle, folder, search_title, search_url, search_description, False)
        Next

    End Sub
    ''' <summary>
    ''' A bookmark file is read as colon-prefixed lines. The first is the title, the second the URL,
    ''' the third starts the description. Lines without a leading colon are ignored until the
    ''' description begins.
    ''' </summary>
    Private Sub SearchFile(ByVal file As String, ByVal category As String, ByVal needle As String, ByVal search_title As Boolean, ByVal search_url As Boolean, ByVal search_description As Boolean, ByVal case_sensitive As Boolean)

        Dim counter As Integer = 0
        Dim inLine As String
        Dim reader As System.IO.StreamReader
        Dim title As String = ""
        Dim url As String = ""
        Dim description As String = ""

        'load the bookmark file into a stream reader, and analyze it 
        reader = New System.IO.StreamReader(file)
        While reader.Peek <> -1
            inLine = reader.ReadLine()
            'incoming line is not blank, and begins with :
            If inLine <> "" And inLine.StartsWith(":") Then

                ' counter counts only colon lines, so blank or other lines before the description
                ' do not shift which field a line fills.
                Select Case counter
                    Case 0 'title 
                        ' Mid from position 2 drops the leading colon.
                        inLine = Mid(inLine, 2)
                        title = inLine
                    Case 1 ' and URL
                        inLine = Mid(inLine, 2)
                        url = inLine
                    Case 2 'description
                        inLine = Mid(inLine, 2)
                        description = inLine & vbCrLf
                        ' Everything after the first description line is appended unchanged,
                        ' colons or not, and reading stops there.
                        description &= reader.ReadToEnd
                        Exit While
                End Select

                counter += 1

            End If
        End While

        'close the file 
        reader.Close()
        ' The file is closed before matching, so the file is released even when no result is
        ' added.
        reader.Dispose()

        'replace markup text with newline characters
        description = description.Replace("[br]", Environment.NewLine)
        'And limit the number of new lines for a reasonable rich text display
        description = LimitNewLines(description)

        'search this result for the query text, and add it to the ListView if found
        Dim isMatch As Boolean = False

        ' The fields are tested in the order title, URL, description. Once one matches, the later
        ' ones are not examined. Case-insensitive matching lowercases both sides. For example,
        ' needle "News" finds "latest news" only when case_sensitive is False.
        If search_title Then
            If case_sensitive Then
                If Not isMatch Then
                    isMatch = title.Contains(needle)
                End If
            Else
                If Not isMatch Then
                    isMatch = title.ToLower.Contains(needle.ToLower)
                End If
            End If
        End If

        If search_url Then
            If case_sensitive Then
                If Not isMatch Then
                    isMatch = url.Contains(needle)
                End If
            Else
                If Not isMatch Then
                    isMatch = url.ToLower.Contains(needle.ToLower)
                End If
            End If
        End If

        If search_description Then
            If case_sensitive Then
                If Not isMatch Then
                    isMatch = description.Contains(needle)
                End If
            Else
                If Not isMatch Then
                    isMatch = description.ToLower.Contains(needle.ToLower)
                End If
            End If
        End If

        ' Column layout: text is the title, subitem 1 the category, subitem 2 the URL. The
        ' description goes in Tag, where lstResults_SelectedIndexChanged reads it back.
        If isMatch Then
            Dim lisNewItem As New ListViewItem
            lisNewItem.Text = title
            lisNewItem.SubItems.Add(category)
            lisNewItem.SubItems.Add(url)
            lisNewItem.Tag = description
            Me.lstResults.Items.Add(lisNewItem)
        End If

    End Sub
    ''' <summary>
    ''' Each Replace is one left-to-right pass, applied for runs of four, then three, then two line
    ''' breaks. Five breaks become two after the first pass and one after the last. Blank lines
    ''' between paragraphs therefore disappear.
    ''' </summary>
    Private Function LimitNewLines(ByVal input As String) As String

        input = input.Replace(Environment.NewLine & Environment.NewLine & Environment.NewLine & Environment.NewLine, Environment.NewLine)
        input = input.Replace(Environment.NewLine & Environment.NewLine & Environment.NewLine, Environment.NewLine)
        input = input.Replace(Environment.NewLine & Environment.NewLine, Environment.NewLine)

        Return input

    End Function
    Private Sub Search(ByVal parentNode As Object)

        Dim tn As TreeNode = CType(parentNode, TreeNode)
        Dim AfterSelectArgs As New TreeViewEventArgs(tn)
        Dim searchSuccess As Boolean
        Dim searchChildren As IEnumerator
        Dim itm As TreeNode
        Dim lisNewItem As ListViewItem

        'Call tvwMain_AfterSelect for the parent node, populating
        'the ListView with each folders links
        mainForm.tvwMain_AfterSelect(mainForm.tvwMain, AfterSelectArgs)


        'Loop through the lstMain, making each item selected then
        'call lstMain_Click populating the global info variable
        'with each items information
        For i As Integer = 0 To mainForm.lstMain.Items.Count - 1

            mainForm.lstMain.Items(i).Selected = True
            mainForm.lstMain_Click(mainForm.lstMain, EventArgs.Empty)

            'this is where the actual searching takes place
            searchSuccess = False
            If chkTitle.Checked _
            And mainForm.lblInfoTitle.Text.IndexOf(txtQuery.Text) > -1 Then
                searchSuccess = True
            End If
            If chkURL.Checked _
            And mainForm.lblInfoURL.Text.IndexOf(txtQuery.Text) > -1 Then
                searchSuccess = True
            End If
            If chkDescription.Checked _
            And mainForm.lblInfoDescription.Text.IndexOf(txtQuery.Text) > -1 Then
                searchSuccess = True
            End If

            If searchSuccess Then
                lisNewItem = New ListViewItem

                lisNewItem.Text = mainForm.lblInfoTitle.Text
                lisNewItem.SubItems.Add(tn.FullPath)
                lisNewItem.SubItems.Add(mainForm.lblInfoURL.Text)
                lisNewItem.SubItems.Add(mainForm.lblInfoDescription.Text)
                lisNewItem.Tag = tn

                Me.lstResults.Items.Add(lisNewItem)

            End If

        Next

        'loop through all the children and search those too
        Try

            searchChildren = tn.Nodes.GetEnumerator()
            While searchChildren.MoveNext
                itm = searchChildren.Current
                Search(itm)
            End While

        Finally
            'clean up
            If TypeOf searchChildren Is IDisposable Then
                DirectCast(searchChildren, IDisposable).Dispose()
            End If
        End Try

    End Sub

    Private Sub lstResults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResults.Click

        If lstResults.Items.Count > 0 Then

        End If

    End Sub
    ''' <summary>
    ''' The URL is in subitem 2 and is handed to the shell, which opens it with the program
    ''' associated with it.
    ''' </summary>
    Private Sub lstResults_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResults.DoubleClick

        If lstResults.Items.Count > 0 Then
            Process.Start(lstResults.SelectedItems.Item(0).SubItems.Item(2).Text)
        End If

    End Sub
    Private Sub lstResults_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstResults.MouseDown

    End Sub

    ''' <summary>
    ''' The default browser is used only when the list has rows. OpenURL then also requires a
    ''' selected row.
    ''' </summary>
    Private Sub mnuOpenDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenDefault.Click

        If lstResults.Items.Count > 0 Then
            OpenURL(BrowserTypes.DefaultBrowser)
        End If

    End Sub
    ''' <summary>
    ''' Does nothing without a selected result row. For the default browser, the URL itself is the
    ''' file to start, so the shell opens it with its associated program. For the other choices, the
    ''' configured browser executable gets the URL as its argument.
    ''' </summary>
    Private Sub OpenURL(ByVal WhatBrowser As BrowserTypes)
        If lstResults.SelectedItems.Count = 0 Then Exit Sub

        Dim psInfo As New ProcessStartInfo

        'set the URI to the current one....I guess for FF this isn't necessary, but
        'sometimes it is ...cough IE Cough
        psInfo.Arguments = lstResults.SelectedItems.Item(0).SubItems.Item(2).Text

        'now load that sucker bro
        Select Case WhatBrowser
            Case BrowserTypes.DefaultBrowser
                ' For the default browser, the URL itself is the file to start. The arguments are
                ' emptied so the URL is not passed twice.
                psInfo.FileName = lstResults.SelectedItems.Item(0).SubItems.Item(2).Text
                psInfo.Arguments = ""
            ' These entries can only be clicked once Find_Load has enabled them because the
            ' matching path is set.
            Case BrowserTypes.InternetExplorer
                psInfo.FileName = IEPath
            Case BrowserTypes.Firefox
                psInfo.FileName = FFPath
            Case BrowserTypes.Mozilla
                psInfo.FileName = MozPath
            Case BrowserTypes.Opera
                psInfo.FileName = OpPath
            Case BrowserTypes.Other
                psInfo.FileName = OtherPath
        End Select

        Process.Start(psInfo)
        psInfo = Nothing

    End Sub
    Private Sub mnuIE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIE.Click

        OpenURL(BrowserTypes.InternetExplorer)

    End Sub
    Private Sub mnuMoz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoz.Click

        OpenURL(BrowserTypes.Mozilla)

    End Sub
    Private Sub mnuFF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFF.Click

        OpenURL(BrowserTypes.Firefox)

    End Sub
    Private Sub mnuOpera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpera.Click

        OpenURL(BrowserTypes.Opera)

    End Sub
    Private Sub mnuOther_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOther.Click

        OpenURL(BrowserTypes.Other)

    End Sub

    ''' <summary>
    ''' Each time the window is activated, the old query is selected, so typing replaces it.
    ''' </summary>
    Private Sub Find_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtQuery.SelectAll()
        txtQuery.Focus()
    End Sub

    ''' <summary>
    ''' A browser menu entry is enabled only when its configured path is not empty. The URL label
    ''' gets the same popup menu as the results list.
    ''' </summary>
    Private Sub Find_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Turn on available browsers
        If IEPath <> "" Then : Me.mnuIE.Enabled = True : End If
        If FFPath <> "" Then : Me.mnuFF.Enabled = True : End If
        If MozPath <> "" Then : Me.mnuMoz.Enabled = True : End If
        If OpPath <> "" Then : Me.mnuOpera.Enabled = True : End If
        If OtherPath <> "" Then : Me.mnuOther.Enabled = True : End If

        'Disable context menu on the description textbox(that works)
        Me.txtDescription.ContextMenu = New System.Windows.Forms.ContextMenu
        'Assign the context menu to the lbl_URL label, This Should Work too
        Me.lbl_URL.ContextMenu = mnuPopUp

    End Sub
    ''' <summary>
    ''' Disposing the form closes the window.
    ''' </summary>
    Private Sub cmdDone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDone.Click

        Me.Dispose()

    End Sub

    ''' <summary>
    ''' The description shown is the Tag stored by SearchFile. The link label and its tooltip take
    ''' the URL from subitem 2.
    ''' </summary>
    Private Sub lstResults_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResults.SelectedIndexChanged

        If lstResults.SelectedItems.Count > 0 Then

            Me.txtDescription.Text = lstResults.SelectedItems(0).Tag.ToString
            Me.lbl_URL.Text = lstResults.SelectedItems(0).SubItems(2).Text

            Me.tt.SetToolTip(lbl_URL, lbl_URL.Text & Environment.NewLine & "Click to open, Right click for options")

        End If

    End Sub


    ''' <summary>
    ''' The popup opens at the mouse position within the list, and only when a row is selected.
    ''' </summary>
    Private Sub lstResults_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstResults.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right And lstResults.SelectedItems.Count > 0 Then

            Me.mnuPopUp.Show(Me.lstResults, New Point(e.X, e.Y))
        End If

    End Sub


    ''' <summary>
    ''' Search is enabled only with a non-empty query and at least one field checked.
    ''' chkTitle_CheckedChanged repeats this test, and the two must stay in step.
    ''' </summary>
    Private Sub txtQuery_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuery.TextChanged
        If int2bool(txtQuery.Text.Length) And (Me.chkTitle.Checked Or Me.chkURL.Checked Or Me.chkDescription.Checked) Then
            Me.cmdSearch.Enabled = True
        Else
            Me.cmdSearch.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Integer to Boolean: zero gives False and any other value gives True, so a text length of 3
    ''' gives True.
    ''' </summary>
    Private Function int2bool(ByVal input As Integer) As Boolean

        If input Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' A single handler serves all three field boxes, so unchecking the last one disables Search
    ''' even when there is a query.
    ''' </summary>
    Private Sub chkTitle_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTitle.CheckedChanged, chkURL.CheckedChanged, chkDescription.CheckedChanged
        If int2bool(txtQuery.Text.Length) And (Me.chkTitle.Checked Or Me.chkURL.Checked Or Me.chkDescription.Checked) Then
            Me.cmdSearch.Enabled = True
        Else
            Me.cmdSearch.Enabled = False
        End If
    End Sub

    Private Sub lbl_URL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A left click on a non-empty label opens the URL through the shell. A right click is left to
    ''' the label's context menu.
    ''' </summary>
    Private Sub lbl_URL_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl_URL.MouseUp

        If Me.lbl_URL.Text <> String.Empty Then

            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    Process.Start(lbl_URL.Text)

                Case Windows.Forms.MouseButtons.Right
                    'nothing to do here, the label's context menu handles the right click

            End Select

        End If

    End Sub

    ''' <summary>
    ''' These shared values are read by cmdSearch_Click, so the size a user picks carries over to
    ''' the next search.
    ''' </summary>
    Private Sub Find_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'set the search window's height
        searchWindowHeight = Me.Height

        searchWindowWidth = Me.Width

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click

        ' Copies the URL column of the first selected row, and does nothing without a selection.
        If lstResults.SelectedItems.Count > 0 Then Clipboard.SetText(lstResults.SelectedItems.Item(0).SubItems.Item(2).Text)

    End Sub
End Class
End Namespace
