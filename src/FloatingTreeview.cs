/*
 * Shows the bookmark categories and URLs stored in a SQLite database as a tree in a tool window,
 * and lets the user open bookmarks, drop links on the tree and add new bookmarks. Reload reads the
 * top-level categories (parent 0), and GetCategories recurses through the child categories,
 * appending each category's URLs from GetURLs after its subcategories. Category nodes carry their
 * int id in Tag and the "Folder" image key, while URL nodes carry a Bookmark, and several handlers
 * depend on that split. The connection, the settings and the browser menu must be set before the
 * tree loads or a bookmark is added, and the form is hidden rather than closed.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.SQLite;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// Floating treeview
    /// </summary>
    public class FloatingTreeview : Form
    {
        /// <summary>
        /// Read by AddBookmark to size the add dialog, and passed to the browser launcher, so it
        /// must be assigned before either is used.
        /// </summary>
        public StorURLSettings AppSettings;
        /// <summary>
        /// Salt and ApplicationPassword are the key material for encrypting a bookmark's password
        /// in AddBookmark.
        /// </summary>
        public string Salt;
        public string ApplicationPassword;
        /// <summary>
        /// When set, it is told the category id of every new selection through SelectNode.
        /// </summary>
        public StorURLForm MyDaddy;
        /// <summary>
        /// Filled in the Load handler, and all three drag handlers read it, so they depend on Load
        /// having run.
        /// </summary>
        private List<String> Allowed_Drop_Formats;
        /// <summary>
        /// Empty constructor
        /// </summary>
        public FloatingTreeview()
        {
            InitializeComponent();
            // Makes any clicked node, including a right-clicked one, the selected node, so that
            // context-menu handlers reading SelectedNode act on the node under the mouse.
            this.tvMain.NodeMouseClick += new TreeNodeMouseClickEventHandler(tvMain_NodeMouseClick);
        }

        /// <summary>
        /// Constructor that receives the SQL Connection
        /// </summary>
        /// <param name="conn"></param>
        public FloatingTreeview(SQLiteConnection conn)
        {
            InitializeComponent();
            this.tvMain.NodeMouseClick += new TreeNodeMouseClickEventHandler(tvMain_NodeMouseClick);
            // The parameterless constructor leaves the connection null, so the tree cannot load
            // until the connection is assigned.
            this.connection = conn;
        }

        /// <summary>
        /// SQLite Connection
        /// </summary>
        public SQLiteConnection connection = null;
        /// <summary>
        /// Attached to every URL node built by GetURLs and AddBookmark.
        /// </summary>
        ContextMenuStrip browserMenu;

        public void LoadTree(ContextMenuStrip bmenu)
        {
            // Stored before Reload runs, so that URL nodes built during the load receive the menu.
            browserMenu = bmenu;

            Reload();
        }

        /// <summary>
        /// method that loads the recursive categories
        /// </summary>
        /// <param name="category"></param>
        /// <param name="name"></param>
        /// <returns></returns>
        private TreeNode GetCategories(int category, string name)
        {
            // Because category is an int, the concatenated text can only be digits.
            SQLiteCommand query = new SQLiteCommand("select * from categories where parent = " + category.ToString() + " order by name asc", connection);
            SQLiteDataReader reader = query.ExecuteReader();
            TreeNode node = new TreeNode(name);
            node.ImageKey = "Folder";
            node.SelectedImageKey = "Folder-Selected";
            // The id is kept as a boxed int, and AddBookmark casts it back with (int).
            node.Tag = category;
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    int id = -1;
                    int.TryParse(reader["id"].ToString(), out id);
                    // Recursion goes one level per nesting of categories, and each level opens its
                    // own reader while the parent's reader is still open.
                    TreeNode subNode = GetCategories(id, reader["name"].ToString());
                    node.Nodes.Add(subNode);
                    // The stored expanded flag "1" restores the folder's open state, since Reload
                    // discards the existing nodes.
                    if (reader["expanded"].ToString() == "1")
                    {
                        subNode.Expand();
                    }
                }
            }
            // URLs are added after the subcategories, so folders list first; each group is sorted
            // by name by its query.
            node.Nodes.AddRange(GetURLs(category));
            reader.Dispose();
            query.Dispose();
            return node;
        }

        /// <summary>
        /// Get the URLs of a given category
        /// </summary>
        /// <param name="category"></param>
        /// <returns></returns>
        private TreeNode[] GetURLs(int category)
        {
            List<TreeNode> nodes = new List<TreeNode>();
            SQLiteCommand query = new SQLiteCommand("select * from urls where parent = @category order by name asc", connection);
            query.Parameters.Add(new SQLiteParameter("@category", category));
            SQLiteDataReader reader = query.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    Bookmark bookmark = new Bookmark(reader);
                    TreeNode node = new TreeNode();
                    node.Text = bookmark.Name;
                    node.Tag = bookmark;
                    node.ToolTipText = bookmark.URL;
                    node.ContextMenuStrip = browserMenu;
                    // A favicon is used only for absolute URLs, because the image key is taken
                    // from the Uri host.
                    if (bookmark.FavIcon != null && Uri.IsWellFormedUriString(bookmark.URL, UriKind.Absolute))
                    {
                        // Icons are keyed by host, so URLs on the same host share the image of
                        // whichever was loaded first. URLs without a favicon keep the default
                        // image index 0, "Globe".
                        string key = new Uri(bookmark.URL).Host;
                        if (!tvMain.ImageList.Images.ContainsKey(key))
                        {
                            tvMain.ImageList.Images.Add(key, bookmark.FavIcon);
                        }
                        node.ImageKey = node.SelectedImageKey = key;
                    }
                    nodes.Add(node);
                }
            }
            reader.Dispose();
            query.Dispose();
            return nodes.ToArray();
        }




   


        /// <summary>
        /// double click event on a node
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tvMain_DoubleClick(object sender, EventArgs e)
        {
            // URL nodes hold a Bookmark, while category nodes hold an int id, which this check
            // excludes.
            if (tvMain.SelectedNode.Tag != null && tvMain.SelectedNode.Tag is Bookmark)
            {
                StorURLFunctions.LaunchBrowser(tvMain.SelectedNode.Tag as Bookmark);
            }
        }

        private void tbTopmost_CheckStateChanged(object sender, EventArgs e)
        {
            // The toolbar toggle starts checked, matching TopMost = true in the designer.
            this.TopMost = tbTopmost.Checked;
        }

        public void Reload()
        {
            // Reload is public, and this guard turns it into a no-op once the tree control has
            // been disposed.
            if (tvMain != null && !tvMain.IsDisposed)
            {
                // Clearing drops the current selection and expansion; only the stored expanded
                // flags bring expansion back.
                this.tvMain.Nodes.Clear();
                //loads the tree
                SQLiteCommand query = new SQLiteCommand("select * from categories where parent = 0 order by name asc", connection);
                SQLiteDataReader reader = query.ExecuteReader();
                if (reader.HasRows)
                {
                    string name = "";
                    while (reader.Read())
                    {
                        int id = -1;
                        int.TryParse(reader["id"].ToString(), out id);
                        name = reader["name"].ToString();
                        TreeNode node = GetCategories(id, name);
                        tvMain.Nodes.Add(node);
                        if (reader["expanded"].ToString() == "1")
                        {
                            node.Expand();
                        }
                    }
                }
                reader.Close();
                reader.Dispose();
                query.Dispose();
            }
        }

        /// <summary>
        /// Right click on a node
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void tvMain_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // Without this, a right-click would leave the previous node selected and the menu
            // would act on the wrong bookmark.
            tvMain.SelectedNode = e.Node;
        }

        /// <summary>
        /// drag node
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void tvMain_ItemDrag(object sender, ItemDragEventArgs e)
        {

        }



     

        /// <summary>
        /// external browser launch menu
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void ftvNodeBrowserMenu_Click(object sender, EventArgs e)
        {
            string space = " ";

            // The menu item's Tag holds the program to start and Arguments its extra arguments.
            ToolStripBrowserMenuItem mnuItem = sender as ToolStripBrowserMenuItem;

            if (!mnuItem.UseSpaceBetweenPathAndURL) space = "";

            ProcessStartInfo psTemp = new ProcessStartInfo();

            // The command reads the URL from the selected node, which NodeMouseClick set to the
            // right-clicked URL node.
            Bookmark bookmark = tvMain.SelectedNode.Tag as Bookmark;

            psTemp.FileName = mnuItem.Tag.ToString();
            psTemp.Arguments = mnuItem.Arguments + space + bookmark.URL;
            System.Diagnostics.Process.Start(psTemp);
        }

        public void openInBrowserToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Passes the string form of the selected node's Tag, not the Bookmark object.
            StorURLFunctions.LaunchBrowser(tvMain.SelectedNode.Tag.ToString(), AppSettings);
        }




        /// <summary>
        /// The window pair colours the tree; the other pair colours the form around it, where the
        /// toolbar sits.
        /// </summary>
        public void SetColors(Color backwindow, Color forewindow, Color back, Color fore)
        {
            this.BackColor = back;
            this.ForeColor = fore;
            this.tvMain.BackColor = backwindow;
            this.tvMain.ForeColor = forewindow;
        }

        private void dock_Click(object sender, EventArgs e)
        {
            // Docks to the screen that holds most of the form, using the "left" or "right" Tag set
            // in the designer.
            Screen screen = Screen.FromControl(this);
            if ((sender as ToolStripButton).Tag.ToString() == "left")
            {
                this.Left = screen.WorkingArea.Left;
            }
            else
            {
                // With a working-area right edge of 1920 and a width of 388, Left becomes 1532.
                this.Left = screen.WorkingArea.Right - this.Width;
            }
            // Using the working area instead of the full bounds keeps the window off the taskbar.
            this.Top = screen.WorkingArea.Top;
            this.Height = screen.WorkingArea.Height;
        }

        private void tvMain_DragEnter(object sender, DragEventArgs e)
        {
            foreach (string frmt in e.Data.GetFormats())
            {
                // Move is offered as soon as any one of the drag's formats is in the allowed list.
                if (Allowed_Drop_Formats.Contains(frmt))
                {
                    e.Effect = DragDropEffects.Move;
                    return;
                }
            }
        }

        private void tvMain_DragDrop(object sender, DragEventArgs e)
        {
            foreach (string frmt in e.Data.GetFormats())
            {
                if (Allowed_Drop_Formats.Contains(frmt))
                {
                    // The first allowed format is read as text. If it doesn't start with "http",
                    // the loop stops and nothing is added, without trying the other formats.
                    String url = e.Data.GetData(frmt).ToString();
                    if (!url.StartsWith("http"))
                    {
                        break;
                    }
                    // A drop opens the same dialog as the toolbar button and files the bookmark
                    // under the node that DragOver selected.
                    this.AddBookmark(url);
                    return;
                }
            }


        }

        private void tvMain_DragOver(object sender, DragEventArgs e)
        {
            // Selecting the hovered node makes it the drop target. Each such selection also fires
            // AfterSelect.
            Point formPoint = tvMain.PointToClient(new Point(e.X, e.Y));
            TreeNode node = tvMain.GetNodeAt(formPoint);
            tvMain.SelectedNode = node;
            e.Effect = DragDropEffects.None;
            foreach (string frmt in e.Data.GetFormats())
            {
                if (Allowed_Drop_Formats.Contains(frmt))
                {
                    e.Effect = DragDropEffects.Move;
                    break;
                }
            }
        }

        private void FloatingTreeview_Load(object sender, EventArgs e)
        {
            Allowed_Drop_Formats = new List<String>();
            Allowed_Drop_Formats.Add("Text");
            Allowed_Drop_Formats.Add("msSourceUrl");
        }

        private void AddBookmark(string url)
        {
            // There must be a selected node to place the bookmark, so the toolbar button does
            // nothing when the tree has no selection.
            if (this.tvMain.SelectedNode == null) return;

            AddBookmark frm = new AddBookmark();
            frm.Width = AppSettings.PropertiesWindowWidth;
            frm.Height = AppSettings.PropertiesWindowHeight;
            StorURLFunctions.RecursiveFontSize(frm, this.Font.Size);

            frm.BookmarkURL = url;
            // AutoFill runs only when a URL is supplied, which is the drop case.
            if (url != string.Empty) frm.AutoFill();
            frm.AllowDrop = true;
            if (frm.ShowDialog(this) == DialogResult.OK)
            {
                int category = 0;

                if (this.tvMain.SelectedNode != null)
                {
                    // When a URL node is selected, the selection moves to its parent category, so
                    // the id and the new node both go there.
                    if (this.tvMain.SelectedNode.Tag is Bookmark)
                    {
                        this.tvMain.SelectedNode = this.tvMain.SelectedNode.Parent;
                    }

                    category = (int)this.tvMain.SelectedNode.Tag;
                }

                Bookmark bookmark = new Bookmark();
                bookmark.Name = frm.BookmarkName;
                bookmark.URL = frm.BookmarkURL;
                bookmark.Description = frm.BookmarkDescription;
                bookmark.Starred = (frm.BookmarkStarred) ? 1 : 0;
                // The Bookmark keeps its category as a string, but the insert uses the int.
                bookmark.Category = category.ToString();

                bookmark.Password = string.Empty;
                bookmark.FavIcon = frm.BookmarkIcon;

                bookmark.Tags = frm.BookmarkTags;
                bookmark.AddDate = DateTime.Now;

                if (frm.BookmarkPassword != string.Empty)
                {
                    // An empty password is stored as an empty string. Because the other arguments
                    // are fixed, changing any of them would leave earlier stored passwords
                    // undecryptable.
                    bookmark.Password = AESEncryption.Encrypt(frm.BookmarkPassword, ApplicationPassword, Salt, "sha256", 2, "StorURLInitialVe", 256);
                }
                bookmark.Username = frm.BookmarkUsername;
                SQLiteCommand query = new SQLiteCommand("insert into urls (parent, name, url, description, starred, username, password, favicon, tags, date_added) values (@parent, @name, @url, @description, @starred, @username, @password, @favicon, @tags, @date_added)", this.connection);
                query.Parameters.Add(new SQLiteParameter("@parent", category));
                query.Parameters.Add(new SQLiteParameter("@name", bookmark.Name));
                query.Parameters.Add(new SQLiteParameter("@url", bookmark.URL));
                query.Parameters.Add(new SQLiteParameter("@starred", bookmark.Starred));
                query.Parameters.Add(new SQLiteParameter("@description", bookmark.Description));
                query.Parameters.Add(new SQLiteParameter("@username", bookmark.Username));
                query.Parameters.Add(new SQLiteParameter("@password", bookmark.Password));
                // The favicon is stored as bytes produced by Bookmark.ImageToByte.
                query.Parameters.Add(new SQLiteParameter("@favicon", Bookmark.ImageToByte(bookmark.FavIcon)));
                query.Parameters.Add(new SQLiteParameter("@tags", bookmark.Tags));
                // The stored date is a fresh DateTime.Now, taken separately from bookmark.AddDate.
                query.Parameters.Add(new SQLiteParameter("@date_added", DateTime.Now));
                query.ExecuteNonQuery();
                // The node is built like those in GetURLs, so the tree matches the database
                // without a full reload.
                TreeNode node = new TreeNode();
                node.Text = bookmark.Name;
                node.Tag = bookmark;
                node.ToolTipText = bookmark.URL;
                node.ContextMenuStrip = browserMenu;
                if (bookmark.FavIcon != null && Uri.IsWellFormedUriString(bookmark.URL, UriKind.Absolute))
                {
                    string key = new Uri(bookmark.URL).Host;
                    if (!tvMain.ImageList.Images.ContainsKey(key)) tvMain.ImageList.Images.Add(key, bookmark.FavIcon);
                    node.ImageKey = node.SelectedImageKey = key;
                }

                // The new node goes at the end of the category, not in name order; the next Reload
                // sorts it.
                this.tvMain.SelectedNode.Nodes.Add(node);
            }
        }


        /// <summary>
        /// Add a new Bookmark
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void bAddBookmark_Click(object sender, EventArgs e)
        {
            this.AddBookmark(string.Empty);
        }



        private void bSynchronize_Click(object sender, EventArgs e)
        {
            Reload();
        }

        private void FloatingTreeview_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Cancelling the close and hiding the form keeps this instance and its loaded tree
            // alive, so it can be shown again.
            e.Cancel = true;
            this.Visible = false;
        }

        private void tbFilter_TextChanged(object sender, EventArgs e)
        {
            TreeNode tn = null;
            // Only descendants of the top-level nodes are tested, never the top-level nodes
            // themselves, and the match is case-sensitive. An empty filter matches the first child
            // of the first top-level node.
            foreach (TreeNode treeNode in tvMain.Nodes)
            {
                // The last match found is kept. For the filter "new", a folder "news" under the
                // first root is held, then a bookmark "newsletter" under the second root replaces
                // it and ends the search.
                tn = FromText(tbFilter.Text, treeNode) ?? tn;
                // Only a non-folder match stops the search; if no bookmark matches, the last
                // folder found is selected.
                if (tn != null && tn.ImageKey!="Folder")
                {
                    break;
                }
            }

            if (tn != null)
            {
                tvMain.SelectedNode = tn;
                tn.EnsureVisible();
            }
        }

        /// <summary>
        /// Searches depth-first, testing each node before its children, and returns the first node
        /// whose text contains itemText, or null if none does.
        /// </summary>
        public TreeNode FromText(string itemText, TreeNode rootNode)
        {
            foreach (TreeNode tn in rootNode.Nodes)
            {
                if (tn.Text.Contains(itemText))
                    return tn;

                TreeNode node = FromText(itemText, tn);
                if (node != null)
                    return node;
            }
            return null;
        }

        private void bCollapseAll_Click(object sender, EventArgs e)
        {
            this.tvMain.CollapseAll();
        }

        /// <summary>
        /// Reports the category id of the selection: a folder's own Tag, or the parent's Tag for a
        /// bookmark.
        /// </summary>
        private void tvMain_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if (MyDaddy != null)
            {
                string id = string.Empty;
                if (tvMain.SelectedNode.ImageKey == "Folder")
                {
                    id = tvMain.SelectedNode.Tag.ToString();
                }
                else
                {
                    id = tvMain.SelectedNode.Parent.Tag.ToString();
                }

                MyDaddy.SelectNode(id);
            }
        }



        /// <summary>
        /// Holds the image list created in InitializeComponent, so it is disposed along with the
        /// form.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        /// <summary>
        /// The image keys "Globe", "Folder" and "Folder-Selected" set here are the ones the code
        /// compares against, and the tree's default image index 0 is "Globe". Most event handlers
        /// are wired here.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FloatingTreeview));
            this.tvMain = new System.Windows.Forms.TreeView();
            this.tvSmallIcons = new System.Windows.Forms.ImageList(this.components);
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tbFilter = new System.Windows.Forms.ToolStripTextBox();
            this.toolStripLabel1 = new System.Windows.Forms.ToolStripLabel();
            this.tbTopmost = new System.Windows.Forms.ToolStripButton();
            this.bDockRight = new System.Windows.Forms.ToolStripButton();
            this.bDockLeft = new System.Windows.Forms.ToolStripButton();
            this.bAddBookmark = new System.Windows.Forms.ToolStripButton();
            this.bSynchronize = new System.Windows.Forms.ToolStripButton();
            this.bCollapseAll = new System.Windows.Forms.ToolStripButton();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tvMain
            // 
            this.tvMain.AllowDrop = true;
            this.tvMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tvMain.FullRowSelect = true;
            this.tvMain.HideSelection = false;
            this.tvMain.HotTracking = true;
            this.tvMain.ImageIndex = 0;
            this.tvMain.ImageList = this.tvSmallIcons;
            this.tvMain.Location = new System.Drawing.Point(0, 0);
            this.tvMain.Name = "tvMain";
            this.tvMain.SelectedImageIndex = 0;
            this.tvMain.ShowLines = false;
            this.tvMain.ShowNodeToolTips = true;
            this.tvMain.Size = new System.Drawing.Size(388, 643);
            this.tvMain.TabIndex = 0;
            this.tvMain.ItemDrag += new System.Windows.Forms.ItemDragEventHandler(this.tvMain_ItemDrag);
            this.tvMain.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.tvMain_AfterSelect);
            this.tvMain.DragDrop += new System.Windows.Forms.DragEventHandler(this.tvMain_DragDrop);
            this.tvMain.DragEnter += new System.Windows.Forms.DragEventHandler(this.tvMain_DragEnter);
            this.tvMain.DragOver += new System.Windows.Forms.DragEventHandler(this.tvMain_DragOver);
            this.tvMain.DoubleClick += new System.EventHandler(this.tvMain_DoubleClick);
            // 
            // tvSmallIcons
            // 
            this.tvSmallIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("tvSmallIcons.ImageStream")));
            this.tvSmallIcons.TransparentColor = System.Drawing.Color.Transparent;
            this.tvSmallIcons.Images.SetKeyName(0, "Globe");
            this.tvSmallIcons.Images.SetKeyName(1, "Folder");
            this.tvSmallIcons.Images.SetKeyName(2, "Folder-Selected");
            // 
            // toolStrip1
            // 
            this.toolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.toolStrip1.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tbTopmost,
            this.toolStripSeparator1,
            this.bDockRight,
            this.bDockLeft,
            this.bAddBookmark,
            this.bSynchronize,
            this.bCollapseAll,
            this.toolStripLabel1,
            this.tbFilter});
            this.toolStrip1.Location = new System.Drawing.Point(0, 643);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(388, 31);
            this.toolStrip1.TabIndex = 1;
            this.toolStrip1.Text = "toolStrip1";
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 31);
            // 
            // tbFilter
            // 
            this.tbFilter.Name = "tbFilter";
            this.tbFilter.Size = new System.Drawing.Size(100, 31);
            this.tbFilter.TextChanged += new System.EventHandler(this.tbFilter_TextChanged);
            // 
            // toolStripLabel1
            // 
            this.toolStripLabel1.Name = "toolStripLabel1";
            this.toolStripLabel1.Size = new System.Drawing.Size(46, 28);
            this.toolStripLabel1.Text = "Find";
            // 
            // tbTopmost
            // 
            this.tbTopmost.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.tbTopmost.Checked = true;
            this.tbTopmost.CheckOnClick = true;
            this.tbTopmost.CheckState = System.Windows.Forms.CheckState.Checked;
            this.tbTopmost.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.tbTopmost.Image = global::StorURL.Properties.Resources.topmost_32;
            this.tbTopmost.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tbTopmost.Name = "tbTopmost";
            this.tbTopmost.Size = new System.Drawing.Size(28, 28);
            this.tbTopmost.Text = "Keep on Top";
            this.tbTopmost.CheckStateChanged += new System.EventHandler(this.tbTopmost_CheckStateChanged);
            // 
            // bDockRight
            // 
            this.bDockRight.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.bDockRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bDockRight.Image = global::StorURL.Properties.Resources.dockright32;
            this.bDockRight.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bDockRight.Name = "bDockRight";
            this.bDockRight.Size = new System.Drawing.Size(28, 28);
            this.bDockRight.Tag = "right";
            this.bDockRight.Text = "Dock Right";
            this.bDockRight.Click += new System.EventHandler(this.dock_Click);
            // 
            // bDockLeft
            // 
            this.bDockLeft.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
            this.bDockLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bDockLeft.Image = global::StorURL.Properties.Resources.dockleft32;
            this.bDockLeft.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bDockLeft.Name = "bDockLeft";
            this.bDockLeft.Size = new System.Drawing.Size(28, 28);
            this.bDockLeft.Tag = "left";
            this.bDockLeft.Text = "Dock Left";
            this.bDockLeft.Click += new System.EventHandler(this.dock_Click);
            // 
            // bAddBookmark
            // 
            this.bAddBookmark.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bAddBookmark.Image = global::StorURL.Properties.Resources.new_bookmark_32;
            this.bAddBookmark.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bAddBookmark.Name = "bAddBookmark";
            this.bAddBookmark.Size = new System.Drawing.Size(28, 28);
            this.bAddBookmark.Text = "Add Bookmark";
            this.bAddBookmark.Click += new System.EventHandler(this.bAddBookmark_Click);
            // 
            // bSynchronize
            // 
            this.bSynchronize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bSynchronize.Image = global::StorURL.Properties.Resources.refresh32;
            this.bSynchronize.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bSynchronize.Name = "bSynchronize";
            this.bSynchronize.Size = new System.Drawing.Size(28, 28);
            this.bSynchronize.Text = "Refresh";
            this.bSynchronize.Click += new System.EventHandler(this.bSynchronize_Click);
            // 
            // bCollapseAll
            // 
            this.bCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.bCollapseAll.Image = global::StorURL.Properties.Resources.contract_32;
            this.bCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bCollapseAll.Name = "bCollapseAll";
            this.bCollapseAll.Size = new System.Drawing.Size(28, 28);
            this.bCollapseAll.Text = "Collapse All";
            this.bCollapseAll.Click += new System.EventHandler(this.bCollapseAll_Click);
            // 
            // FloatingTreeview
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(10F, 25F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(388, 674);
            this.Controls.Add(this.tvMain);
            this.Controls.Add(this.toolStrip1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(150, 100);
            this.Name = "FloatingTreeview";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "StorURL";
            this.TopMost = true;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FloatingTreeview_FormClosing);
            this.Load += new System.EventHandler(this.FloatingTreeview_Load);
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// All of these controls are created and configured in InitializeComponent.
        /// </summary>
        private TreeView tvMain;
        private ImageList tvSmallIcons;
        private ToolStrip toolStrip1;
        private ToolStripButton tbTopmost;
        private ToolStripButton bDockRight;
        private ToolStripButton bDockLeft;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton bAddBookmark;
        private ToolStripButton bSynchronize;
        private ToolStripTextBox tbFilter;
        private ToolStripButton bCollapseAll;
        private ToolStripLabel toolStripLabel1;



    }
}
