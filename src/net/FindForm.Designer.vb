Namespace StorURL.net
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Find
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Find))
        Me.lblCaption01 = New System.Windows.Forms.Label
        Me.txtQuery = New System.Windows.Forms.TextBox
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkTitle = New System.Windows.Forms.CheckBox
        Me.chkURL = New System.Windows.Forms.CheckBox
        Me.chkDescription = New System.Windows.Forms.CheckBox
        Me.mnuPopUp = New System.Windows.Forms.ContextMenu
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuOpenURL = New System.Windows.Forms.MenuItem
        Me.mnuOpenDefault = New System.Windows.Forms.MenuItem
        Me.sep01 = New System.Windows.Forms.MenuItem
        Me.mnuIE = New System.Windows.Forms.MenuItem
        Me.mnuFF = New System.Windows.Forms.MenuItem
        Me.mnuMoz = New System.Windows.Forms.MenuItem
        Me.mnuOpera = New System.Windows.Forms.MenuItem
        Me.mnuOther = New System.Windows.Forms.MenuItem
        Me.cmdDone = New System.Windows.Forms.Button
        Me.pSearchPanel = New System.Windows.Forms.Panel
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.chkSelectedCat = New System.Windows.Forms.CheckBox
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lbl_URL = New System.Windows.Forms.Label
        Me.lstResults = New System.Windows.Forms.ListView
        Me.chTitle = New System.Windows.Forms.ColumnHeader
        Me.chCategory = New System.Windows.Forms.ColumnHeader
        Me.chURL = New System.Windows.Forms.ColumnHeader
        Me.pSearchResults = New System.Windows.Forms.GroupBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.pSearchPanel.SuspendLayout()
        Me.pSearchResults.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCaption01
        '
        Me.lblCaption01.Location = New System.Drawing.Point(2, 8)
        Me.lblCaption01.Name = "lblCaption01"
        Me.lblCaption01.Size = New System.Drawing.Size(92, 18)
        Me.lblCaption01.TabIndex = 2
        Me.lblCaption01.Text = "Search Query:"
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(97, 4)
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(257, 22)
        Me.txtQuery.TabIndex = 0
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.Enabled = False
        Me.cmdSearch.Location = New System.Drawing.Point(360, 3)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(75, 25)
        Me.cmdSearch.TabIndex = 2
        Me.cmdSearch.Text = "&Search"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(2, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Sections:"
        '
        'chkTitle
        '
        Me.chkTitle.Checked = True
        Me.chkTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTitle.Location = New System.Drawing.Point(98, 34)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Size = New System.Drawing.Size(70, 18)
        Me.chkTitle.TabIndex = 3
        Me.chkTitle.Text = "Title"
        '
        'chkURL
        '
        Me.chkURL.Checked = True
        Me.chkURL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkURL.Location = New System.Drawing.Point(174, 34)
        Me.chkURL.Name = "chkURL"
        Me.chkURL.Size = New System.Drawing.Size(70, 18)
        Me.chkURL.TabIndex = 4
        Me.chkURL.Text = "URL"
        '
        'chkDescription
        '
        Me.chkDescription.Checked = True
        Me.chkDescription.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDescription.Location = New System.Drawing.Point(250, 34)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.Size = New System.Drawing.Size(92, 18)
        Me.chkDescription.TabIndex = 5
        Me.chkDescription.Text = "Description"
        '
        'mnuPopUp
        '
        Me.mnuPopUp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCopy, Me.mnuOpenURL})
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 0
        Me.mnuCopy.Text = "Copy URL"
        '
        'mnuOpenURL
        '
        Me.mnuOpenURL.Index = 1
        Me.mnuOpenURL.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenDefault, Me.sep01, Me.mnuIE, Me.mnuFF, Me.mnuMoz, Me.mnuOpera, Me.mnuOther})
        Me.mnuOpenURL.Text = "Open URL"
        '
        'mnuOpenDefault
        '
        Me.mnuOpenDefault.DefaultItem = True
        Me.mnuOpenDefault.Index = 0
        Me.mnuOpenDefault.Text = "Default Browser"
        '
        'sep01
        '
        Me.sep01.Index = 1
        Me.sep01.Text = "-"
        '
        'mnuIE
        '
        Me.mnuIE.Enabled = False
        Me.mnuIE.Index = 2
        Me.mnuIE.Text = "Internet Explorer"
        '
        'mnuFF
        '
        Me.mnuFF.Enabled = False
        Me.mnuFF.Index = 3
        Me.mnuFF.Text = "Firefox"
        '
        'mnuMoz
        '
        Me.mnuMoz.Enabled = False
        Me.mnuMoz.Index = 4
        Me.mnuMoz.Text = "Mozilla"
        '
        'mnuOpera
        '
        Me.mnuOpera.Enabled = False
        Me.mnuOpera.Index = 5
        Me.mnuOpera.Text = "Opera"
        '
        'mnuOther
        '
        Me.mnuOther.Enabled = False
        Me.mnuOther.Index = 6
        Me.mnuOther.Text = "Other"
        '
        'cmdDone
        '
        Me.cmdDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDone.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdDone.Location = New System.Drawing.Point(360, 32)
        Me.cmdDone.Name = "cmdDone"
        Me.cmdDone.Size = New System.Drawing.Size(75, 25)
        Me.cmdDone.TabIndex = 100
        Me.cmdDone.Text = "&Cancel"
        '
        'pSearchPanel
        '
        Me.pSearchPanel.BackColor = System.Drawing.SystemColors.Control
        Me.pSearchPanel.Controls.Add(Me.chkCaseSensitive)
        Me.pSearchPanel.Controls.Add(Me.chkSelectedCat)
        Me.pSearchPanel.Controls.Add(Me.chkDescription)
        Me.pSearchPanel.Controls.Add(Me.cmdDone)
        Me.pSearchPanel.Controls.Add(Me.chkURL)
        Me.pSearchPanel.Controls.Add(Me.chkTitle)
        Me.pSearchPanel.Controls.Add(Me.Label1)
        Me.pSearchPanel.Controls.Add(Me.cmdSearch)
        Me.pSearchPanel.Controls.Add(Me.txtQuery)
        Me.pSearchPanel.Controls.Add(Me.lblCaption01)
        Me.pSearchPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pSearchPanel.Location = New System.Drawing.Point(0, 0)
        Me.pSearchPanel.Name = "pSearchPanel"
        Me.pSearchPanel.Size = New System.Drawing.Size(440, 109)
        Me.pSearchPanel.TabIndex = 101
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.AutoSize = True
        Me.chkCaseSensitive.Location = New System.Drawing.Point(98, 82)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.Size = New System.Drawing.Size(111, 20)
        Me.chkCaseSensitive.TabIndex = 102
        Me.chkCaseSensitive.Text = "Case sensitive"
        Me.chkCaseSensitive.UseVisualStyleBackColor = True
        '
        'chkSelectedCat
        '
        Me.chkSelectedCat.AutoSize = True
        Me.chkSelectedCat.Location = New System.Drawing.Point(98, 57)
        Me.chkSelectedCat.Name = "chkSelectedCat"
        Me.chkSelectedCat.Size = New System.Drawing.Size(204, 20)
        Me.chkSelectedCat.TabIndex = 101
        Me.chkSelectedCat.Text = "Only search selected category"
        Me.chkSelectedCat.UseVisualStyleBackColor = True
        '
        'tt
        '
        Me.tt.AutoPopDelay = 5000
        Me.tt.InitialDelay = 100
        Me.tt.ReshowDelay = 100
        '
        'txtDescription
        '
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Location = New System.Drawing.Point(0, 17)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(434, 83)
        Me.txtDescription.TabIndex = 99
        Me.txtDescription.TabStop = False
        '
        'lbl_URL
        '
        Me.lbl_URL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_URL.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_URL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_URL.ForeColor = System.Drawing.Color.Blue
        Me.lbl_URL.Location = New System.Drawing.Point(0, 0)
        Me.lbl_URL.Name = "lbl_URL"
        Me.lbl_URL.Size = New System.Drawing.Size(434, 17)
        Me.lbl_URL.TabIndex = 102
        '
        'lstResults
        '
        Me.lstResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chTitle, Me.chCategory, Me.chURL})
        Me.lstResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResults.FullRowSelect = True
        Me.lstResults.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstResults.HideSelection = False
        Me.lstResults.Location = New System.Drawing.Point(0, 0)
        Me.lstResults.MultiSelect = False
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(434, 156)
        Me.lstResults.TabIndex = 6
        Me.lstResults.UseCompatibleStateImageBehavior = False
        Me.lstResults.View = System.Windows.Forms.View.Details
        '
        'chTitle
        '
        Me.chTitle.Text = "Title"
        Me.chTitle.Width = 196
        '
        'chCategory
        '
        Me.chCategory.Text = "Category"
        Me.chCategory.Width = 209
        '
        'chURL
        '
        Me.chURL.Text = "URL"
        Me.chURL.Width = 0
        '
        'pSearchResults
        '
        Me.pSearchResults.BackColor = System.Drawing.SystemColors.Control
        Me.pSearchResults.Controls.Add(Me.SplitContainer1)
        Me.pSearchResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pSearchResults.Location = New System.Drawing.Point(0, 109)
        Me.pSearchResults.Name = "pSearchResults"
        Me.pSearchResults.Size = New System.Drawing.Size(440, 281)
        Me.pSearchResults.TabIndex = 103
        Me.pSearchResults.TabStop = False
        Me.pSearchResults.Text = "Results"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 18)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstResults)
        Me.SplitContainer1.Panel1MinSize = 100
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtDescription)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_URL)
        Me.SplitContainer1.Panel2MinSize = 100
        Me.SplitContainer1.Size = New System.Drawing.Size(434, 260)
        Me.SplitContainer1.SplitterDistance = 156
        Me.SplitContainer1.TabIndex = 103
        '
        'Find
        '
        Me.AcceptButton = Me.cmdSearch
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdDone
        Me.ClientSize = New System.Drawing.Size(440, 390)
        Me.Controls.Add(Me.pSearchResults)
        Me.Controls.Add(Me.pSearchPanel)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(446, 415)
        Me.Name = "Find"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search URL Database"
        Me.pSearchPanel.ResumeLayout(False)
        Me.pSearchPanel.PerformLayout()
        Me.pSearchResults.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCaption01 As System.Windows.Forms.Label
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkURL As System.Windows.Forms.CheckBox
    Friend WithEvents chkDescription As System.Windows.Forms.CheckBox
    Friend WithEvents mnuPopUp As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuOpenURL As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenDefault As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIE As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFF As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoz As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpera As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOther As System.Windows.Forms.MenuItem
    Friend WithEvents sep01 As System.Windows.Forms.MenuItem
    Friend WithEvents pSearchPanel As System.Windows.Forms.Panel
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents chkSelectedCat As System.Windows.Forms.CheckBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lbl_URL As System.Windows.Forms.Label
    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents chTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents chCategory As System.Windows.Forms.ColumnHeader
    Friend WithEvents chURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents pSearchResults As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents cmdDone As System.Windows.Forms.Button

End Class
End Namespace
