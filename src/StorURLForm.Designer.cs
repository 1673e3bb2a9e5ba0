using System;
using System.Windows.Forms;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        /// <summary>
        /// Reads font_ten and font_twelve, so set both before calling this.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StorURLForm));
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.tvMain = new System.Windows.Forms.TreeView();
            this.tvSmallIcons = new System.Windows.Forms.ImageList(this.components);
            this.splitContainer2 = new System.Windows.Forms.SplitContainer();
            this.lvMain = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader6 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader7 = new System.Windows.Forms.ColumnHeader();
            this.lvMainEmptyRCMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.newBookmarkToolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem22 = new System.Windows.Forms.ToolStripSeparator();
            this.pasteToolStripMenuItem2 = new System.Windows.Forms.ToolStripMenuItem();
            this.selectAllToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.ilSmallIcons = new System.Windows.Forms.ImageList(this.components);
            this.pSearchDetails = new System.Windows.Forms.Panel();
            this.lSearchQuery = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.pSiteInformation = new System.Windows.Forms.Panel();
            this.bEditSite = new System.Windows.Forms.Button();
            this.pSiteInfo = new System.Windows.Forms.Panel();
            this.lSiteDescription = new System.Windows.Forms.Label();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.lSiteTitle = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.lSiteCategory = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.lSiteStatus = new System.Windows.Forms.Label();
            this.lSiteURL = new SiteURL();
            this.browserMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.lStarred = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.lSiteTags = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.lSiteCredentials = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.lvMainRCMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.openInBrowserToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.scanToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.autofillToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.starSiteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem11 = new System.Windows.Forms.ToolStripSeparator();
            this.copyURLToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.copyToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.pasteToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.deleteToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem14 = new System.Windows.Forms.ToolStripSeparator();
            this.editPropertiesToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.newToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.newBookmarkToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
            this.newCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.newRootCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.newDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.recentToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.openDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.closeDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem3 = new System.Windows.Forms.ToolStripSeparator();
            this.importToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.previousStorURLDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importPrevStorURL1 = new System.Windows.Forms.ToolStripMenuItem();
            this.importPrevStorURL25 = new System.Windows.Forms.ToolStripMenuItem();
            this.importStorURL3 = new System.Windows.Forms.ToolStripMenuItem();
            this.importStorURLOnlineToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importStorURLOnlineExportedFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem21 = new System.Windows.Forms.ToolStripSeparator();
            this.importChromeBookmarkFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.firefoxToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importFirefoxPlacesFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.firefoxJSONFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importIEFavoritesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importEdgeFavoritesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.operaBookmarkFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem24 = new System.Windows.Forms.ToolStripSeparator();
            this.netscapeBookmarksFileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.exportToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.exportCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.exportDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem27 = new System.Windows.Forms.ToolStripSeparator();
            this.toStorURLXMLToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem4 = new System.Windows.Forms.ToolStripSeparator();
            this.generateHTMLToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.htmlSelectedCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.htmlEntireDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem15 = new System.Windows.Forms.ToolStripSeparator();
            this.stylesheetToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.backupDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem5 = new System.Windows.Forms.ToolStripSeparator();
            this.exitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.editToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.editPropertiesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem6 = new System.Windows.Forms.ToolStripSeparator();
            this.copyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.pasteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.deleteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.selectAllToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem8 = new System.Windows.Forms.ToolStripSeparator();
            this.renameCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.promoteCategoryToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.deleteCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem7 = new System.Windows.Forms.ToolStripSeparator();
            this.findToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.verifyURLToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.scanSelectedSiteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem10 = new System.Windows.Forms.ToolStripSeparator();
            this.scanEntireCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.scanEntireDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.autofillSiteDetailsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.autoFillSelectedSitesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem26 = new System.Windows.Forms.ToolStripSeparator();
            this.autoFillEntireCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.getSiteIconsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.getSelectedSitesIconsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem25 = new System.Windows.Forms.ToolStripSeparator();
            this.getSiteIconsEntireCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.getSiteIconsEntireDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.findDuplicatesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem12 = new System.Windows.Forms.ToolStripSeparator();
            this.setAsDefaultDatabaseToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.setDatabasePasswordToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.databaseEditorToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem23 = new System.Windows.Forms.ToolStripSeparator();
            this.optionsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.viewToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.alwaysOnTopToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.nightModeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toggleInformationPaneToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem13 = new System.Windows.Forms.ToolStripSeparator();
            this.expandAllToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.contractAllToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem20 = new System.Windows.Forms.ToolStripSeparator();
            this.floatingToolbarToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.floatingTreeviewToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.fontSizeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.font8 = new System.Windows.Forms.ToolStripMenuItem();
            this.font10 = new System.Windows.Forms.ToolStripMenuItem();
            this.font12 = new System.Windows.Forms.ToolStripMenuItem();
            this.font14 = new System.Windows.Forms.ToolStripMenuItem();
            this.font16 = new System.Windows.Forms.ToolStripMenuItem();
            this.tbFontSize = new System.Windows.Forms.ToolStripComboBox();
            this.helpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.viewHelpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem18 = new System.Windows.Forms.ToolStripSeparator();
            this.checkForUpdatesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem19 = new System.Windows.Forms.ToolStripSeparator();
            this.aboutToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tbQuickSearch = new System.Windows.Forms.ToolStripTextBox();
            this.tvMainRCMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.newBookmarkToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.newCategoryToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem9 = new System.Windows.Forms.ToolStripSeparator();
            this.renameCategoryToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.promoteCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.deleteCategoryToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem17 = new System.Windows.Forms.ToolStripSeparator();
            this.verifyEntireCategoryToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.lItemCount = new System.Windows.Forms.ToolStripStatusLabel();
            this.lStatusText = new System.Windows.Forms.ToolStripStatusLabel();
            this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
            this.pbScanStatus = new System.Windows.Forms.ToolStripProgressBar();
            this.bCancelScan = new System.Windows.Forms.ToolStripDropDownButton();
            this.searchRCMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.clearResultsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.trayIcon = new System.Windows.Forms.NotifyIcon(this.components);
            this.trayRCMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.resetWindowToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.showStorURLToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.optionsToolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem16 = new System.Windows.Forms.ToolStripSeparator();
            this.closeStorURLToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.mainToolbar = new System.Windows.Forms.ToolStrip();
            this.tbutNewBookmark = new System.Windows.Forms.ToolStripSplitButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tbutEdit = new System.Windows.Forms.ToolStripButton();
            this.tbutCopy = new System.Windows.Forms.ToolStripButton();
            this.tbutPaste = new System.Windows.Forms.ToolStripButton();
            this.tbutDelete = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.tbutVerify = new System.Windows.Forms.ToolStripButton();
            this.tbutOpen = new System.Windows.Forms.ToolStripButton();
            this.tbutFind = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator3 = new System.Windows.Forms.ToolStripSeparator();
            this.bOptions = new System.Windows.Forms.ToolStripButton();
            this.tbutNightMode = new System.Windows.Forms.ToolStripButton();
            this.tt = new System.Windows.Forms.ToolTip(this.components);
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.splitContainer2.Panel1.SuspendLayout();
            this.splitContainer2.Panel2.SuspendLayout();
            this.splitContainer2.SuspendLayout();
            this.lvMainEmptyRCMenu.SuspendLayout();
            this.pSearchDetails.SuspendLayout();
            this.pSiteInformation.SuspendLayout();
            this.pSiteInfo.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.lvMainRCMenu.SuspendLayout();
            this.menuStrip1.SuspendLayout();
            this.tvMainRCMenu.SuspendLayout();
            this.statusStrip1.SuspendLayout();
            this.searchRCMenu.SuspendLayout();
            this.trayRCMenu.SuspendLayout();
            this.mainToolbar.SuspendLayout();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 70);
            this.splitContainer1.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Panel1.Controls.Add(this.tvMain);
            this.splitContainer1.Panel2.Controls.Add(this.splitContainer2);
            this.splitContainer1.Size = new System.Drawing.Size(1377, 799);
            this.splitContainer1.SplitterDistance = 272;
            this.splitContainer1.SplitterWidth = 5;
            this.splitContainer1.TabIndex = 0;
            // 
            // tvMain
            // 
            this.tvMain.AllowDrop = true;
            this.tvMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tvMain.FullRowSelect = true;
            this.tvMain.HideSelection = false;
            this.tvMain.ImageIndex = 4;
            this.tvMain.ImageList = this.tvSmallIcons;
            this.tvMain.Location = new System.Drawing.Point(0, 0);
            this.tvMain.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tvMain.Name = "tvMain";
            this.tvMain.SelectedImageIndex = 5;
            this.tvMain.Size = new System.Drawing.Size(272, 799);
            this.tvMain.TabIndex = 0;
            this.tvMain.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.tvMain_AfterCollapse);
            this.tvMain.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.tvMain_AfterExpand);
            this.tvMain.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.tvMain_ItemDrag);
            this.tvMain.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.tvMain_AfterSelect);
            this.tvMain.DragDrop += new System.Windows.Forms.DragEventHandler(this.tvMain_DragDrop);
            this.tvMain.DragEnter += new System.Windows.Forms.DragEventHandler(this.tvMain_DragEnter);
            this.tvMain.DragOver += new System.Windows.Forms.DragEventHandler(this.tvMain_DragOver);
            // 
            // tvSmallIcons
            // 
            this.tvSmallIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("tvSmallIcons.ImageStream")));
            this.tvSmallIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.tvSmallIcons.Images.SetKeyName(0, "Blank");
            this.tvSmallIcons.Images.SetKeyName(1, "Ascending");
            this.tvSmallIcons.Images.SetKeyName(2, "Descending");
            this.tvSmallIcons.Images.SetKeyName(3, "Globe");
            this.tvSmallIcons.Images.SetKeyName(4, "Folder");
            this.tvSmallIcons.Images.SetKeyName(5, "Folder-Selected");
            this.tvSmallIcons.Images.SetKeyName(6, "Search");
            this.tvSmallIcons.Images.SetKeyName(7, "All");
            this.tvSmallIcons.Images.SetKeyName(8, "Starred");
            // 
            // splitContainer2
            // 
            this.splitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer2.Location = new System.Drawing.Point(0, 0);
            this.splitContainer2.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.splitContainer2.Name = "splitContainer2";
            this.splitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.splitContainer2.Panel1.Controls.Add(this.lvMain);
            this.splitContainer2.Panel1.Controls.Add(this.pSearchDetails);
            this.splitContainer2.Panel2.AutoScroll = true;
            this.splitContainer2.Panel2.Controls.Add(this.pSiteInformation);
            this.splitContainer2.Size = new System.Drawing.Size(1100, 799);
            this.splitContainer2.SplitterDistance = 375;
            this.splitContainer2.SplitterWidth = 5;
            this.splitContainer2.TabIndex = 0;
            // 
            // lvMain
            // 
            this.lvMain.AllowColumnReorder = true;
            this.lvMain.AllowDrop = true;
            this.lvMain.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3,
            this.columnHeader4,
            this.columnHeader5,
            this.columnHeader6,
            this.columnHeader7});
            this.lvMain.ContextMenuStrip = this.lvMainEmptyRCMenu;
            this.lvMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lvMain.FullRowSelect = true;
            this.lvMain.HideSelection = false;
            this.lvMain.Location = new System.Drawing.Point(0, 29);
            this.lvMain.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.lvMain.Name = "lvMain";
            this.lvMain.Size = new System.Drawing.Size(1100, 346);
            this.lvMain.SmallImageList = this.ilSmallIcons;
            this.lvMain.TabIndex = 0;
            this.lvMain.UseCompatibleStateImageBehavior = false;
            this.lvMain.View = System.Windows.Forms.View.Details;
            this.lvMain.ColumnClick += new System.Windows.Forms.ColumnClickEventHandler(this.lvMain_ColumnClick);
            this.lvMain.ColumnReordered += new System.Windows.Forms.ColumnReorderedEventHandler(this.lvMain_ColumnReordered);
            this.lvMain.ColumnWidthChanged += new System.Windows.Forms.ColumnWidthChangedEventHandler(this.lvMain_ColumnWidthChanged);
            this.lvMain.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.lvMain_ItemDrag);
            this.lvMain.SelectedIndexChanged += new System.EventHandler(this.lvMain_SelectedIndexChanged);
            this.lvMain.DragDrop += new System.Windows.Forms.DragEventHandler(this.lvMain_DragDrop);
            this.lvMain.DragEnter += new System.Windows.Forms.DragEventHandler(this.lvMain_DragEnter);
            this.lvMain.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.lvMain_MouseDoubleClick);
            // 
            // columnHeader1
            // 
            this.columnHeader1.Tag = "name";
            this.columnHeader1.Text = "Site Name";
            this.columnHeader1.Width = 215;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Tag = "url";
            this.columnHeader2.Text = "URL";
            this.columnHeader2.Width = 245;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Tag = "status";
            this.columnHeader3.Text = "Status";
            this.columnHeader3.Width = 100;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Tag = "username";
            this.columnHeader4.Text = "Credentials";
            this.columnHeader4.Width = 115;
            // 
            // columnHeader5
            // 
            this.columnHeader5.Tag = "date_added";
            this.columnHeader5.Text = "Date Added";
            this.columnHeader5.Width = 120;
            // 
            // columnHeader6
            // 
            this.columnHeader6.Tag = "tags";
            this.columnHeader6.Text = "Tags";
            this.columnHeader6.Width = 102;
            // 
            // columnHeader7
            // 
            this.columnHeader7.Tag = "description";
            this.columnHeader7.Text = "Description";
            this.columnHeader7.Width = 129;
            // 
            // lvMainEmptyRCMenu
            // 
            this.lvMainEmptyRCMenu.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.lvMainEmptyRCMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newBookmarkToolStripMenuItem2,
            this.toolStripMenuItem22,
            this.pasteToolStripMenuItem2,
            this.selectAllToolStripMenuItem1});
            this.lvMainEmptyRCMenu.Name = "lvMainEmptyRCMenu";
            this.lvMainEmptyRCMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.lvMainEmptyRCMenu.Size = new System.Drawing.Size(227, 106);
            // 
            // newBookmarkToolStripMenuItem2
            // 
            this.newBookmarkToolStripMenuItem2.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.newBookmarkToolStripMenuItem2.Name = "newBookmarkToolStripMenuItem2";
            this.newBookmarkToolStripMenuItem2.Size = new System.Drawing.Size(226, 32);
            this.newBookmarkToolStripMenuItem2.Text = "&New Bookmark";
            this.newBookmarkToolStripMenuItem2.Click += new System.EventHandler(this.newBookmarkToolStripMenuItem_Click);
            // 
            // toolStripMenuItem22
            // 
            this.toolStripMenuItem22.Name = "toolStripMenuItem22";
            this.toolStripMenuItem22.Size = new System.Drawing.Size(223, 6);
            // 
            // pasteToolStripMenuItem2
            // 
            this.pasteToolStripMenuItem2.Enabled = false;
            this.pasteToolStripMenuItem2.Image = global::StorURL.Properties.Resources.paste_32;
            this.pasteToolStripMenuItem2.Name = "pasteToolStripMenuItem2";
            this.pasteToolStripMenuItem2.Size = new System.Drawing.Size(226, 32);
            this.pasteToolStripMenuItem2.Text = "&Paste";
            this.pasteToolStripMenuItem2.Click += new System.EventHandler(this.pasteToolStripMenuItem_Click);
            // 
            // selectAllToolStripMenuItem1
            // 
            this.selectAllToolStripMenuItem1.Name = "selectAllToolStripMenuItem1";
            this.selectAllToolStripMenuItem1.ShortcutKeyDisplayString = "Ctrl+A";
            this.selectAllToolStripMenuItem1.Size = new System.Drawing.Size(226, 32);
            this.selectAllToolStripMenuItem1.Text = "Select &All";
            this.selectAllToolStripMenuItem1.Click += new System.EventHandler(this.selectAllToolStripMenuItem_Click);
            // 
            // ilSmallIcons
            // 
            this.ilSmallIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilSmallIcons.ImageStream")));
            this.ilSmallIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.ilSmallIcons.Images.SetKeyName(0, "Blank");
            this.ilSmallIcons.Images.SetKeyName(1, "Ascending");
            this.ilSmallIcons.Images.SetKeyName(2, "Descending");
            this.ilSmallIcons.Images.SetKeyName(3, "Globe");
            this.ilSmallIcons.Images.SetKeyName(4, "Folder");
            this.ilSmallIcons.Images.SetKeyName(5, "Folder-Selected");
            this.ilSmallIcons.Images.SetKeyName(6, "Search");
            this.ilSmallIcons.Images.SetKeyName(7, "All");
            this.ilSmallIcons.Images.SetKeyName(8, "Starred");
            // 
            // pSearchDetails
            // 
            this.pSearchDetails.BackColor = System.Drawing.Color.DimGray;
            this.pSearchDetails.Controls.Add(this.lSearchQuery);
            this.pSearchDetails.Controls.Add(this.label7);
            this.pSearchDetails.Dock = System.Windows.Forms.DockStyle.Top;
            this.pSearchDetails.ForeColor = System.Drawing.SystemColors.ControlLightLight;
            this.pSearchDetails.Location = new System.Drawing.Point(0, 0);
            this.pSearchDetails.Name = "pSearchDetails";
            this.pSearchDetails.Size = new System.Drawing.Size(1100, 29);
            this.pSearchDetails.TabIndex = 1;
            this.pSearchDetails.Visible = false;
            // 
            // lSearchQuery
            // 
            this.lSearchQuery.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lSearchQuery.Location = new System.Drawing.Point(176, 0);
            this.lSearchQuery.Name = "lSearchQuery";
            this.lSearchQuery.Size = new System.Drawing.Size(924, 29);
            this.lSearchQuery.TabIndex = 0;
            this.lSearchQuery.Text = "search query";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Dock = System.Windows.Forms.DockStyle.Left;
            this.label7.Font = new System.Drawing.Font("Segoe UI Semibold", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label7.Location = new System.Drawing.Point(0, 0);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(176, 28);
            this.label7.TabIndex = 1;
            this.label7.Text = "Search results for:";
            // 
            // pSiteInformation
            // 
            this.pSiteInformation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pSiteInformation.Controls.Add(this.bEditSite);
            this.pSiteInformation.Controls.Add(this.pSiteInfo);
            this.pSiteInformation.Controls.Add(this.label1);
            this.pSiteInformation.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pSiteInformation.Location = new System.Drawing.Point(0, 0);
            this.pSiteInformation.Name = "pSiteInformation";
            this.pSiteInformation.Size = new System.Drawing.Size(1100, 419);
            this.pSiteInformation.TabIndex = 5;
            // 
            // bEditSite
            // 
            this.bEditSite.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bEditSite.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bEditSite.Image = ((System.Drawing.Image)(resources.GetObject("bEditSite.Image")));
            this.bEditSite.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bEditSite.Location = new System.Drawing.Point(1007, 0);
            this.bEditSite.Name = "bEditSite";
            this.bEditSite.Size = new System.Drawing.Size(87, 36);
            this.bEditSite.TabIndex = 3;
            this.bEditSite.Text = "Edit";
            this.bEditSite.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.bEditSite.UseVisualStyleBackColor = true;
            this.bEditSite.Visible = false;
            this.bEditSite.Click += new System.EventHandler(this.bEditSite_Click);
            // 
            // pSiteInfo
            // 
            this.pSiteInfo.AutoScroll = true;
            this.pSiteInfo.BackColor = System.Drawing.SystemColors.Window;
            this.pSiteInfo.Controls.Add(this.lSiteDescription);
            this.pSiteInfo.Controls.Add(this.tableLayoutPanel1);
            this.pSiteInfo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pSiteInfo.ForeColor = System.Drawing.SystemColors.WindowText;
            this.pSiteInfo.Location = new System.Drawing.Point(0, 38);
            this.pSiteInfo.Name = "pSiteInfo";
            this.pSiteInfo.Size = new System.Drawing.Size(1096, 377);
            this.pSiteInfo.TabIndex = 4;
            this.pSiteInfo.Click += new System.EventHandler(this.siteinfo_Click);
            this.pSiteInfo.Resize += new System.EventHandler(this.pSiteInfo_Resize);
            // 
            // lSiteDescription
            // 
            this.lSiteDescription.AutoSize = true;
            this.lSiteDescription.Dock = System.Windows.Forms.DockStyle.Top;
            this.lSiteDescription.Location = new System.Drawing.Point(0, 210);
            this.lSiteDescription.Name = "lSiteDescription";
            this.lSiteDescription.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.lSiteDescription.Size = new System.Drawing.Size(5, 28);
            this.lSiteDescription.TabIndex = 2;
            this.lSiteDescription.UseMnemonic = false;
            this.lSiteDescription.Click += new System.EventHandler(this.siteinfo_Click);
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.AutoSize = true;
            this.tableLayoutPanel1.ColumnCount = 3;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tableLayoutPanel1.Controls.Add(this.label3, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.label4, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.label2, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.lSiteTitle, 2, 0);
            this.tableLayoutPanel1.Controls.Add(this.label5, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.lSiteCategory, 2, 1);
            this.tableLayoutPanel1.Controls.Add(this.label6, 0, 4);
            this.tableLayoutPanel1.Controls.Add(this.lSiteStatus, 2, 3);
            this.tableLayoutPanel1.Controls.Add(this.lSiteURL, 2, 2);
            this.tableLayoutPanel1.Controls.Add(this.lStarred, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.label8, 0, 6);
            this.tableLayoutPanel1.Controls.Add(this.lSiteTags, 2, 4);
            this.tableLayoutPanel1.Controls.Add(this.label9, 0, 5);
            this.tableLayoutPanel1.Controls.Add(this.lSiteCredentials, 2, 5);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.Padding = new System.Windows.Forms.Padding(2);
            this.tableLayoutPanel1.RowCount = 7;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(1096, 210);
            this.tableLayoutPanel1.TabIndex = 3;
            this.tableLayoutPanel1.Click += new System.EventHandler(this.siteinfo_Click);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label3.Location = new System.Drawing.Point(5, 62);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(96, 28);
            this.label3.TabIndex = 3;
            this.label3.Text = "Site URL:";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label4.Location = new System.Drawing.Point(5, 96);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(76, 28);
            this.label4.TabIndex = 4;
            this.label4.Text = "Status:";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label2.Location = new System.Drawing.Point(5, 2);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(115, 28);
            this.label2.TabIndex = 2;
            this.label2.Text = "Site Name:";
            // 
            // lSiteTitle
            // 
            this.lSiteTitle.AutoSize = true;
            this.lSiteTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lSiteTitle.Location = new System.Drawing.Point(175, 2);
            this.lSiteTitle.Name = "lSiteTitle";
            this.lSiteTitle.Size = new System.Drawing.Size(0, 28);
            this.lSiteTitle.TabIndex = 0;
            this.lSiteTitle.UseMnemonic = false;
            this.lSiteTitle.Click += new System.EventHandler(this.siteinfo_Click);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label5.Location = new System.Drawing.Point(5, 34);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(103, 28);
            this.label5.TabIndex = 5;
            this.label5.Text = "Category:";
            // 
            // lSiteCategory
            // 
            this.lSiteCategory.AutoSize = true;
            this.lSiteCategory.Location = new System.Drawing.Point(175, 34);
            this.lSiteCategory.Name = "lSiteCategory";
            this.lSiteCategory.Size = new System.Drawing.Size(0, 28);
            this.lSiteCategory.TabIndex = 6;
            this.lSiteCategory.UseMnemonic = false;
            this.lSiteCategory.Click += new System.EventHandler(this.siteinfo_Click);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label6.Location = new System.Drawing.Point(5, 124);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(59, 28);
            this.label6.TabIndex = 7;
            this.label6.Text = "Tags:";
            // 
            // lSiteStatus
            // 
            this.lSiteStatus.AutoSize = true;
            this.lSiteStatus.Location = new System.Drawing.Point(175, 96);
            this.lSiteStatus.Name = "lSiteStatus";
            this.lSiteStatus.Size = new System.Drawing.Size(0, 28);
            this.lSiteStatus.TabIndex = 8;
            this.lSiteStatus.UseMnemonic = false;
            this.lSiteStatus.Click += new System.EventHandler(this.siteinfo_Click);
            // 
            // lSiteURL
            // 
            this.lSiteURL.AppSettings = null;
            this.lSiteURL.AutoSize = true;
            this.lSiteURL.BackColor = System.Drawing.SystemColors.Window;
            this.lSiteURL.ContextMenuStrip = this.browserMenu;
            this.lSiteURL.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lSiteURL.Location = new System.Drawing.Point(175, 65);
            this.lSiteURL.Mark = null;
            this.lSiteURL.Name = "lSiteURL";
            this.lSiteURL.Size = new System.Drawing.Size(0, 28);
            this.lSiteURL.TabIndex = 9;
            this.lSiteURL.URLText = "";
            // 
            // browserMenu
            // 
            this.browserMenu.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.browserMenu.Name = "browserMenu";
            this.browserMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.browserMenu.Size = new System.Drawing.Size(61, 4);
            // 
            // lStarred
            // 
            this.lStarred.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lStarred.Image = global::StorURL.Properties.Resources.starred_32;
            this.lStarred.Location = new System.Drawing.Point(137, 2);
            this.lStarred.Name = "lStarred";
            this.lStarred.Size = new System.Drawing.Size(32, 32);
            this.lStarred.TabIndex = 10;
            this.tt.SetToolTip(this.lStarred, "This site is marked as \"Starred\" and is accessible from Starred category");
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label8.Location = new System.Drawing.Point(5, 180);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(126, 28);
            this.label8.TabIndex = 11;
            this.label8.Text = "Description:";
            // 
            // lSiteTags
            // 
            this.lSiteTags.AutoSize = true;
            this.lSiteTags.Location = new System.Drawing.Point(175, 124);
            this.lSiteTags.Name = "lSiteTags";
            this.lSiteTags.Size = new System.Drawing.Size(0, 28);
            this.lSiteTags.TabIndex = 12;
            this.lSiteTags.UseMnemonic = false;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label9.Location = new System.Drawing.Point(5, 152);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(123, 28);
            this.label9.TabIndex = 13;
            this.label9.Text = "Credentials:";
            // 
            // lSiteCredentials
            // 
            this.lSiteCredentials.AutoSize = true;
            this.lSiteCredentials.Location = new System.Drawing.Point(175, 152);
            this.lSiteCredentials.Name = "lSiteCredentials";
            this.lSiteCredentials.Size = new System.Drawing.Size(0, 28);
            this.lSiteCredentials.TabIndex = 14;
            this.lSiteCredentials.UseMnemonic = false;
            // 
            // label1
            // 
            this.label1.BackColor = System.Drawing.Color.Gray;
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Font = new System.Drawing.Font("Segoe UI", font_twelve, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.ForeColor = System.Drawing.Color.White;
            this.label1.Location = new System.Drawing.Point(0, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(1096, 38);
            this.label1.TabIndex = 1;
            this.label1.Text = "Site Information";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lvMainRCMenu
            // 
            this.lvMainRCMenu.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.lvMainRCMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.openInBrowserToolStripMenuItem,
            this.scanToolStripMenuItem,
            this.autofillToolStripMenuItem,
            this.starSiteToolStripMenuItem,
            this.toolStripMenuItem11,
            this.copyURLToolStripMenuItem,
            this.copyToolStripMenuItem1,
            this.pasteToolStripMenuItem1,
            this.deleteToolStripMenuItem1,
            this.toolStripMenuItem14,
            this.editPropertiesToolStripMenuItem1});
            this.lvMainRCMenu.Name = "lvMainRCMenu";
            this.lvMainRCMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.lvMainRCMenu.Size = new System.Drawing.Size(233, 304);
            // 
            // openInBrowserToolStripMenuItem
            // 
            this.openInBrowserToolStripMenuItem.Enabled = false;
            this.openInBrowserToolStripMenuItem.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.openInBrowserToolStripMenuItem.Name = "openInBrowserToolStripMenuItem";
            this.openInBrowserToolStripMenuItem.Size = new System.Drawing.Size(232, 32);
            this.openInBrowserToolStripMenuItem.Text = "&Open in Browser";
            // 
            // scanToolStripMenuItem
            // 
            this.scanToolStripMenuItem.Enabled = false;
            this.scanToolStripMenuItem.Image = global::StorURL.Properties.Resources.check;
            this.scanToolStripMenuItem.Name = "scanToolStripMenuItem";
            this.scanToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7;
            this.scanToolStripMenuItem.Size = new System.Drawing.Size(232, 32);
            this.scanToolStripMenuItem.Text = "&Verify";
            this.scanToolStripMenuItem.Click += new System.EventHandler(this.scanSelectedSiteToolStripMenuItem_Click);
            // 
            // autofillToolStripMenuItem
            // 
            this.autofillToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("autofillToolStripMenuItem.Image")));
            this.autofillToolStripMenuItem.Name = "autofillToolStripMenuItem";
            this.autofillToolStripMenuItem.Size = new System.Drawing.Size(232, 32);
            this.autofillToolStripMenuItem.Text = "Auto&fill";
            this.autofillToolStripMenuItem.Click += new System.EventHandler(this.autoFillSelectedSitesToolStripMenuItem_Click);
            // 
            // starSiteToolStripMenuItem
            // 
            this.starSiteToolStripMenuItem.Enabled = false;
            this.starSiteToolStripMenuItem.Image = global::StorURL.Properties.Resources.starred_32;
            this.starSiteToolStripMenuItem.Name = "starSiteToolStripMenuItem";
            this.starSiteToolStripMenuItem.Size = new System.Drawing.Size(232, 32);
            this.starSiteToolStripMenuItem.Text = "&Star Site";
            this.starSiteToolStripMenuItem.Click += new System.EventHandler(this.starSiteToolStripMenuItem_Click);
            // 
            // toolStripMenuItem11
            // 
            this.toolStripMenuItem11.Name = "toolStripMenuItem11";
            this.toolStripMenuItem11.Size = new System.Drawing.Size(229, 6);
            // 
            // copyURLToolStripMenuItem
            // 
            this.copyURLToolStripMenuItem.Enabled = false;
            this.copyURLToolStripMenuItem.Image = global::StorURL.Properties.Resources.copy_url_32;
            this.copyURLToolStripMenuItem.Name = "copyURLToolStripMenuItem";
            this.copyURLToolStripMenuItem.Size = new System.Drawing.Size(232, 32);
            this.copyURLToolStripMenuItem.Text = "Copy &URL";
            this.copyURLToolStripMenuItem.Click += new System.EventHandler(this.copyURLToolStripMenuItem_Click);
            // 
            // copyToolStripMenuItem1
            // 
            this.copyToolStripMenuItem1.Enabled = false;
            this.copyToolStripMenuItem1.Image = global::StorURL.Properties.Resources.copy_32;
            this.copyToolStripMenuItem1.Name = "copyToolStripMenuItem1";
            this.copyToolStripMenuItem1.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C)));
            this.copyToolStripMenuItem1.Size = new System.Drawing.Size(232, 32);
            this.copyToolStripMenuItem1.Text = "&Copy";
            this.copyToolStripMenuItem1.Click += new System.EventHandler(this.copyToolStripMenuItem_Click);
            // 
            // pasteToolStripMenuItem1
            // 
            this.pasteToolStripMenuItem1.Enabled = false;
            this.pasteToolStripMenuItem1.Image = global::StorURL.Properties.Resources.paste_32;
            this.pasteToolStripMenuItem1.Name = "pasteToolStripMenuItem1";
            this.pasteToolStripMenuItem1.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V)));
            this.pasteToolStripMenuItem1.Size = new System.Drawing.Size(232, 32);
            this.pasteToolStripMenuItem1.Text = "&Paste";
            this.pasteToolStripMenuItem1.Click += new System.EventHandler(this.pasteToolStripMenuItem_Click);
            // 
            // deleteToolStripMenuItem1
            // 
            this.deleteToolStripMenuItem1.Image = global::StorURL.Properties.Resources.delete_32;
            this.deleteToolStripMenuItem1.Name = "deleteToolStripMenuItem1";
            this.deleteToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.Delete;
            this.deleteToolStripMenuItem1.Size = new System.Drawing.Size(232, 32);
            this.deleteToolStripMenuItem1.Text = "&Delete";
            this.deleteToolStripMenuItem1.Click += new System.EventHandler(this.deleteToolStripMenuItem_Click);
            // 
            // toolStripMenuItem14
            // 
            this.toolStripMenuItem14.Name = "toolStripMenuItem14";
            this.toolStripMenuItem14.Size = new System.Drawing.Size(229, 6);
            // 
            // editPropertiesToolStripMenuItem1
            // 
            this.editPropertiesToolStripMenuItem1.Enabled = false;
            this.editPropertiesToolStripMenuItem1.Image = global::StorURL.Properties.Resources.edit_32;
            this.editPropertiesToolStripMenuItem1.Name = "editPropertiesToolStripMenuItem1";
            this.editPropertiesToolStripMenuItem1.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.E)));
            this.editPropertiesToolStripMenuItem1.Size = new System.Drawing.Size(232, 32);
            this.editPropertiesToolStripMenuItem1.Text = "&Properties";
            this.editPropertiesToolStripMenuItem1.Click += new System.EventHandler(this.editPropertiesToolStripMenuItem_Click);
            // 
            // menuStrip1
            // 
            this.menuStrip1.GripMargin = new System.Windows.Forms.Padding(2, 2, 0, 2);
            this.menuStrip1.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.editToolStripMenuItem,
            this.toolsToolStripMenuItem,
            this.viewToolStripMenuItem,
            this.helpToolStripMenuItem,
            this.tbQuickSearch});
            this.menuStrip1.Location = new System.Drawing.Point(0, 0);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Padding = new System.Windows.Forms.Padding(7, 3, 0, 3);
            this.menuStrip1.Size = new System.Drawing.Size(1377, 37);
            this.menuStrip1.TabIndex = 1;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // fileToolStripMenuItem
            // 
            this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newToolStripMenuItem,
            this.recentToolStripMenuItem,
            this.openDatabaseToolStripMenuItem,
            this.closeDatabaseToolStripMenuItem,
            this.toolStripMenuItem3,
            this.importToolStripMenuItem,
            this.exportToolStripMenuItem,
            this.toolStripMenuItem4,
            this.generateHTMLToolStripMenuItem,
            this.backupDatabaseToolStripMenuItem,
            this.toolStripMenuItem5,
            this.exitToolStripMenuItem});
            this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            this.fileToolStripMenuItem.Size = new System.Drawing.Size(54, 31);
            this.fileToolStripMenuItem.Text = "&File";
            // 
            // newToolStripMenuItem
            // 
            this.newToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newBookmarkToolStripMenuItem,
            this.toolStripMenuItem2,
            this.newCategoryToolStripMenuItem,
            this.newRootCategoryToolStripMenuItem,
            this.toolStripMenuItem1,
            this.newDatabaseToolStripMenuItem});
            this.newToolStripMenuItem.Image = global::StorURL.Properties.Resources.document_new_32;
            this.newToolStripMenuItem.Name = "newToolStripMenuItem";
            this.newToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.newToolStripMenuItem.Text = "&New...";
            // 
            // newBookmarkToolStripMenuItem
            // 
            this.newBookmarkToolStripMenuItem.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.newBookmarkToolStripMenuItem.Name = "newBookmarkToolStripMenuItem";
            this.newBookmarkToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N)));
            this.newBookmarkToolStripMenuItem.Size = new System.Drawing.Size(327, 34);
            this.newBookmarkToolStripMenuItem.Text = "&Bookmark";
            this.newBookmarkToolStripMenuItem.Click += new System.EventHandler(this.newBookmarkToolStripMenuItem_Click);
            // 
            // toolStripMenuItem2
            // 
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(324, 6);
            // 
            // newCategoryToolStripMenuItem
            // 
            this.newCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.folder_blue_32;
            this.newCategoryToolStripMenuItem.Name = "newCategoryToolStripMenuItem";
            this.newCategoryToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Shift) | System.Windows.Forms.Keys.N)));
            this.newCategoryToolStripMenuItem.Size = new System.Drawing.Size(327, 34);
            this.newCategoryToolStripMenuItem.Text = "&Category";
            this.newCategoryToolStripMenuItem.Click += new System.EventHandler(this.newCategoryToolStripMenuItem_Click);
            // 
            // newRootCategoryToolStripMenuItem
            // 
            this.newRootCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.folder_blue_32;
            this.newRootCategoryToolStripMenuItem.Name = "newRootCategoryToolStripMenuItem";
            this.newRootCategoryToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Alt) | System.Windows.Forms.Keys.N)));
            this.newRootCategoryToolStripMenuItem.Size = new System.Drawing.Size(327, 34);
            this.newRootCategoryToolStripMenuItem.Text = "&Root Category";
            this.newRootCategoryToolStripMenuItem.Click += new System.EventHandler(this.newRootCategoryToolStripMenuItem_Click);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(324, 6);
            // 
            // newDatabaseToolStripMenuItem
            // 
            this.newDatabaseToolStripMenuItem.Image = global::StorURL.Properties.Resources.database_32;
            this.newDatabaseToolStripMenuItem.Name = "newDatabaseToolStripMenuItem";
            this.newDatabaseToolStripMenuItem.Size = new System.Drawing.Size(327, 34);
            this.newDatabaseToolStripMenuItem.Text = "&Database";
            this.newDatabaseToolStripMenuItem.Click += new System.EventHandler(this.newDatabaseToolStripMenuItem_Click);
            // 
            // recentToolStripMenuItem
            // 
            this.recentToolStripMenuItem.Image = global::StorURL.Properties.Resources.recent_32;
            this.recentToolStripMenuItem.Name = "recentToolStripMenuItem";
            this.recentToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.recentToolStripMenuItem.Text = "Recent...";
            // 
            // openDatabaseToolStripMenuItem
            // 
            this.openDatabaseToolStripMenuItem.Image = global::StorURL.Properties.Resources.database_open_32;
            this.openDatabaseToolStripMenuItem.Name = "openDatabaseToolStripMenuItem";
            this.openDatabaseToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.openDatabaseToolStripMenuItem.Text = "&Open Database...";
            this.openDatabaseToolStripMenuItem.Click += new System.EventHandler(this.openDatabaseToolStripMenuItem_Click);
            // 
            // closeDatabaseToolStripMenuItem
            // 
            this.closeDatabaseToolStripMenuItem.Image = global::StorURL.Properties.Resources.database_close_32;
            this.closeDatabaseToolStripMenuItem.Name = "closeDatabaseToolStripMenuItem";
            this.closeDatabaseToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F4)));
            this.closeDatabaseToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.closeDatabaseToolStripMenuItem.Text = "&Close Database";
            this.closeDatabaseToolStripMenuItem.Click += new System.EventHandler(this.closeDatabaseToolStripMenuItem_Click);
            // 
            // toolStripMenuItem3
            // 
            this.toolStripMenuItem3.Name = "toolStripMenuItem3";
            this.toolStripMenuItem3.Size = new System.Drawing.Size(303, 6);
            // 
            // importToolStripMenuItem
            // 
            this.importToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.previousStorURLDatabaseToolStripMenuItem,
            this.importStorURLOnlineToolStripMenuItem,
            this.toolStripMenuItem21,
            this.importChromeBookmarkFileToolStripMenuItem,
            this.firefoxToolStripMenuItem,
            this.importIEFavoritesToolStripMenuItem,
            this.importEdgeFavoritesToolStripMenuItem,
            this.operaBookmarkFileToolStripMenuItem,
            this.toolStripMenuItem24,
            this.netscapeBookmarksFileToolStripMenuItem});
            this.importToolStripMenuItem.Enabled = false;
            this.importToolStripMenuItem.Image = global::StorURL.Properties.Resources.import_32;
            this.importToolStripMenuItem.Name = "importToolStripMenuItem";
            this.importToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.importToolStripMenuItem.Text = "&Import...";
            // 
            // previousStorURLDatabaseToolStripMenuItem
            // 
            this.previousStorURLDatabaseToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.importPrevStorURL1,
            this.importPrevStorURL25,
            this.importStorURL3});
            this.previousStorURLDatabaseToolStripMenuItem.Image = global::StorURL.Properties.Resources.oldstorurl2;
            this.previousStorURLDatabaseToolStripMenuItem.Name = "previousStorURLDatabaseToolStripMenuItem";
            this.previousStorURLDatabaseToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.previousStorURLDatabaseToolStripMenuItem.Text = "StorURL Database";
            // 
            // importPrevStorURL1
            // 
            this.importPrevStorURL1.Image = global::StorURL.Properties.Resources.oldstorurl1;
            this.importPrevStorURL1.Name = "importPrevStorURL1";
            this.importPrevStorURL1.Size = new System.Drawing.Size(252, 34);
            this.importPrevStorURL1.Text = "Version 1.0 - 2.49";
            this.importPrevStorURL1.Click += new System.EventHandler(this.importPrevStorURL1_Click);
            // 
            // importPrevStorURL25
            // 
            this.importPrevStorURL25.Image = global::StorURL.Properties.Resources.oldstorurl2;
            this.importPrevStorURL25.Name = "importPrevStorURL25";
            this.importPrevStorURL25.Size = new System.Drawing.Size(252, 34);
            this.importPrevStorURL25.Text = "Version 2.5 - 2.99";
            this.importPrevStorURL25.Click += new System.EventHandler(this.importPrevStorURL25_Click);
            // 
            // importStorURL3
            // 
            this.importStorURL3.Image = global::StorURL.Properties.Resources.globelarge;
            this.importStorURL3.Name = "importStorURL3";
            this.importStorURL3.Size = new System.Drawing.Size(252, 34);
            this.importStorURL3.Text = "Version 3.0+";
            this.importStorURL3.Click += new System.EventHandler(this.importStorURL3_Click);
            // 
            // importStorURLOnlineToolStripMenuItem
            // 
            this.importStorURLOnlineToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem,
            this.importStorURLOnlineExportedFileToolStripMenuItem});
            this.importStorURLOnlineToolStripMenuItem.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.importStorURLOnlineToolStripMenuItem.Name = "importStorURLOnlineToolStripMenuItem";
            this.importStorURLOnlineToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.importStorURLOnlineToolStripMenuItem.Text = "StorURL Online";
            // 
            // importStorURLOnlineSupplyCredentialsToolStripMenuItem
            // 
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem.Name = "importStorURLOnlineSupplyCredentialsToolStripMenuItem";
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem.Size = new System.Drawing.Size(224, 34);
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem.Text = "From &Website";
            this.importStorURLOnlineSupplyCredentialsToolStripMenuItem.Click += new System.EventHandler(this.importStorURLOnlineToolStripMenuItem_Click);
            // 
            // importStorURLOnlineExportedFileToolStripMenuItem
            // 
            this.importStorURLOnlineExportedFileToolStripMenuItem.Image = global::StorURL.Properties.Resources.storurl_file_32;
            this.importStorURLOnlineExportedFileToolStripMenuItem.Name = "importStorURLOnlineExportedFileToolStripMenuItem";
            this.importStorURLOnlineExportedFileToolStripMenuItem.Size = new System.Drawing.Size(224, 34);
            this.importStorURLOnlineExportedFileToolStripMenuItem.Text = "E&xported File";
            this.importStorURLOnlineExportedFileToolStripMenuItem.Click += new System.EventHandler(this.importStorURLOnlineExportedFileToolStripMenuItem_Click);
            // 
            // toolStripMenuItem21
            // 
            this.toolStripMenuItem21.Name = "toolStripMenuItem21";
            this.toolStripMenuItem21.Size = new System.Drawing.Size(316, 6);
            // 
            // importChromeBookmarkFileToolStripMenuItem
            // 
            this.importChromeBookmarkFileToolStripMenuItem.Image = global::StorURL.Properties.Resources.chrome_32;
            this.importChromeBookmarkFileToolStripMenuItem.Name = "importChromeBookmarkFileToolStripMenuItem";
            this.importChromeBookmarkFileToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.importChromeBookmarkFileToolStripMenuItem.Text = "Chrome Bookmark File";
            this.importChromeBookmarkFileToolStripMenuItem.Click += new System.EventHandler(this.importChromeBookmarkFileToolStripMenuItem_Click);
            // 
            // firefoxToolStripMenuItem
            // 
            this.firefoxToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.importFirefoxPlacesFileToolStripMenuItem,
            this.firefoxJSONFileToolStripMenuItem});
            this.firefoxToolStripMenuItem.Image = global::StorURL.Properties.Resources.firefox_32;
            this.firefoxToolStripMenuItem.Name = "firefoxToolStripMenuItem";
            this.firefoxToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.firefoxToolStripMenuItem.Text = "Mozilla Firefox";
            this.firefoxToolStripMenuItem.Click += new System.EventHandler(this.firefoxToolStripMenuItem_Click);
            // 
            // importFirefoxPlacesFileToolStripMenuItem
            // 
            this.importFirefoxPlacesFileToolStripMenuItem.Image = global::StorURL.Properties.Resources.firefox_32;
            this.importFirefoxPlacesFileToolStripMenuItem.Name = "importFirefoxPlacesFileToolStripMenuItem";
            this.importFirefoxPlacesFileToolStripMenuItem.Size = new System.Drawing.Size(250, 34);
            this.importFirefoxPlacesFileToolStripMenuItem.Text = "&Places File";
            this.importFirefoxPlacesFileToolStripMenuItem.Click += new System.EventHandler(this.importFirefoxPlacesFileToolStripMenuItem_Click);
            // 
            // firefoxJSONFileToolStripMenuItem
            // 
            this.firefoxJSONFileToolStripMenuItem.Image = global::StorURL.Properties.Resources.firefox_32;
            this.firefoxJSONFileToolStripMenuItem.Name = "firefoxJSONFileToolStripMenuItem";
            this.firefoxJSONFileToolStripMenuItem.Size = new System.Drawing.Size(250, 34);
            this.firefoxJSONFileToolStripMenuItem.Text = "Backup &JSON File";
            this.firefoxJSONFileToolStripMenuItem.Click += new System.EventHandler(this.firefoxJSONFileToolStripMenuItem_Click);
            // 
            // importIEFavoritesToolStripMenuItem
            // 
            this.importIEFavoritesToolStripMenuItem.Image = global::StorURL.Properties.Resources.ie_32;
            this.importIEFavoritesToolStripMenuItem.Name = "importIEFavoritesToolStripMenuItem";
            this.importIEFavoritesToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.importIEFavoritesToolStripMenuItem.Text = "Internet Explorer Favorites";
            this.importIEFavoritesToolStripMenuItem.Click += new System.EventHandler(this.importIEFavoritesToolStripMenuItem_Click);
            // 
            // importEdgeFavoritesToolStripMenuItem
            // 
            this.importEdgeFavoritesToolStripMenuItem.Image = global::StorURL.Properties.Resources.edge_32;
            this.importEdgeFavoritesToolStripMenuItem.Name = "importEdgeFavoritesToolStripMenuItem";
            this.importEdgeFavoritesToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.importEdgeFavoritesToolStripMenuItem.Text = "Edge Favorites";
            this.importEdgeFavoritesToolStripMenuItem.Click += new System.EventHandler(this.importEdgeFavoritesToolStripMenuItem_Click);
            // 
            // operaBookmarkFileToolStripMenuItem
            // 
            this.operaBookmarkFileToolStripMenuItem.Image = global::StorURL.Properties.Resources.opera_32;
            this.operaBookmarkFileToolStripMenuItem.Name = "operaBookmarkFileToolStripMenuItem";
            this.operaBookmarkFileToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.operaBookmarkFileToolStripMenuItem.Text = "Opera Bookmark File";
            this.operaBookmarkFileToolStripMenuItem.Click += new System.EventHandler(this.importOperaBookmarkFileToolStripMenuItem_Click);
            // 
            // toolStripMenuItem24
            // 
            this.toolStripMenuItem24.Name = "toolStripMenuItem24";
            this.toolStripMenuItem24.Size = new System.Drawing.Size(316, 6);
            // 
            // netscapeBookmarksFileToolStripMenuItem
            // 
            this.netscapeBookmarksFileToolStripMenuItem.Image = global::StorURL.Properties.Resources.netscape_32;
            this.netscapeBookmarksFileToolStripMenuItem.Name = "netscapeBookmarksFileToolStripMenuItem";
            this.netscapeBookmarksFileToolStripMenuItem.Size = new System.Drawing.Size(319, 34);
            this.netscapeBookmarksFileToolStripMenuItem.Text = "Bookmarks HTML File";
            this.netscapeBookmarksFileToolStripMenuItem.Click += new System.EventHandler(this.importNetscapeBookmarksFileToolStripMenuItem_Click);
            // 
            // exportToolStripMenuItem
            // 
            this.exportToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.exportCategoryToolStripMenuItem,
            this.exportDatabaseToolStripMenuItem,
            this.toolStripMenuItem27,
            this.toStorURLXMLToolStripMenuItem});
            this.exportToolStripMenuItem.Enabled = false;
            this.exportToolStripMenuItem.Image = global::StorURL.Properties.Resources.export_32;
            this.exportToolStripMenuItem.Name = "exportToolStripMenuItem";
            this.exportToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.exportToolStripMenuItem.Text = "&Export...";
            // 
            // exportCategoryToolStripMenuItem
            // 
            this.exportCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.folder_blue_32;
            this.exportCategoryToolStripMenuItem.Name = "exportCategoryToolStripMenuItem";
            this.exportCategoryToolStripMenuItem.Size = new System.Drawing.Size(257, 34);
            this.exportCategoryToolStripMenuItem.Text = "Selected &Category";
            this.exportCategoryToolStripMenuItem.Click += new System.EventHandler(this.exportCategoryToolStripMenuItem_Click);
            // 
            // exportDatabaseToolStripMenuItem
            // 
            this.exportDatabaseToolStripMenuItem.Image = global::StorURL.Properties.Resources.database_32;
            this.exportDatabaseToolStripMenuItem.Name = "exportDatabaseToolStripMenuItem";
            this.exportDatabaseToolStripMenuItem.Size = new System.Drawing.Size(257, 34);
            this.exportDatabaseToolStripMenuItem.Text = "Entire &Database";
            this.exportDatabaseToolStripMenuItem.Click += new System.EventHandler(this.exportDatabaseToolStripMenuItem_Click);
            // 
            // toolStripMenuItem27
            // 
            this.toolStripMenuItem27.Name = "toolStripMenuItem27";
            this.toolStripMenuItem27.Size = new System.Drawing.Size(254, 6);
            // 
            // toStorURLXMLToolStripMenuItem
            // 
            this.toStorURLXMLToolStripMenuItem.Image = global::StorURL.Properties.Resources.globelarge;
            this.toStorURLXMLToolStripMenuItem.Name = "toStorURLXMLToolStripMenuItem";
            this.toStorURLXMLToolStripMenuItem.Size = new System.Drawing.Size(257, 34);
            this.toStorURLXMLToolStripMenuItem.Text = "To &StorURL XML";
            this.toStorURLXMLToolStripMenuItem.ToolTipText = "For importing into another StorURL database";
            this.toStorURLXMLToolStripMenuItem.Click += new System.EventHandler(this.exportToSUXDB_Click);
            // 
            // toolStripMenuItem4
            // 
            this.toolStripMenuItem4.Name = "toolStripMenuItem4";
            this.toolStripMenuItem4.Size = new System.Drawing.Size(303, 6);
            // 
            // generateHTMLToolStripMenuItem
            // 
            this.generateHTMLToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.htmlSelectedCategoryToolStripMenuItem,
            this.htmlEntireDatabaseToolStripMenuItem,
            this.toolStripMenuItem15,
            this.stylesheetToolStripMenuItem});
            this.generateHTMLToolStripMenuItem.Enabled = false;
            this.generateHTMLToolStripMenuItem.Image = global::StorURL.Properties.Resources.html_32;
            this.generateHTMLToolStripMenuItem.Name = "generateHTMLToolStripMenuItem";
            this.generateHTMLToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.generateHTMLToolStripMenuItem.Text = "Generate &HTML";
            // 
            // htmlSelectedCategoryToolStripMenuItem
            // 
            this.htmlSelectedCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.folder_blue_32;
            this.htmlSelectedCategoryToolStripMenuItem.Name = "htmlSelectedCategoryToolStripMenuItem";
            this.htmlSelectedCategoryToolStripMenuItem.Size = new System.Drawing.Size(257, 34);
            this.htmlSelectedCategoryToolStripMenuItem.Text = "Selected &Category";
            this.htmlSelectedCategoryToolStripMenuItem.Click += new System.EventHandler(this.htmlSelectedCategoryToolStripMenuItem_Click);
            // 
            // htmlEntireDatabaseToolStripMenuItem
            // 
            this.htmlEntireDatabaseToolStripMenuItem.Image = global::StorURL.Properties.Resources.database_32;
            this.htmlEntireDatabaseToolStripMenuItem.Name = "htmlEntireDatabaseToolStripMenuItem";
            this.htmlEntireDatabaseToolStripMenuItem.Size = new System.Drawing.Size(257, 34);
            this.htmlEntireDatabaseToolStripMenuItem.Text = "Entire &Database";
            this.htmlEntireDatabaseToolStripMenuItem.Click += new System.EventHandler(this.htmlEntireDatabaseToolStripMenuItem_Click);
            // 
            // toolStripMenuItem15
            // 
            this.toolStripMenuItem15.Name = "toolStripMenuItem15";
            this.toolStripMenuItem15.Size = new System.Drawing.Size(254, 6);
            // 
            // stylesheetToolStripMenuItem
            // 
            this.stylesheetToolStripMenuItem.Name = "stylesheetToolStripMenuItem";
            this.stylesheetToolStripMenuItem.Size = new System.Drawing.Size(257, 34);
            this.stylesheetToolStripMenuItem.Text = "Stylesheet Editor...";
            this.stylesheetToolStripMenuItem.Click += new System.EventHandler(this.stylesheetToolStripMenuItem_Click);
            // 
            // backupDatabaseToolStripMenuItem
            // 
            this.backupDatabaseToolStripMenuItem.Enabled = false;
            this.backupDatabaseToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("backupDatabaseToolStripMenuItem.Image")));
            this.backupDatabaseToolStripMenuItem.Name = "backupDatabaseToolStripMenuItem";
            this.backupDatabaseToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.backupDatabaseToolStripMenuItem.Text = "&Backup Database...";
            this.backupDatabaseToolStripMenuItem.Click += new System.EventHandler(this.backupDatabaseToolStripMenuItem_Click);
            // 
            // toolStripMenuItem5
            // 
            this.toolStripMenuItem5.Name = "toolStripMenuItem5";
            this.toolStripMenuItem5.Size = new System.Drawing.Size(303, 6);
            // 
            // exitToolStripMenuItem
            // 
            this.exitToolStripMenuItem.Image = global::StorURL.Properties.Resources.exit_32;
            this.exitToolStripMenuItem.Name = "exitToolStripMenuItem";
            this.exitToolStripMenuItem.Size = new System.Drawing.Size(306, 34);
            this.exitToolStripMenuItem.Text = "E&xit";
            this.exitToolStripMenuItem.Click += new System.EventHandler(this.exitToolStripMenuItem_Click);
            // 
            // editToolStripMenuItem
            // 
            this.editToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.editPropertiesToolStripMenuItem,
            this.toolStripMenuItem6,
            this.copyToolStripMenuItem,
            this.pasteToolStripMenuItem,
            this.deleteToolStripMenuItem,
            this.selectAllToolStripMenuItem,
            this.toolStripMenuItem8,
            this.renameCategoryToolStripMenuItem,
            this.promoteCategoryToolStripMenuItem1,
            this.deleteCategoryToolStripMenuItem,
            this.toolStripMenuItem7,
            this.findToolStripMenuItem});
            this.editToolStripMenuItem.Name = "editToolStripMenuItem";
            this.editToolStripMenuItem.Size = new System.Drawing.Size(58, 31);
            this.editToolStripMenuItem.Text = "&Edit";
            // 
            // editPropertiesToolStripMenuItem
            // 
            this.editPropertiesToolStripMenuItem.Enabled = false;
            this.editPropertiesToolStripMenuItem.Image = global::StorURL.Properties.Resources.edit_32;
            this.editPropertiesToolStripMenuItem.Name = "editPropertiesToolStripMenuItem";
            this.editPropertiesToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.E)));
            this.editPropertiesToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.editPropertiesToolStripMenuItem.Text = "&Properties";
            this.editPropertiesToolStripMenuItem.Click += new System.EventHandler(this.editPropertiesToolStripMenuItem_Click);
            // 
            // toolStripMenuItem6
            // 
            this.toolStripMenuItem6.Name = "toolStripMenuItem6";
            this.toolStripMenuItem6.Size = new System.Drawing.Size(331, 6);
            // 
            // copyToolStripMenuItem
            // 
            this.copyToolStripMenuItem.Enabled = false;
            this.copyToolStripMenuItem.Image = global::StorURL.Properties.Resources.copy_32;
            this.copyToolStripMenuItem.Name = "copyToolStripMenuItem";
            this.copyToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.C)));
            this.copyToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.copyToolStripMenuItem.Text = "&Copy";
            this.copyToolStripMenuItem.Click += new System.EventHandler(this.copyToolStripMenuItem_Click);
            // 
            // pasteToolStripMenuItem
            // 
            this.pasteToolStripMenuItem.Enabled = false;
            this.pasteToolStripMenuItem.Image = global::StorURL.Properties.Resources.paste_32;
            this.pasteToolStripMenuItem.Name = "pasteToolStripMenuItem";
            this.pasteToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.V)));
            this.pasteToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.pasteToolStripMenuItem.Text = "&Paste";
            this.pasteToolStripMenuItem.Click += new System.EventHandler(this.pasteToolStripMenuItem_Click);
            // 
            // deleteToolStripMenuItem
            // 
            this.deleteToolStripMenuItem.Enabled = false;
            this.deleteToolStripMenuItem.Image = global::StorURL.Properties.Resources.delete_32;
            this.deleteToolStripMenuItem.Name = "deleteToolStripMenuItem";
            this.deleteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete;
            this.deleteToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.deleteToolStripMenuItem.Text = "&Delete";
            this.deleteToolStripMenuItem.Click += new System.EventHandler(this.deleteToolStripMenuItem_Click);
            // 
            // selectAllToolStripMenuItem
            // 
            this.selectAllToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("selectAllToolStripMenuItem.Image")));
            this.selectAllToolStripMenuItem.Name = "selectAllToolStripMenuItem";
            this.selectAllToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.A)));
            this.selectAllToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.selectAllToolStripMenuItem.Text = "Select &All";
            this.selectAllToolStripMenuItem.Click += new System.EventHandler(this.selectAllToolStripMenuItem_Click);
            // 
            // toolStripMenuItem8
            // 
            this.toolStripMenuItem8.Name = "toolStripMenuItem8";
            this.toolStripMenuItem8.Size = new System.Drawing.Size(331, 6);
            // 
            // renameCategoryToolStripMenuItem
            // 
            this.renameCategoryToolStripMenuItem.Enabled = false;
            this.renameCategoryToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("renameCategoryToolStripMenuItem.Image")));
            this.renameCategoryToolStripMenuItem.Name = "renameCategoryToolStripMenuItem";
            this.renameCategoryToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2;
            this.renameCategoryToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.renameCategoryToolStripMenuItem.Text = "&Rename Category";
            this.renameCategoryToolStripMenuItem.Click += new System.EventHandler(this.renameCategoryToolStripMenuItem_Click);
            // 
            // promoteCategoryToolStripMenuItem1
            // 
            this.promoteCategoryToolStripMenuItem1.Image = global::StorURL.Properties.Resources.promote_32;
            this.promoteCategoryToolStripMenuItem1.Name = "promoteCategoryToolStripMenuItem1";
            this.promoteCategoryToolStripMenuItem1.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Up)));
            this.promoteCategoryToolStripMenuItem1.Size = new System.Drawing.Size(334, 34);
            this.promoteCategoryToolStripMenuItem1.Text = "Promote Category";
            this.promoteCategoryToolStripMenuItem1.Click += new System.EventHandler(this.promoteCategoryToolStripMenuItem_Click);
            // 
            // deleteCategoryToolStripMenuItem
            // 
            this.deleteCategoryToolStripMenuItem.Enabled = false;
            this.deleteCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.delete16;
            this.deleteCategoryToolStripMenuItem.Name = "deleteCategoryToolStripMenuItem";
            this.deleteCategoryToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.Delete)));
            this.deleteCategoryToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.deleteCategoryToolStripMenuItem.Text = "De&lete Category";
            this.deleteCategoryToolStripMenuItem.Click += new System.EventHandler(this.deleteCategoryToolStripMenuItem_Click);
            // 
            // toolStripMenuItem7
            // 
            this.toolStripMenuItem7.Name = "toolStripMenuItem7";
            this.toolStripMenuItem7.Size = new System.Drawing.Size(331, 6);
            // 
            // findToolStripMenuItem
            // 
            this.findToolStripMenuItem.Enabled = false;
            this.findToolStripMenuItem.Image = global::StorURL.Properties.Resources.find_32;
            this.findToolStripMenuItem.Name = "findToolStripMenuItem";
            this.findToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.F)));
            this.findToolStripMenuItem.Size = new System.Drawing.Size(334, 34);
            this.findToolStripMenuItem.Text = "&Find...";
            this.findToolStripMenuItem.Click += new System.EventHandler(this.findToolStripMenuItem_Click);
            // 
            // toolsToolStripMenuItem
            // 
            this.toolsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.verifyURLToolStripMenuItem,
            this.autofillSiteDetailsToolStripMenuItem,
            this.getSiteIconsToolStripMenuItem,
            this.findDuplicatesToolStripMenuItem,
            this.toolStripMenuItem12,
            this.setAsDefaultDatabaseToolStripMenuItem,
            this.setDatabasePasswordToolStripMenuItem,
            this.databaseEditorToolStripMenuItem,
            this.toolStripMenuItem23,
            this.optionsToolStripMenuItem});
            this.toolsToolStripMenuItem.Name = "toolsToolStripMenuItem";
            this.toolsToolStripMenuItem.Size = new System.Drawing.Size(69, 31);
            this.toolsToolStripMenuItem.Text = "&Tools";
            // 
            // verifyURLToolStripMenuItem
            // 
            this.verifyURLToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.scanSelectedSiteToolStripMenuItem,
            this.toolStripMenuItem10,
            this.scanEntireCategoryToolStripMenuItem,
            this.scanEntireDatabaseToolStripMenuItem});
            this.verifyURLToolStripMenuItem.Image = global::StorURL.Properties.Resources.check;
            this.verifyURLToolStripMenuItem.Name = "verifyURLToolStripMenuItem";
            this.verifyURLToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.verifyURLToolStripMenuItem.Text = "&Verify URL...";
            // 
            // scanSelectedSiteToolStripMenuItem
            // 
            this.scanSelectedSiteToolStripMenuItem.Enabled = false;
            this.scanSelectedSiteToolStripMenuItem.Name = "scanSelectedSiteToolStripMenuItem";
            this.scanSelectedSiteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7;
            this.scanSelectedSiteToolStripMenuItem.Size = new System.Drawing.Size(355, 34);
            this.scanSelectedSiteToolStripMenuItem.Text = "Selected &Site(s)";
            this.scanSelectedSiteToolStripMenuItem.Click += new System.EventHandler(this.scanSelectedSiteToolStripMenuItem_Click);
            // 
            // toolStripMenuItem10
            // 
            this.toolStripMenuItem10.Name = "toolStripMenuItem10";
            this.toolStripMenuItem10.Size = new System.Drawing.Size(352, 6);
            // 
            // scanEntireCategoryToolStripMenuItem
            // 
            this.scanEntireCategoryToolStripMenuItem.Enabled = false;
            this.scanEntireCategoryToolStripMenuItem.Name = "scanEntireCategoryToolStripMenuItem";
            this.scanEntireCategoryToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.F7)));
            this.scanEntireCategoryToolStripMenuItem.Size = new System.Drawing.Size(355, 34);
            this.scanEntireCategoryToolStripMenuItem.Text = "Entire &Category";
            this.scanEntireCategoryToolStripMenuItem.Click += new System.EventHandler(this.scanEntireCategoryToolStripMenuItem_Click);
            // 
            // scanEntireDatabaseToolStripMenuItem
            // 
            this.scanEntireDatabaseToolStripMenuItem.Enabled = false;
            this.scanEntireDatabaseToolStripMenuItem.Name = "scanEntireDatabaseToolStripMenuItem";
            this.scanEntireDatabaseToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Shift) | System.Windows.Forms.Keys.F7)));
            this.scanEntireDatabaseToolStripMenuItem.Size = new System.Drawing.Size(355, 34);
            this.scanEntireDatabaseToolStripMenuItem.Text = "Entire &Database";
            this.scanEntireDatabaseToolStripMenuItem.Click += new System.EventHandler(this.scanEntireDatabaseToolStripMenuItem_Click);
            // 
            // autofillSiteDetailsToolStripMenuItem
            // 
            this.autofillSiteDetailsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.autoFillSelectedSitesToolStripMenuItem,
            this.toolStripMenuItem26,
            this.autoFillEntireCategoryToolStripMenuItem});
            this.autofillSiteDetailsToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("autofillSiteDetailsToolStripMenuItem.Image")));
            this.autofillSiteDetailsToolStripMenuItem.Name = "autofillSiteDetailsToolStripMenuItem";
            this.autofillSiteDetailsToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.autofillSiteDetailsToolStripMenuItem.Text = "Auto&fill Site Details...";
            // 
            // autoFillSelectedSitesToolStripMenuItem
            // 
            this.autoFillSelectedSitesToolStripMenuItem.Enabled = false;
            this.autoFillSelectedSitesToolStripMenuItem.Name = "autoFillSelectedSitesToolStripMenuItem";
            this.autoFillSelectedSitesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8;
            this.autoFillSelectedSitesToolStripMenuItem.Size = new System.Drawing.Size(314, 34);
            this.autoFillSelectedSitesToolStripMenuItem.Text = "&Selected Site(s)";
            this.autoFillSelectedSitesToolStripMenuItem.Click += new System.EventHandler(this.autoFillSelectedSitesToolStripMenuItem_Click);
            // 
            // toolStripMenuItem26
            // 
            this.toolStripMenuItem26.Name = "toolStripMenuItem26";
            this.toolStripMenuItem26.Size = new System.Drawing.Size(311, 6);
            // 
            // autoFillEntireCategoryToolStripMenuItem
            // 
            this.autoFillEntireCategoryToolStripMenuItem.Enabled = false;
            this.autoFillEntireCategoryToolStripMenuItem.Name = "autoFillEntireCategoryToolStripMenuItem";
            this.autoFillEntireCategoryToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Shift | System.Windows.Forms.Keys.F8)));
            this.autoFillEntireCategoryToolStripMenuItem.Size = new System.Drawing.Size(314, 34);
            this.autoFillEntireCategoryToolStripMenuItem.Text = "Entire &Category";
            this.autoFillEntireCategoryToolStripMenuItem.Click += new System.EventHandler(this.autoFillEntireCategoryToolStripMenuItem_Click);
            // 
            // getSiteIconsToolStripMenuItem
            // 
            this.getSiteIconsToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.getSelectedSitesIconsToolStripMenuItem,
            this.toolStripMenuItem25,
            this.getSiteIconsEntireCategoryToolStripMenuItem,
            this.getSiteIconsEntireDatabaseToolStripMenuItem});
            this.getSiteIconsToolStripMenuItem.Image = global::StorURL.Properties.Resources.favicon_32;
            this.getSiteIconsToolStripMenuItem.Name = "getSiteIconsToolStripMenuItem";
            this.getSiteIconsToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.getSiteIconsToolStripMenuItem.Text = "Get Site Icons...";
            // 
            // getSelectedSitesIconsToolStripMenuItem
            // 
            this.getSelectedSitesIconsToolStripMenuItem.Name = "getSelectedSitesIconsToolStripMenuItem";
            this.getSelectedSitesIconsToolStripMenuItem.Size = new System.Drawing.Size(270, 34);
            this.getSelectedSitesIconsToolStripMenuItem.Text = "&Selected Site(s)";
            this.getSelectedSitesIconsToolStripMenuItem.Click += new System.EventHandler(this.getSiteIconsToolStripMenuItem_Click);
            // 
            // toolStripMenuItem25
            // 
            this.toolStripMenuItem25.Name = "toolStripMenuItem25";
            this.toolStripMenuItem25.Size = new System.Drawing.Size(267, 6);
            // 
            // getSiteIconsEntireCategoryToolStripMenuItem
            // 
            this.getSiteIconsEntireCategoryToolStripMenuItem.Name = "getSiteIconsEntireCategoryToolStripMenuItem";
            this.getSiteIconsEntireCategoryToolStripMenuItem.Size = new System.Drawing.Size(270, 34);
            this.getSiteIconsEntireCategoryToolStripMenuItem.Text = "Entire &Category";
            this.getSiteIconsEntireCategoryToolStripMenuItem.Click += new System.EventHandler(this.getSiteIconsEntireCategoryToolStripMenuItem_Click);
            // 
            // getSiteIconsEntireDatabaseToolStripMenuItem
            // 
            this.getSiteIconsEntireDatabaseToolStripMenuItem.Name = "getSiteIconsEntireDatabaseToolStripMenuItem";
            this.getSiteIconsEntireDatabaseToolStripMenuItem.Size = new System.Drawing.Size(270, 34);
            this.getSiteIconsEntireDatabaseToolStripMenuItem.Text = "Entire &Database";
            this.getSiteIconsEntireDatabaseToolStripMenuItem.Click += new System.EventHandler(this.getSiteIconsEntireDatabaseToolStripMenuItem_Click);
            // 
            // findDuplicatesToolStripMenuItem
            // 
            this.findDuplicatesToolStripMenuItem.Image = global::StorURL.Properties.Resources.copy_32;
            this.findDuplicatesToolStripMenuItem.Name = "findDuplicatesToolStripMenuItem";
            this.findDuplicatesToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.findDuplicatesToolStripMenuItem.Text = "Find Du&plicate URLs";
            this.findDuplicatesToolStripMenuItem.Click += new System.EventHandler(this.findDuplicatesToolStripMenuItem_Click);
            // 
            // toolStripMenuItem12
            // 
            this.toolStripMenuItem12.Name = "toolStripMenuItem12";
            this.toolStripMenuItem12.Size = new System.Drawing.Size(299, 6);
            // 
            // setAsDefaultDatabaseToolStripMenuItem
            // 
            this.setAsDefaultDatabaseToolStripMenuItem.Name = "setAsDefaultDatabaseToolStripMenuItem";
            this.setAsDefaultDatabaseToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.setAsDefaultDatabaseToolStripMenuItem.Text = "Set as Default Database";
            this.setAsDefaultDatabaseToolStripMenuItem.ToolTipText = "Set the current database as the default, instead of falling back to the file in your Documents folder.";
            this.setAsDefaultDatabaseToolStripMenuItem.Click += new System.EventHandler(this.setAsDefaultDatabaseToolStripMenuItem_Click);
            // 
            // setDatabasePasswordToolStripMenuItem
            // 
            this.setDatabasePasswordToolStripMenuItem.Enabled = false;
            this.setDatabasePasswordToolStripMenuItem.Image = global::StorURL.Properties.Resources.key_32;
            this.setDatabasePasswordToolStripMenuItem.Name = "setDatabasePasswordToolStripMenuItem";
            this.setDatabasePasswordToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.setDatabasePasswordToolStripMenuItem.Text = "Set Database &Password";
            this.setDatabasePasswordToolStripMenuItem.Click += new System.EventHandler(this.setDatabasePasswordToolStripMenuItem_Click);
            // 
            // databaseEditorToolStripMenuItem
            // 
            this.databaseEditorToolStripMenuItem.Image = global::StorURL.Properties.Resources.database_32;
            this.databaseEditorToolStripMenuItem.Name = "databaseEditorToolStripMenuItem";
            this.databaseEditorToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.databaseEditorToolStripMenuItem.Text = "&Database Editor";
            this.databaseEditorToolStripMenuItem.Click += new System.EventHandler(this.databaseEditorToolStripMenuItem_Click);
            // 
            // toolStripMenuItem23
            // 
            this.toolStripMenuItem23.Name = "toolStripMenuItem23";
            this.toolStripMenuItem23.Size = new System.Drawing.Size(299, 6);
            // 
            // optionsToolStripMenuItem
            // 
            this.optionsToolStripMenuItem.Image = global::StorURL.Properties.Resources.options_32;
            this.optionsToolStripMenuItem.Name = "optionsToolStripMenuItem";
            this.optionsToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
            this.optionsToolStripMenuItem.Size = new System.Drawing.Size(302, 34);
            this.optionsToolStripMenuItem.Text = "&Options";
            this.optionsToolStripMenuItem.Click += new System.EventHandler(this.optionsToolStripMenuItem_Click);
            // 
            // viewToolStripMenuItem
            // 
            this.viewToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.alwaysOnTopToolStripMenuItem,
            this.nightModeToolStripMenuItem,
            this.toggleInformationPaneToolStripMenuItem,
            this.toolStripMenuItem13,
            this.expandAllToolStripMenuItem,
            this.contractAllToolStripMenuItem,
            this.toolStripMenuItem20,
            this.floatingToolbarToolStripMenuItem,
            this.floatingTreeviewToolStripMenuItem,
            this.fontSizeToolStripMenuItem});
            this.viewToolStripMenuItem.Name = "viewToolStripMenuItem";
            this.viewToolStripMenuItem.Size = new System.Drawing.Size(65, 31);
            this.viewToolStripMenuItem.Text = "&View";
            // 
            // alwaysOnTopToolStripMenuItem
            // 
            this.alwaysOnTopToolStripMenuItem.CheckOnClick = true;
            this.alwaysOnTopToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("alwaysOnTopToolStripMenuItem.Image")));
            this.alwaysOnTopToolStripMenuItem.Name = "alwaysOnTopToolStripMenuItem";
            this.alwaysOnTopToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.T)));
            this.alwaysOnTopToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.alwaysOnTopToolStripMenuItem.Text = "Always on &Top";
            this.alwaysOnTopToolStripMenuItem.CheckedChanged += new System.EventHandler(this.alwaysOnTopToolStripMenuItem_Click);
            // 
            // nightModeToolStripMenuItem
            // 
            this.nightModeToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("nightModeToolStripMenuItem.Image")));
            this.nightModeToolStripMenuItem.Name = "nightModeToolStripMenuItem";
            this.nightModeToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12;
            this.nightModeToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.nightModeToolStripMenuItem.Text = "Toggle &Night Mode";
            this.nightModeToolStripMenuItem.Click += new System.EventHandler(this.nightModeToolStripMenuItem_Click);
            // 
            // toggleInformationPaneToolStripMenuItem
            // 
            this.toggleInformationPaneToolStripMenuItem.CheckOnClick = true;
            this.toggleInformationPaneToolStripMenuItem.Image = global::StorURL.Properties.Resources.information_32;
            this.toggleInformationPaneToolStripMenuItem.Name = "toggleInformationPaneToolStripMenuItem";
            this.toggleInformationPaneToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.toggleInformationPaneToolStripMenuItem.Text = "Hide &Information Pane";
            this.toggleInformationPaneToolStripMenuItem.CheckedChanged += new System.EventHandler(this.toggleInformationPaneToolStripMenuItem_CheckedChanged);
            // 
            // toolStripMenuItem13
            // 
            this.toolStripMenuItem13.Name = "toolStripMenuItem13";
            this.toolStripMenuItem13.Size = new System.Drawing.Size(347, 6);
            // 
            // expandAllToolStripMenuItem
            // 
            this.expandAllToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("expandAllToolStripMenuItem.Image")));
            this.expandAllToolStripMenuItem.Name = "expandAllToolStripMenuItem";
            this.expandAllToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.expandAllToolStripMenuItem.Text = "E&xpand All Categories";
            this.expandAllToolStripMenuItem.Click += new System.EventHandler(this.expandAllToolStripMenuItem_Click);
            // 
            // contractAllToolStripMenuItem
            // 
            this.contractAllToolStripMenuItem.Image = ((System.Drawing.Image)(resources.GetObject("contractAllToolStripMenuItem.Image")));
            this.contractAllToolStripMenuItem.Name = "contractAllToolStripMenuItem";
            this.contractAllToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.contractAllToolStripMenuItem.Text = "&Contract All Categories";
            this.contractAllToolStripMenuItem.Click += new System.EventHandler(this.contractAllToolStripMenuItem_Click);
            // 
            // toolStripMenuItem20
            // 
            this.toolStripMenuItem20.Name = "toolStripMenuItem20";
            this.toolStripMenuItem20.Size = new System.Drawing.Size(347, 6);
            // 
            // floatingToolbarToolStripMenuItem
            // 
            this.floatingToolbarToolStripMenuItem.CheckOnClick = true;
            this.floatingToolbarToolStripMenuItem.Name = "floatingToolbarToolStripMenuItem";
            this.floatingToolbarToolStripMenuItem.ShortcutKeys = ((System.Windows.Forms.Keys)(((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.Shift) | System.Windows.Forms.Keys.T)));
            this.floatingToolbarToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.floatingToolbarToolStripMenuItem.Text = "&Floating Toolbar";
            this.floatingToolbarToolStripMenuItem.CheckedChanged += new System.EventHandler(this.floatingToolbarToolStripMenuItem_CheckedChanged);
            // 
            // floatingTreeviewToolStripMenuItem
            // 
            this.floatingTreeviewToolStripMenuItem.Image = global::StorURL.Properties.Resources.tree_32;
            this.floatingTreeviewToolStripMenuItem.Name = "floatingTreeviewToolStripMenuItem";
            this.floatingTreeviewToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.floatingTreeviewToolStripMenuItem.Text = "Floating Tree&view";
            this.floatingTreeviewToolStripMenuItem.Click += new System.EventHandler(this.floatingTreeviewToolStripMenuItem_Click);
            // 
            // fontSizeToolStripMenuItem
            // 
            this.fontSizeToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.font8,
            this.font10,
            this.font12,
            this.font14,
            this.font16,
            this.tbFontSize});
            this.fontSizeToolStripMenuItem.Name = "fontSizeToolStripMenuItem";
            this.fontSizeToolStripMenuItem.Size = new System.Drawing.Size(350, 34);
            this.fontSizeToolStripMenuItem.Text = "Font Size...";
            // 
            // font8
            // 
            this.font8.Name = "font8";
            this.font8.Size = new System.Drawing.Size(211, 34);
            this.font8.Tag = "8";
            this.font8.Text = "8pt";
            this.font8.Click += new System.EventHandler(this.FontSize_Click);
            // 
            // font10
            // 
            this.font10.Name = "font10";
            this.font10.Size = new System.Drawing.Size(211, 34);
            this.font10.Tag = "9.75";
            this.font10.Text = "10pt";
            this.font10.Click += new System.EventHandler(this.FontSize_Click);
            // 
            // font12
            // 
            this.font12.Name = "font12";
            this.font12.Size = new System.Drawing.Size(211, 34);
            this.font12.Tag = "12";
            this.font12.Text = "12pt";
            this.font12.Click += new System.EventHandler(this.FontSize_Click);
            // 
            // font14
            // 
            this.font14.Name = "font14";
            this.font14.Size = new System.Drawing.Size(211, 34);
            this.font14.Tag = "14";
            this.font14.Text = "14pt";
            this.font14.Click += new System.EventHandler(this.FontSize_Click);
            // 
            // font16
            // 
            this.font16.Name = "font16";
            this.font16.Size = new System.Drawing.Size(211, 34);
            this.font16.Tag = "16";
            this.font16.Text = "16pt";
            this.font16.Click += new System.EventHandler(this.FontSize_Click);
            // 
            // tbFontSize
            // 
            this.tbFontSize.Name = "tbFontSize";
            this.tbFontSize.Size = new System.Drawing.Size(121, 33);
            this.tbFontSize.Visible = false;
            this.tbFontSize.KeyUp += new System.Windows.Forms.KeyEventHandler(this.tbFontSize_KeyUp);
            // 
            // helpToolStripMenuItem
            // 
            this.helpToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.viewHelpToolStripMenuItem,
            this.toolStripMenuItem18,
            this.checkForUpdatesToolStripMenuItem,
            this.toolStripMenuItem19,
            this.aboutToolStripMenuItem});
            this.helpToolStripMenuItem.Name = "helpToolStripMenuItem";
            this.helpToolStripMenuItem.Size = new System.Drawing.Size(65, 31);
            this.helpToolStripMenuItem.Text = "&Help";
            // 
            // viewHelpToolStripMenuItem
            // 
            this.viewHelpToolStripMenuItem.Image = global::StorURL.Properties.Resources.help_32;
            this.viewHelpToolStripMenuItem.Name = "viewHelpToolStripMenuItem";
            this.viewHelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1;
            this.viewHelpToolStripMenuItem.Size = new System.Drawing.Size(260, 34);
            this.viewHelpToolStripMenuItem.Text = "View &Help";
            this.viewHelpToolStripMenuItem.Click += new System.EventHandler(this.viewHelpToolStripMenuItem_Click);
            // 
            // toolStripMenuItem18
            // 
            this.toolStripMenuItem18.Name = "toolStripMenuItem18";
            this.toolStripMenuItem18.Size = new System.Drawing.Size(257, 6);
            // 
            // checkForUpdatesToolStripMenuItem
            // 
            this.checkForUpdatesToolStripMenuItem.Image = global::StorURL.Properties.Resources.update_32;
            this.checkForUpdatesToolStripMenuItem.Name = "checkForUpdatesToolStripMenuItem";
            this.checkForUpdatesToolStripMenuItem.Size = new System.Drawing.Size(260, 34);
            this.checkForUpdatesToolStripMenuItem.Text = "Check for &Updates";
            this.checkForUpdatesToolStripMenuItem.Click += new System.EventHandler(this.checkForUpdatesToolStripMenuItem_Click);
            // 
            // toolStripMenuItem19
            // 
            this.toolStripMenuItem19.Name = "toolStripMenuItem19";
            this.toolStripMenuItem19.Size = new System.Drawing.Size(257, 6);
            // 
            // aboutToolStripMenuItem
            // 
            this.aboutToolStripMenuItem.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem";
            this.aboutToolStripMenuItem.Size = new System.Drawing.Size(260, 34);
            this.aboutToolStripMenuItem.Text = "&About StorURL";
            this.aboutToolStripMenuItem.Click += new System.EventHandler(this.aboutToolStripMenuItem_Click);
            // 
            // tbQuickSearch
            // 
            this.tbQuickSearch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.tbQuickSearch.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.tbQuickSearch.ForeColor = System.Drawing.Color.Silver;
            this.tbQuickSearch.Name = "tbQuickSearch";
            this.tbQuickSearch.Size = new System.Drawing.Size(200, 31);
            this.tbQuickSearch.Text = "Quick Search";
            this.tbQuickSearch.KeyUp += new System.Windows.Forms.KeyEventHandler(this.tbQuickSearch_KeyUp);
            // 
            // tvMainRCMenu
            // 
            this.tvMainRCMenu.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.tvMainRCMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.newBookmarkToolStripMenuItem1,
            this.newCategoryToolStripMenuItem1,
            this.toolStripMenuItem9,
            this.renameCategoryToolStripMenuItem1,
            this.promoteCategoryToolStripMenuItem,
            this.deleteCategoryToolStripMenuItem1,
            this.toolStripMenuItem17,
            this.verifyEntireCategoryToolStripMenuItem});
            this.tvMainRCMenu.Name = "tvMainRCMenu";
            this.tvMainRCMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.tvMainRCMenu.Size = new System.Drawing.Size(263, 208);
            // 
            // newBookmarkToolStripMenuItem1
            // 
            this.newBookmarkToolStripMenuItem1.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.newBookmarkToolStripMenuItem1.Name = "newBookmarkToolStripMenuItem1";
            this.newBookmarkToolStripMenuItem1.Size = new System.Drawing.Size(262, 32);
            this.newBookmarkToolStripMenuItem1.Text = "&New Bookmark";
            this.newBookmarkToolStripMenuItem1.Click += new System.EventHandler(this.newBookmarkToolStripMenuItem_Click);
            // 
            // newCategoryToolStripMenuItem1
            // 
            this.newCategoryToolStripMenuItem1.Image = global::StorURL.Properties.Resources.folder_blue_32;
            this.newCategoryToolStripMenuItem1.Name = "newCategoryToolStripMenuItem1";
            this.newCategoryToolStripMenuItem1.Size = new System.Drawing.Size(262, 32);
            this.newCategoryToolStripMenuItem1.Text = "New &Category";
            this.newCategoryToolStripMenuItem1.Click += new System.EventHandler(this.newCategoryToolStripMenuItem_Click);
            // 
            // toolStripMenuItem9
            // 
            this.toolStripMenuItem9.Name = "toolStripMenuItem9";
            this.toolStripMenuItem9.Size = new System.Drawing.Size(259, 6);
            // 
            // renameCategoryToolStripMenuItem1
            // 
            this.renameCategoryToolStripMenuItem1.Image = global::StorURL.Properties.Resources.rename_32;
            this.renameCategoryToolStripMenuItem1.Name = "renameCategoryToolStripMenuItem1";
            this.renameCategoryToolStripMenuItem1.Size = new System.Drawing.Size(262, 32);
            this.renameCategoryToolStripMenuItem1.Text = "&Rename Category";
            this.renameCategoryToolStripMenuItem1.Click += new System.EventHandler(this.renameCategoryToolStripMenuItem_Click);
            // 
            // promoteCategoryToolStripMenuItem
            // 
            this.promoteCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.promote_32;
            this.promoteCategoryToolStripMenuItem.Name = "promoteCategoryToolStripMenuItem";
            this.promoteCategoryToolStripMenuItem.Size = new System.Drawing.Size(262, 32);
            this.promoteCategoryToolStripMenuItem.Text = "Promote Category";
            this.promoteCategoryToolStripMenuItem.Click += new System.EventHandler(this.promoteCategoryToolStripMenuItem_Click);
            // 
            // deleteCategoryToolStripMenuItem1
            // 
            this.deleteCategoryToolStripMenuItem1.Image = global::StorURL.Properties.Resources.delete16;
            this.deleteCategoryToolStripMenuItem1.Name = "deleteCategoryToolStripMenuItem1";
            this.deleteCategoryToolStripMenuItem1.Size = new System.Drawing.Size(262, 32);
            this.deleteCategoryToolStripMenuItem1.Text = "&Delete Category";
            this.deleteCategoryToolStripMenuItem1.Click += new System.EventHandler(this.deleteCategoryToolStripMenuItem_Click);
            // 
            // toolStripMenuItem17
            // 
            this.toolStripMenuItem17.Name = "toolStripMenuItem17";
            this.toolStripMenuItem17.Size = new System.Drawing.Size(259, 6);
            // 
            // verifyEntireCategoryToolStripMenuItem
            // 
            this.verifyEntireCategoryToolStripMenuItem.Image = global::StorURL.Properties.Resources.check;
            this.verifyEntireCategoryToolStripMenuItem.Name = "verifyEntireCategoryToolStripMenuItem";
            this.verifyEntireCategoryToolStripMenuItem.Size = new System.Drawing.Size(262, 32);
            this.verifyEntireCategoryToolStripMenuItem.Text = "&Verify Entire Category";
            this.verifyEntireCategoryToolStripMenuItem.Click += new System.EventHandler(this.scanEntireCategoryToolStripMenuItem_Click);
            // 
            // statusStrip1
            // 
            this.statusStrip1.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.lItemCount,
            this.lStatusText,
            this.toolStripStatusLabel1,
            this.pbScanStatus,
            this.bCancelScan});
            this.statusStrip1.Location = new System.Drawing.Point(0, 869);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(1377, 32);
            this.statusStrip1.TabIndex = 5;
            this.statusStrip1.Text = "statusStrip1";
            // 
            // lItemCount
            // 
            this.lItemCount.Name = "lItemCount";
            this.lItemCount.Size = new System.Drawing.Size(70, 25);
            this.lItemCount.Text = "0 items";
            // 
            // lStatusText
            // 
            this.lStatusText.Name = "lStatusText";
            this.lStatusText.Size = new System.Drawing.Size(0, 25);
            // 
            // toolStripStatusLabel1
            // 
            this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
            this.toolStripStatusLabel1.Size = new System.Drawing.Size(1188, 25);
            this.toolStripStatusLabel1.Spring = true;
            this.toolStripStatusLabel1.Text = " ";
            this.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // pbScanStatus
            // 
            this.pbScanStatus.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.pbScanStatus.Name = "pbScanStatus";
            this.pbScanStatus.Size = new System.Drawing.Size(100, 24);
            // 
            // bCancelScan
            // 
            this.bCancelScan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bCancelScan.Image = global::StorURL.Properties.Resources.delete16;
            this.bCancelScan.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bCancelScan.Name = "bCancelScan";
            this.bCancelScan.ShowDropDownArrow = false;
            this.bCancelScan.Size = new System.Drawing.Size(28, 29);
            this.bCancelScan.Text = "Cancel Scan";
            this.bCancelScan.Visible = false;
            this.bCancelScan.Click += new System.EventHandler(this.bCancelScan_Click);
            // 
            // searchRCMenu
            // 
            this.searchRCMenu.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.searchRCMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.clearResultsToolStripMenuItem});
            this.searchRCMenu.Name = "searchRCMenu";
            this.searchRCMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.searchRCMenu.Size = new System.Drawing.Size(249, 36);
            // 
            // clearResultsToolStripMenuItem
            // 
            this.clearResultsToolStripMenuItem.Image = global::StorURL.Properties.Resources.delete16;
            this.clearResultsToolStripMenuItem.Name = "clearResultsToolStripMenuItem";
            this.clearResultsToolStripMenuItem.Size = new System.Drawing.Size(248, 32);
            this.clearResultsToolStripMenuItem.Text = "&Clear Search Results";
            this.clearResultsToolStripMenuItem.Click += new System.EventHandler(this.clearResultsToolStripMenuItem_Click);
            // 
            // trayIcon
            // 
            this.trayIcon.ContextMenuStrip = this.trayRCMenu;
            this.trayIcon.Icon = ((System.Drawing.Icon)(resources.GetObject("trayIcon.Icon")));
            this.trayIcon.Text = "StorURL";
            this.trayIcon.MouseClick += new System.Windows.Forms.MouseEventHandler(this.trayIcon_MouseDoubleClick);
            this.trayIcon.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.trayIcon_MouseDoubleClick);
            // 
            // trayRCMenu
            // 
            this.trayRCMenu.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.trayRCMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.resetWindowToolStripMenuItem,
            this.showStorURLToolStripMenuItem,
            this.optionsToolStripMenuItem1,
            this.toolStripMenuItem16,
            this.closeStorURLToolStripMenuItem});
            this.trayRCMenu.Name = "trayRCMenu";
            this.trayRCMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System;
            this.trayRCMenu.Size = new System.Drawing.Size(206, 138);
            this.trayRCMenu.Opened += new System.EventHandler(this.trayRCMenu_Opened);
            // 
            // resetWindowToolStripMenuItem
            // 
            this.resetWindowToolStripMenuItem.Image = global::StorURL.Properties.Resources.topmost_32;
            this.resetWindowToolStripMenuItem.Name = "resetWindowToolStripMenuItem";
            this.resetWindowToolStripMenuItem.Size = new System.Drawing.Size(205, 32);
            this.resetWindowToolStripMenuItem.Text = "&Reset Window";
            this.resetWindowToolStripMenuItem.Visible = false;
            this.resetWindowToolStripMenuItem.Click += new System.EventHandler(this.resetWindowToolStripMenuItem_Click);
            // 
            // showStorURLToolStripMenuItem
            // 
            this.showStorURLToolStripMenuItem.Image = global::StorURL.Properties.Resources.globelarge;
            this.showStorURLToolStripMenuItem.Name = "showStorURLToolStripMenuItem";
            this.showStorURLToolStripMenuItem.Size = new System.Drawing.Size(205, 32);
            this.showStorURLToolStripMenuItem.Text = "&Show StorURL";
            this.showStorURLToolStripMenuItem.Click += new System.EventHandler(this.showStorURLToolStripMenuItem_Click);
            // 
            // optionsToolStripMenuItem1
            // 
            this.optionsToolStripMenuItem1.Image = global::StorURL.Properties.Resources.options_32;
            this.optionsToolStripMenuItem1.Name = "optionsToolStripMenuItem1";
            this.optionsToolStripMenuItem1.Size = new System.Drawing.Size(205, 32);
            this.optionsToolStripMenuItem1.Text = "&Options";
            this.optionsToolStripMenuItem1.Click += new System.EventHandler(this.optionsToolStripMenuItem_Click);
            // 
            // toolStripMenuItem16
            // 
            this.toolStripMenuItem16.Name = "toolStripMenuItem16";
            this.toolStripMenuItem16.Size = new System.Drawing.Size(202, 6);
            // 
            // closeStorURLToolStripMenuItem
            // 
            this.closeStorURLToolStripMenuItem.Image = global::StorURL.Properties.Resources.exit_32;
            this.closeStorURLToolStripMenuItem.Name = "closeStorURLToolStripMenuItem";
            this.closeStorURLToolStripMenuItem.Size = new System.Drawing.Size(205, 32);
            this.closeStorURLToolStripMenuItem.Text = "&Close StorURL";
            this.closeStorURLToolStripMenuItem.Click += new System.EventHandler(this.exitToolStripMenuItem_Click);
            // 
            // mainToolbar
            // 
            this.mainToolbar.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.mainToolbar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbutNewBookmark,
            this.toolStripSeparator1,
            this.tbutEdit,
            this.tbutCopy,
            this.tbutPaste,
            this.tbutDelete,
            this.toolStripSeparator2,
            this.tbutVerify,
            this.tbutOpen,
            this.tbutFind,
            this.toolStripSeparator3,
            this.bOptions,
            this.tbutNightMode});
            this.mainToolbar.Location = new System.Drawing.Point(0, 37);
            this.mainToolbar.Name = "mainToolbar";
            this.mainToolbar.Size = new System.Drawing.Size(1377, 33);
            this.mainToolbar.TabIndex = 6;
            this.mainToolbar.Text = "toolStrip1";
            // 
            // tbutNewBookmark
            // 
            this.tbutNewBookmark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutNewBookmark.Image = global::StorURL.Properties.Resources.document_new_32;
            this.tbutNewBookmark.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutNewBookmark.Name = "tbutNewBookmark";
            this.tbutNewBookmark.Size = new System.Drawing.Size(45, 28);
            this.tbutNewBookmark.Text = "New...";
            this.tbutNewBookmark.ToolTipText = "New...";
            this.tbutNewBookmark.ButtonClick += new System.EventHandler(this.tbutNewBookmark_ButtonClick);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 33);
            // 
            // tbutEdit
            // 
            this.tbutEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutEdit.Enabled = false;
            this.tbutEdit.Image = global::StorURL.Properties.Resources.edit_32;
            this.tbutEdit.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutEdit.Name = "tbutEdit";
            this.tbutEdit.Size = new System.Drawing.Size(34, 28);
            this.tbutEdit.Text = "Edit Properties";
            this.tbutEdit.Click += new System.EventHandler(this.editPropertiesToolStripMenuItem_Click);
            // 
            // tbutCopy
            // 
            this.tbutCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutCopy.Enabled = false;
            this.tbutCopy.Image = global::StorURL.Properties.Resources.copy_32;
            this.tbutCopy.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutCopy.Name = "tbutCopy";
            this.tbutCopy.Size = new System.Drawing.Size(34, 28);
            this.tbutCopy.Text = "Copy";
            this.tbutCopy.Click += new System.EventHandler(this.copyToolStripMenuItem_Click);
            // 
            // tbutPaste
            // 
            this.tbutPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutPaste.Enabled = false;
            this.tbutPaste.Image = global::StorURL.Properties.Resources.paste_32;
            this.tbutPaste.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutPaste.Name = "tbutPaste";
            this.tbutPaste.Size = new System.Drawing.Size(34, 28);
            this.tbutPaste.Text = "Paste";
            this.tbutPaste.Click += new System.EventHandler(this.pasteToolStripMenuItem_Click);
            // 
            // tbutDelete
            // 
            this.tbutDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutDelete.Enabled = false;
            this.tbutDelete.Image = global::StorURL.Properties.Resources.delete_32;
            this.tbutDelete.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutDelete.Name = "tbutDelete";
            this.tbutDelete.Size = new System.Drawing.Size(34, 28);
            this.tbutDelete.Text = "Delete";
            this.tbutDelete.Click += new System.EventHandler(this.deleteToolStripMenuItem_Click);
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(6, 33);
            // 
            // tbutVerify
            // 
            this.tbutVerify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutVerify.Enabled = false;
            this.tbutVerify.Image = global::StorURL.Properties.Resources.check;
            this.tbutVerify.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutVerify.Name = "tbutVerify";
            this.tbutVerify.Size = new System.Drawing.Size(34, 28);
            this.tbutVerify.Text = "Verify Selected Items";
            this.tbutVerify.Click += new System.EventHandler(this.scanSelectedSiteToolStripMenuItem_Click);
            // 
            // tbutOpen
            // 
            this.tbutOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutOpen.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.tbutOpen.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutOpen.Name = "tbutOpen";
            this.tbutOpen.Size = new System.Drawing.Size(34, 28);
            this.tbutOpen.Text = "Open site";
            this.tbutOpen.Click += new System.EventHandler(this.openInBrowserToolStripMenuItem_Click);
            // 
            // tbutFind
            // 
            this.tbutFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutFind.Image = global::StorURL.Properties.Resources.find_32;
            this.tbutFind.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutFind.Name = "tbutFind";
            this.tbutFind.Size = new System.Drawing.Size(34, 28);
            this.tbutFind.Text = "Find...";
            this.tbutFind.Click += new System.EventHandler(this.findToolStripMenuItem_Click);
            // 
            // toolStripSeparator3
            // 
            this.toolStripSeparator3.Name = "toolStripSeparator3";
            this.toolStripSeparator3.Size = new System.Drawing.Size(6, 33);
            // 
            // bOptions
            // 
            this.bOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bOptions.Image = global::StorURL.Properties.Resources.options_32;
            this.bOptions.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bOptions.Name = "bOptions";
            this.bOptions.Size = new System.Drawing.Size(34, 28);
            this.bOptions.Text = "Options";
            this.bOptions.Click += new System.EventHandler(this.optionsToolStripMenuItem_Click);
            // 
            // tbutNightMode
            // 
            this.tbutNightMode.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.tbutNightMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbutNightMode.Image = ((System.Drawing.Image)(resources.GetObject("tbutNightMode.Image")));
            this.tbutNightMode.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbutNightMode.Name = "tbutNightMode";
            this.tbutNightMode.Size = new System.Drawing.Size(34, 28);
            this.tbutNightMode.Text = "Toggle Night Mode";
            this.tbutNightMode.Click += new System.EventHandler(this.nightModeToolStripMenuItem_Click);
            // 
            // StorURLForm
            // 
            this.AllowDrop = true;
            this.AutoScaleDimensions = new System.Drawing.SizeF(11F, 28F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1377, 901);
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.mainToolbar);
            this.Controls.Add(this.menuStrip1);
            this.Controls.Add(this.statusStrip1);
            this.Font = new System.Drawing.Font("Segoe UI", font_ten, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MainMenuStrip = this.menuStrip1;
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MinimumSize = new System.Drawing.Size(640, 480);
            this.Name = "StorURLForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "StorURL";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.StorURLForm_FormClosing);
            this.Load += new System.EventHandler(this.StorURLForm_Load);
            this.Resize += new System.EventHandler(this.StorURLForm_Resize);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.ResumeLayout(false);
            this.splitContainer2.Panel1.ResumeLayout(false);
            this.splitContainer2.Panel2.ResumeLayout(false);
            this.splitContainer2.ResumeLayout(false);
            this.lvMainEmptyRCMenu.ResumeLayout(false);
            this.pSearchDetails.ResumeLayout(false);
            this.pSearchDetails.PerformLayout();
            this.pSiteInformation.ResumeLayout(false);
            this.pSiteInfo.ResumeLayout(false);
            this.pSiteInfo.PerformLayout();
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.lvMainRCMenu.ResumeLayout(false);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.tvMainRCMenu.ResumeLayout(false);
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.searchRCMenu.ResumeLayout(false);
            this.trayRCMenu.ResumeLayout(false);
            this.mainToolbar.ResumeLayout(false);
            this.mainToolbar.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
