Imports System.IO

Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Designer-owned container, disposed with the form in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents MenuSystem As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImpExp As System.Windows.Forms.MenuItem

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Variables, structures and such"
    Private previewSize As Integer = 200
    Private importbgw As System.ComponentModel.BackgroundWorker
    Private wait As PleaseWait
    ''' <summary>
    ''' Cleared on release by lstMain_KeyUp.
    ''' </summary>
    Private controlKeyDown, shiftKeyDown As Boolean
    ''' <summary>
    ''' ScanLinks resets this at the start of each scan and checks it before each site; mnuScanAll
    ''' reads it afterwards to skip the summary.
    ''' </summary>
    Friend abortScan As Boolean
    ''' <summary>
    ''' Created once with the form. ShowFloatingToolbar only changes its visibility.
    ''' </summary>
    Friend floatingtoolbar As New BookmarkBar
    Friend WithEvents favmenu As New ContextMenuStrip
#End Region

#Region "Start"
    Private Sub StorURL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler Me.Closing, AddressOf StorURL_Closing
        AddHandler Me.KeyDown, AddressOf StorURL_KeyDown
        AddHandler Me.KeyUp, AddressOf StorURL_KeyUp
        AddHandler tvwMain.BeforeExpand, AddressOf tvwMain_BeforeExpand

        ' Stored in mainForm so other code can reach this form.
        mainForm = Me
        UserName = Environment.UserName
        ' CreateDirectory does nothing if the folder exists. It makes sure LoadDatabase's
        ' GetDirectories has a profile folder to read.
        Directory.CreateDirectory(asp & "\Profiles\" & UserName)
        ReadOptions(UserName)
        ' Saved position and size for this user. The current value is the default when nothing has
        ' been saved yet.
        Me.Left = CInt(GetSetting("StorURL", UserName & "\General", "Left", Me.Left.ToString))
        Me.Top = CInt(GetSetting("StorURL", UserName & "\General", "Top", Me.Top.ToString))
        Me.Width = CInt(GetSetting("StorURL", UserName & "\General", "Width", Me.Width.ToString))
        Me.Height = CInt(GetSetting("StorURL", UserName & "\General", "Height", Me.Height.ToString))

        ' AndAlso means nobody is prompted unless protection is on. The typed text goes through
        ' Encrypt and is compared with the stored Password.
        If PasswordProtect AndAlso Encrypt(InputBox("This copy of StorURL is password protected. Enter the password:", "StorURL")) <> Password Then
            MessageBox.Show("The password is not correct.", "StorURL", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' Closed once the start is over: closing a form inside its own Load is not safe.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Return
        End If

        ' Reached only when the password check passed or was not needed.
        LoadDatabase(UserName)
    End Sub

    ''' <summary>
    ''' Fills the tree with one node per category folder of the profile, nested as the folders are.
    ''' </summary>
    Friend Sub LoadDatabase(ByVal un As String)
        tvwMain.Nodes.Clear()
        lstMain.Items.Clear()
        AddCategoryNodes(tvwMain.Nodes, asp & "\Profiles\" & un)
        ' Selecting the first node raises AfterSelect, which fills the site list.
        If tvwMain.Nodes.Count > 0 Then tvwMain.SelectedNode = tvwMain.Nodes(0)
    End Sub

    Private Sub AddCategoryNodes(ByVal nodes As TreeNodeCollection, ByVal folder As String)
        ' Only folders become nodes; the files in them are sites, which LoadURLS reads.
        For Each subfolder As String In Directory.GetDirectories(folder)
            Dim tn As TreeNode = nodes.Add(Path.GetFileName(subfolder))
            ' The full folder path in Tag is what site edits, rename, delete and drag-and-drop all
            ' work from.
            tn.Tag = subfolder
            AddCategoryNodes(tn.Nodes, subfolder)
        Next
    End Sub

    ''' <summary>
    ''' Lists the sites of a category folder; the item's Tag is the site file's path.
    ''' </summary>
    Friend Sub LoadURLS(ByVal folder As String, ByVal clearList As Boolean)
        ' With False, the folder's sites are appended after the rows already listed.
        If clearList Then lstMain.Items.Clear()
        ' BeginUpdate and EndUpdate stop the list redrawing once per added row.
        lstMain.BeginUpdate()
        For Each f As String In Directory.GetFiles(folder)
            Dim site() As String = ReadSite(f)
            ' Columns are title, URL and an empty Error Message column, which ScanLinks fills
            ' later.
            Dim lvi As New ListViewItem(site(0), 2)
            lvi.SubItems.Add(site(1))
            lvi.SubItems.Add("")
            lvi.Tag = f
            lstMain.Items.Add(lvi)
        Next
        lstMain.EndUpdate()
    End Sub

    ''' <summary>
    ''' A site file's title, URL and description: the lines starting with ":" in that order, the
    ''' description running to the end of the file.
    ''' </summary>
    Friend Function ReadSite(ByVal file As String) As String()
        ' Three empty strings, so any part the file lacks stays "".
        Dim site() As String = {"", "", ""}
        Dim counter As Integer = 0
        Dim reader As New StreamReader(file)
        ' Lines not starting with ":" are skipped. Reading stops at the end of the file or after
        ' the third marked line.
        While reader.Peek <> -1 And counter < 3
            Dim inLine As String = reader.ReadLine
            If inLine.StartsWith(":") Then
                site(counter) = inLine.Substring(1)
                ' Example: lines ":T", ":U", ":D", "more" give the description D, a line break,
                ' then more, with trailing whitespace trimmed. ReadToEnd also ends the loop.
                If counter = 2 Then site(2) = (site(2) & vbCrLf & reader.ReadToEnd).TrimEnd
                counter += 1
            End If
        End While
        reader.Close()
        Return site
    End Function

    Friend Sub tvwMain_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvwMain.AfterSelect
        ' Nodes without a Tag have no folder to list.
        If e.Node Is Nothing OrElse e.Node.Tag Is Nothing Then Return
        LoadURLS(e.Node.Tag.ToString, True)
    End Sub

    Friend Sub lstMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstMain.Click
        If lstMain.SelectedItems.Count = 0 Then Return
        Dim site() As String = ReadSite(lstMain.SelectedItems(0).Tag.ToString)
        lblInfoTitle.Text = site(0)
        lblInfoURL.Text = site(1)
        ' "[br]" markers in the description become line breaks.
        lblInfoDescription.Text = site(2).Replace("[br]", vbCrLf)
    End Sub

    Private Sub tvwMain_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tvwMain.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Return
        Dim tn As TreeNode = tvwMain.GetNodeAt(e.X, e.Y)
        ' Over empty space the selection stays as it was, and the popup then acts on that
        ' category.
        If tn IsNot Nothing Then tvwMain.SelectedNode = tn
        tvwPopup.Show(tvwMain, e.Location)
    End Sub
#End Region

End Class
End Namespace
