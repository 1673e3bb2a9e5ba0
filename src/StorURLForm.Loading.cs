/*
 * Opens StorURL SQLite bookmark databases and fills the main window and its menus from them.
 * LoadDatabase is the entry point: it closes any open database, creates missing tables and
 * columns, asks for the database password when one is set, and then calls LoadCategoryTree.
 * LoadCategoryTree builds the category tree and hands off to PopulateFloatingToolbar, which walks
 * the same categories recursively to build the menu shared by the floating toolbar and the tray
 * icon. Settings are read from and written back to an XML file through LoadSettings and
 * SaveSettings, and the browser submenu is rebuilt from the detected and custom browsers. A
 * background worker adds bookmarks through its own connection.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Serialization;
using Microsoft.VisualBasic;

using ICSharpCode.SharpZipLib.Zip;
using System.Data.SQLite;
using HtmlAgilityPack;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using StorURL.Properties;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        /// <summary>
        /// Runs on a BackgroundWorker thread, so the page fetch does not block the UI. It writes
        /// through a connection of its own, as the UI thread goes on using the form's connection.
        /// Only the insert happens here; any refresh of the tree or toolbar has to be triggered
        /// elsewhere.
        /// </summary>
        private void quickaddworker_DoWork(object sender, DoWorkEventArgs e)
        {
            // The caller is expected to pass a QuickAddParameters object through RunWorkerAsync;
            // its Parent is the category id written into the new row.
            QuickAddParameters p = e.Argument as QuickAddParameters;

            // The page is fetched before any connection is opened, so the database connection is
            // not held open while the download is in progress.
            DocumentDetails details = DocumentDetails.GetDetails(p.URL);

            // The worker connection reuses the form connection's string, so it writes to the same
            // database file.
            using (SQLiteConnection workerConnection = new SQLiteConnection(this.connection.ConnectionString))
            {
                workerConnection.Open();
                // The fetched page title goes into the name column, and its keywords go into tags.
                // Every value is passed as a parameter, so quotes in a page title cannot break the
                // statement.
                SQLiteCommand command = new SQLiteCommand("insert into urls (parent, url, name, description, tags, date_added) values (@parent, @url, @title, @description, @tags, @date_added)", workerConnection);
                command.Parameters.Add(new SQLiteParameter("@parent", p.Parent));
                command.Parameters.Add(new SQLiteParameter("@url", p.URL));
                command.Parameters.Add(new SQLiteParameter("@title", details.Title));
                command.Parameters.Add(new SQLiteParameter("@description", details.Description));
                command.Parameters.Add(new SQLiteParameter("@tags", details.Keywords));
                // Stored in local time, the same way the schema code stamps its default rows.
                command.Parameters.Add(new SQLiteParameter("@date_added", DateTime.Now));
                command.ExecuteNonQuery();
            }
        }

        private void FloatingToolbar_DragEnter(object sender, DragEventArgs e)
        {
            // The first format found in Allowed_Drop_Formats sets the Move effect and ends the
            // scan. If no format matches, Effect is left unchanged, so the drop is not accepted.
            foreach (string format in e.Data.GetFormats())
            {
                if (Allowed_Drop_Formats.Contains(format))
                {
                    e.Effect = DragDropEffects.Move;
                    return;
                }
            }
        }

        private void floatingToolbar_InnerButtonClick(object sender, EventArgs e)
        {
            // The floating menu is rebuilt only when SomethingChanged is set. LoadCategoryTree
            // sets that flag at startup when the toolbar is hidden, so the first click builds the
            // menu.
            if (SomethingChanged)
            {
                PopulateFloatingToolbar();
                SomethingChanged = false;
            }
        }

        private void floatingToolbar_LocationChanged(object sender, EventArgs e)
        {
            // Each move writes the whole settings file again. SaveSettings also re-applies tray
            // icon visibility.
            this.AppSettings.FloatingToolbarLocation = floatingToolbar.Location;
            SaveSettings();
        }

        private void tvMain_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // A TreeView does not select a node on right-click by itself. Selecting it here makes
            // the context menu act on the node that was clicked rather than the one selected
            // earlier.
            tvMain.SelectedNode = e.Node;
        }

        private void LoadBrowserMenu()
        {
            // The menu is rebuilt from scratch each time, so calling this again after editing
            // custom browsers does not duplicate entries.
            browserMenu.Items.Clear();

            // Any exception while detecting system browsers is swallowed. The items added up to
            // that point stay, and the custom browsers and the edit entry are still added below.
            try
            {
                CustomBrowser def = SystemWebBrowsers.DefaultBrowser();
                ToolStripMenuItem tsmi = new ToolStripMenuItem(def.Name);
                tsmi.Image = ParseBrowserPathToImage(def.Path);
                // Only the default browser entry uses openInBrowserToolStripMenuItem_Click. Every
                // other browser entry goes through tsmi_Click, which starts the executable stored
                // in its Tag.
                tsmi.Click += new EventHandler(openInBrowserToolStripMenuItem_Click);
                browserMenu.Items.Add(tsmi);
                ToolStripSeparator tss = new ToolStripSeparator();
                browserMenu.Items.Add(tss);

                foreach (KeyValuePair<string, string> browser in SystemWebBrowsers.GetList())
                {
                    // Quotes are removed only for the File.Exists check and the icon lookup. The
                    // Tag keeps the value as the list returned it, quotes included.
                    string path = browser.Value.Replace("\"", "");
                    if (File.Exists(path))
                    {
                        ToolStripBrowserMenuItem bmi = new ToolStripBrowserMenuItem();
                        bmi.Text = browser.Key;
                        bmi.Tag = browser.Value;
                        bmi.Click += new EventHandler(tsmi_Click);
                        bmi.Image = ParseBrowserPathToImage(path);

                        browserMenu.Items.Add(bmi);
                    }
                }
            }
            catch (Exception) { }

            // The separator is added only when custom browsers follow, so an empty custom list
            // does not leave two separators next to each other.
            if (AppSettings.CustomBrowsers.Count > 0)
            {
                ToolStripSeparator tss = new ToolStripSeparator();
                browserMenu.Items.Add(tss);
            }

            foreach (CustomBrowser browser in this.AppSettings.CustomBrowsers)
            {
                // Custom entries are added even when their executable is missing, and they then
                // show the missing image. The quote-stripped path is used only for the icon check.
                string path = browser.Path.Replace("\"", "");
                ToolStripBrowserMenuItem bmi = new ToolStripBrowserMenuItem();
                bmi.Text = browser.Name;
                bmi.Tag = browser.Path;
                bmi.Arguments = browser.Arguments;
                bmi.Click += new EventHandler(tsmi_Click);
                if (File.Exists(path))
                {
                    bmi.Image = Icon.ExtractAssociatedIcon(path).ToBitmap();
                }
                else
                {
                    bmi.Image = Resources.missing;
                }

                browserMenu.Items.Add(bmi);
            }

            // The last part of the menu is always a separator followed by the entry that opens the
            // custom browser options.
            ToolStripSeparator extend = new ToolStripSeparator();
            browserMenu.Items.Add(extend);
            ToolStripMenuItem tsmi2 = new ToolStripMenuItem();
            tsmi2.Image = Resources.options_32;
            tsmi2.Text = "Edit Custom Browsers...";
            tsmi2.Click += new EventHandler(browserconfig_Click);
            browserMenu.Items.Add(tsmi2);
            openInBrowserToolStripMenuItem.DropDown = browserMenu;
        }

        /// <summary>
        /// Picks a menu icon from the browser path. A null path gives the globe. Otherwise the
        /// first case-insensitive substring match wins; for example, a path ending in "Mozilla
        /// Firefox\firefox.exe" returns the Firefox image. If nothing matches, the icon associated
        /// with an existing file is used, and failing that the globe.
        /// </summary>
        private Image ParseBrowserPathToImage(string input)
        {
            if (input == null) { return Properties.Resources.globe16; }
            if (input.ToLower().Contains("firefox")) { return Properties.Resources.firefox_32; }
            if (input.ToLower().Contains("chrome")) { return Properties.Resources.chrome_32; }
            if (input.ToLower().Contains("opera")) { return Properties.Resources.opera_32; }
            if (input.ToLower().Contains("internet explorer")) { return Properties.Resources.ie_32; }
            if (File.Exists(input))
            {
                return Icon.ExtractAssociatedIcon(input).ToBitmap();
            }
            return Properties.Resources.globe16;
        }

        private void browserconfig_Click(object sender, EventArgs e)
        {
            ShowOptionsDialog(1);
        }

        private void LoadSettings()
        {
            // Starts from a new settings object, so the else branch below works on that object's
            // defaults.
            this.AppSettings = new StorURLSettings();

            if (File.Exists(SettingsFile))
            {
                // When the file exists, the deserialized object replaces the defaults, and every
                // UI setting below is then applied from it.
                XmlSerializer serializer = new XmlSerializer(this.AppSettings.GetType());
                using (StreamReader reader = new StreamReader(SettingsFile))
                {
                    this.AppSettings = (StorURLSettings)serializer.Deserialize(reader);
                }

                alwaysOnTopToolStripMenuItem.Checked = AppSettings.TopMost;
                trayIcon.Visible = AppSettings.MinimizeToTray;
                toggleInformationPaneToolStripMenuItem.Checked = AppSettings.HideInformationPane;
                mainToolbar.Visible = AppSettings.ShowApplicationToolbar;
                // The quick search box is moved onto the main toolbar only when that toolbar is
                // shown.
                if (AppSettings.ShowApplicationToolbar)
                {
                    tbQuickSearch.Alignment = ToolStripItemAlignment.Left;
                    mainToolbar.Items.Add(tbQuickSearch);
                }

                nightModeToolStripMenuItem.Checked = AppSettings.NightModeEnabled;
                if (AppSettings.NightModeEnabled) { ToggleNightMode(); }

                // The floating toolbar is loaded before its location, colours, font and size are
                // applied to it.
                LoadFloatingToolbar();
                floatingToolbarToolStripMenuItem.Checked = AppSettings.ShowFloatingToolbar;
                floatingToolbar.Location = AppSettings.FloatingToolbarLocation;
                floatingToolbar.ButtonColor = Color.FromArgb(AppSettings.FloatingToolbarButtonColor);
                floatingToolbar.ButtonTextColor = Color.FromArgb(AppSettings.FloatingToolbarButtonTextColor);
                floatingToolbar.ButtonFont = new Font(AppSettings.FloatingToolbarFontName, AppSettings.FloatingToolbarFontSize, (FontStyle)AppSettings.FloatingToolbarFontStyle);
                floatingToolbar.Width = AppSettings.FloatingToolbarWidth;
                floatingToolbar.Height = AppSettings.FloatingToolbarHeight;

                StorURLFunctions.RecursiveFontSize(this, AppSettings.FontSize);

                // Any exception while restoring window bounds or splitter positions is ignored,
                // and loading continues with the column settings.
                try
                {
                    if (AppSettings.RememberWindowSizeLocation)
                    {
                        this.Left = AppSettings.WindowLeft;
                        this.Top = AppSettings.WindowTop;
                        this.Width = AppSettings.WindowWidth;
                        this.Height = AppSettings.WindowHeight;

                        // A stored width or height of zero or less leaves the designer's splitter
                        // position in place.
                        if (AppSettings.CategoryWidth > 0) { splitContainer1.SplitterDistance = AppSettings.CategoryWidth; }
                        if (AppSettings.InfoHeight > 0) { splitContainer2.SplitterDistance = AppSettings.InfoHeight; }
                    }
                }
                catch (Exception) { }

                // ColumnOrder is a comma-separated list in which entry i is the display index of
                // column i. For example, "2,0,1" shows column 0 in third place. Extra entries are
                // ignored, and columns without an entry keep their current position.
                string[] so = AppSettings.ColumnOrder.Split(new char[] { ',' });
                for (int i = 0; i < lvMain.Columns.Count; i++)
                {
                    if (i < so.Length)
                    {
                        lvMain.Columns[i].DisplayIndex = int.Parse(so[i]);
                    }
                }

                // ColumnSizes follows the same rule: entry i is the width of column i in pixels.
                string[] cs = AppSettings.ColumnSizes.Split(new char[] { ',' });
                for (int i = 0; i < lvMain.Columns.Count; i++)
                {
                    if (i < cs.Length)
                    {
                        lvMain.Columns[i].Width = int.Parse(cs[i]);
                    }
                }
            }
            else
            {
                // With no settings file, these defaults are saved at once, so the next start takes
                // the branch above.
                this.AppSettings.TopMost = false;
                this.AppSettings.MinimizeToTray = false;
                this.AppSettings.UpdatesOnStartup = false;
                this.AppSettings.CustomBrowsers.Clear();
                SaveSettings();
            }

            // In both branches the label gets the same settings object the form uses, not a copy.
            lSiteURL.AppSettings = this.AppSettings;
        }

        private void SaveSettings()
        {
            // The whole settings file is overwritten on each call.
            XmlSerializer serializer = new XmlSerializer(this.AppSettings.GetType());
            TextWriter writer = new StreamWriter(SettingsFile);
            serializer.Serialize(writer, this.AppSettings);
            writer.Close();
            writer.Dispose();

            // Showing the tray icon here means that turning minimize-to-tray on or off takes
            // effect as soon as settings are saved.
            trayIcon.Visible = AppSettings.MinimizeToTray;
        }

        private void tsmi_Click(object sender, EventArgs e)
        {
            // With the space option on, the process is the Tag path and the arguments are the
            // stored arguments, a space, then the URL; for example, arguments "-new-window" and
            // URL U give "-new-window U". With the option off, the URL is joined directly onto
            // both the file name and the arguments.
            string space = " ";
            ToolStripBrowserMenuItem tsmi = sender as ToolStripBrowserMenuItem;
            if (!tsmi.UseSpaceBetweenPathAndURL) { space = ""; }
            string tag = tsmi.Tag.ToString();

            ProcessStartInfo psi = new ProcessStartInfo();
            psi.Arguments = tsmi.Arguments + space + this.lSiteURL.Text;
            psi.FileName = tag;
            if (!tsmi.UseSpaceBetweenPathAndURL) { psi.FileName = tag + this.lSiteURL.Text; }
            Process.Start(psi);
        }

        /// <summary>
        /// Reads arguments as switch and value pairs: any argument following one that starts with
        /// "--" becomes that switch's value. For example, "--db a.db" stores "--db" mapped to
        /// "a.db". A trailing switch gets an empty value. In "--a --b x", "--a" gets "--b" as its
        /// value, and "--b" gets "x".
        /// </summary>
        private void ParseArguments(string[] args)
        {
            if (args.Length > 0)
            {
                // The switch name starts empty, so the first argument can only be a switch and
                // never a value.
                string switchname = "";

                foreach (string arg in args)
                {
                    // switchname holds the previous argument, so each argument is checked as a
                    // possible value of the one before it.
                    if (switchname.StartsWith("--"))
                    {
                        arguments.Add(switchname, arg);
                    }
                    switchname = arg;
                }
                if (switchname.StartsWith("--"))
                {
                    arguments.Add(switchname, "");
                }
            }
        }

        private void LoadDatabase(string filename)
        {
            // The current database is closed first, even when the new file later turns out to be
            // missing or its password is refused.
            this.CloseDatabase();

            db_file = filename;

            if (!File.Exists(db_file))
            {
                string message = string.Format("The database file {0} does not seem to exist. Perhaps it has been deleted or moved to a new location. Please try opening a different StorURL database.", db_file);
                // An owner form with TopMost set makes the warning appear above other windows,
                // such as the splash screen.
                MessageBox.Show(new Form() { TopMost = true }, message, "Database file missing", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                // Instead of loading, the user is offered another database, the splash screen is
                // hidden, and this call returns without changing the title or the recent list.
                OpenDatabaseWrapper();
                HideSplashScreen();
                return;
            }

            // weird fix for network paths
            if (db_file.StartsWith("\\\\"))
            {
                // The two extra backslashes are added only after the File.Exists check, so the
                // check uses the path as given. The window title and the recent list below also
                // use the unchanged filename.
                db_file = @"\\" + db_file;
            }

            // The order matters: tables are created before CheckColumns inspects them, and the
            // password is compared only after these checks have run.
            GetConnection();
            CheckTables();
            CheckColumns();
            CheckDBOptions();

            // A stored value that is empty or equal to the hash of an empty string counts as no
            // password, so the prompt is skipped.
            if ((ApplicationPassword != AESEncryption.sha256_hash(string.Empty)) && (ApplicationPassword != string.Empty))
            {
                this.HideSplashScreen();

                PasswordDialog pd = new PasswordDialog();
                pd.StartPosition = FormStartPosition.CenterScreen;
                pd.ShowPassword = false;
                pd.DialogText = "This database is password protected. Type the password to continue:";
                DialogResult dr = pd.ShowDialog(this);
                if (dr == DialogResult.OK)
                {
                    // Only hashes are compared. The typed password is hashed in the same way as
                    // the stored value.
                    string testhash = AESEncryption.sha256_hash(pd.Password);
                    if (testhash != ApplicationPassword)
                    {
                        MessageBox.Show(new Form() { TopMost = true }, "The password provided was invalid. Unable to open database.", "Invalid password", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        // On a wrong or cancelled password, db_file is cleared and db_loaded is
                        // set to false. The tree, the title and the recent list are left as they
                        // are.
                        db_file = string.Empty;
                        db_loaded = false;
                        return;
                    }
                }
                else
                {
                    MessageBox.Show(new Form() { TopMost = true }, "No password was provided. Unable to open database.", "No password provided", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    db_file = string.Empty;
                    db_loaded = false;
                    return;
                }
            }

            Text = "StorURL - " + filename;
            if (PortableMode) { Text = Text + " - Portable Mode"; }

            // The recent list is updated and saved only after the database has opened and any
            // password check has passed.
            RecentList.AddFile(filename);
            SaveRecent();

            LoadCategoryTree();
        }

        private void LoadCategoryTree()
        {
            tvMain.Nodes.Clear();
            LoadFloatingToolbar();

            // These items are enabled before the query runs, so they stay enabled even when the
            // database turns out to have no root categories.
            scanEntireDatabaseToolStripMenuItem.Enabled = setDatabasePasswordToolStripMenuItem.Enabled = generateHTMLToolStripMenuItem.Enabled = backupDatabaseToolStripMenuItem.Enabled = exportToolStripMenuItem.Enabled = importToolStripMenuItem.Enabled = true;

            // The reads run inside a transaction, which is committed whether or not root
            // categories were found.
            using (SQLiteTransaction transaction = connection.BeginTransaction())
            {
                // Root categories are those with parent 0. Sorting on name+0 first puts names with
                // a leading number in numeric order, and names without one count as 0. For
                // example, "abc", "10 x" and "2 y" come out as "abc", "2 y", "10 x", and ties are
                // then sorted by name.
                SQLiteCommand command = new SQLiteCommand("select id, name, expanded from categories where parent = 0 order by name+0 asc, name asc", this.connection);
                SQLiteDataReader reader = command.ExecuteReader();
                if (reader.HasRows)
                {
                    string name = "";
                    while (reader.Read())
                    {
                        int id = -1;
                        Int32.TryParse(reader["id"].ToString(), out id);
                        name = reader["name"].ToString();

                        // GetCategories returns the node for this category. The id also becomes
                        // its Tag, which the floating toolbar later reads to query child rows.
                        TreeNode node = GetCategories(id, name);
                        node.ContextMenuStrip = tvMainRCMenu;
                        node.Tag = id;
                        tvMain.Nodes.Add(node);
                        // Nodes whose expanded column is "1" are opened, restoring their last
                        // saved state.
                        if (reader["expanded"].ToString() == "1")
                        {
                            node.Expand();
                        }
                    }
                    reader.Close();
                    reader.Dispose();

                    // The Starred, All Bookmarks and Search Results nodes are added after the root
                    // categories and are marked by CATEGORY_ constants in their Tag.
                    this.starredlinks = new TreeNode("Starred");
                    this.starredlinks.Tag = CATEGORY_STARRED;
                    this.starredlinks.ImageKey = "Starred";
                    this.starredlinks.SelectedImageKey = "Starred";
                    tvMain.Nodes.Add(starredlinks);

                    this.alllinks = new TreeNode("All Bookmarks");
                    this.alllinks.Tag = CATEGORY_ALL;
                    this.alllinks.ImageKey = "All";
                    this.alllinks.SelectedImageKey = "All";
                    tvMain.Nodes.Add(this.alllinks);

                    this.searchresults = new TreeNode("Search Results");
                    this.searchresults.Tag = CATEGORY_SEARCH;
                    this.searchresults.ImageKey = "Search";
                    this.searchresults.SelectedImageKey = "Search";
                    this.searchresults.ContextMenuStrip = searchRCMenu;
                    tvMain.Nodes.Add(this.searchresults);

                    ReportStatus("Populating floating toolbar...");
                    // At startup, a hidden floating toolbar is not filled; SomethingChanged marks
                    // it for building on the first button click. When the tree is reloaded later,
                    // the toolbar is always rebuilt.
                    if (startup == true)
                    {
                        if (AppSettings.ShowFloatingToolbar)
                        {
                            PopulateFloatingToolbar();
                        }
                        else
                        {
                            SomethingChanged = true;
                        }
                    }
                    else
                    {
                        PopulateFloatingToolbar();
                    }

                    EnableMenuItems(true);
                    // db_loaded is set only on this branch, after root categories were found.
                    db_loaded = true;
                    if (tvMain.Nodes.Count > 0)
                    {
                        tvMain.SelectedNode = tvMain.Nodes[0];
                    }
                }
                else
                {
                    // With no root categories, none of the special nodes are added and db_loaded
                    // is not set here.
                    reader.Close();
                    MessageBox.Show("This database does not have any root categories in it!", "Error loading categories", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }

                transaction.Commit();
            }
        }

        /// <summary>
        /// Turns the tree-dependent menu items on or off together. Each menu and context menu copy
        /// of the rename command is set as well.
        /// </summary>
        private void EnableMenuItems(bool enable)
        {
            findToolStripMenuItem.Enabled = enable;
            renameCategoryToolStripMenuItem.Enabled = renameCategoryToolStripMenuItem1.Enabled = enable;
            promoteCategoryToolStripMenuItem.Enabled = enable;
        }

        private void PopulateFloatingToolbar()
        {
            floatToolbarMenu.Items.Clear();
            // The placeholder text is painted and pending messages are processed before the menu
            // is built, since building it runs several queries per category.
            floatingToolbar.ButtonText = "Updating...";
            floatingToolbar.Refresh();
            Application.DoEvents();
            foreach (TreeNode node in tvMain.Nodes)
            {
                // Only top-level nodes whose Tag converts to a positive number become submenus.
                // The category ids read from the database are used to query their children.
                if (Convert.ToInt32(node.Tag) > 0)
                {
                    ToolStripMenuItem main = new ToolStripMenuItem();
                    main.Text = node.Text;
                    main.Tag = node.Tag;
                    main.Image = Resources.folder;
                    floatToolbarMenu.Items.Add(main);
                    RecursiveFloatingToolbar(main);
                }
            }

            // A Starred submenu is added only when at least one bookmark has a positive starred
            // value, using the same name+0 order as the root categories.
            SQLiteCommand command = new SQLiteCommand("select * from urls where starred > 0 order by name+0 asc, name asc", this.connection);
            SQLiteDataReader reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                ToolStripMenuItem main = new ToolStripMenuItem();
                main.Text = "Starred";
                main.Image = Resources.folder_blue_32;
                floatToolbarMenu.Items.Add(main);
                while (reader.Read())
                {
                    ToolStripMenuItem child = new ToolStripMenuItem();
                    Bookmark bm = new Bookmark(reader);
                    child.Text = bm.Name;
                    child.Tag = bm;
                    child.Image = Resources.starred_32;
                    child.ToolTipText = bm.URL;

                    child.Click += new EventHandler(BookmarkMenuItem_Click);
                    main.DropDown.Items.Add(child);
                }
            }
            reader.Close();
            command.Dispose();

            // Both the floating toolbar and the tray item use this one menu object, so a single
            // rebuild updates both.
            floatingToolbar.BookmarkMenu = floatToolbarMenu;
            floatingToolbar.ButtonText = "StorURL";

            // The tray item is created and inserted at the top of the tray menu once. Later
            // rebuilds only swap its dropdown.
            if (TrayMenuBookmarks == null)
            {
                TrayMenuBookmarks = new ToolStripMenuItem();
                TrayMenuBookmarks.Text = "Bookmarks";
                this.trayRCMenu.Items.Insert(0, TrayMenuBookmarks);
                TrayMenuBookmarks.Overflow = ToolStripItemOverflow.AsNeeded;
            }

            TrayMenuBookmarks.DropDown = this.floatingToolbar.BookmarkMenu;
        }

        /// <summary>
        /// Fills a category's submenu depth first: child categories in name order, each filled
        /// recursively, then that category's bookmarks in name order. Parent links have to form a
        /// tree, because each level recurses into every child category it finds.
        /// </summary>
        private void RecursiveFloatingToolbar(ToolStripMenuItem menuitem)
        {
            SQLiteCommand command = new SQLiteCommand("select * from categories where parent = @category order by name asc", this.connection);
            // menuitem.Tag holds the category id. It is set from the tree node for top-level items
            // and from the id column for nested ones.
            command.Parameters.Add(new SQLiteParameter("@category", menuitem.Tag));
            SQLiteDataReader reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    ToolStripMenuItem sub = new ToolStripMenuItem();
                    sub.Text = reader["name"].ToString();
                    // The raw id value is stored so the recursive call can use it directly as the
                    // query parameter.
                    sub.Tag = reader["id"];
                    sub.Image = Resources.folder;
                    menuitem.DropDown.Items.Add(sub);
                    RecursiveFloatingToolbar(sub);
                }
            }
            reader.Close();

            command = new SQLiteCommand("select * from urls where parent = @category order by name asc", this.connection);
            command.Parameters.Add(new SQLiteParameter("@category", menuitem.Tag));
            reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    Bookmark bm = new Bookmark(reader);
                    ToolStripMenuItem child = new ToolStripMenuItem();
                    child.Text = bm.Name;
                    // Bookmark items keep their Bookmark object in Tag for BookmarkMenuItem_Click.
                    // Category items get no click handler.
                    child.Tag = bm;
                    child.Image = Resources.globe16;
                    child.Image = bm.FavIcon;
                    child.ToolTipText = bm.URL;

                    child.Click += new EventHandler(BookmarkMenuItem_Click);
                    menuitem.DropDown.Items.Add(child);
                }
            }

            reader.Close();
            reader.Dispose();
        }

        private void BookmarkMenuItem_Click(object sender, EventArgs e)
        {
            // Only bookmark items are wired to this handler, so Tag is expected to hold a
            // Bookmark.
            StorURLFunctions.LaunchBrowser((sender as ToolStripMenuItem).Tag as Bookmark, this.AppSettings);
        }

        /// <summary>
        /// Creates any of the four application tables that are missing, so an empty or older file
        /// can be opened. Existing tables are left as they are, and CheckColumns adds the newer
        /// columns.
        /// </summary>
        private void CheckTables()
        {
            List<string> tables = new List<string>();
            // sqlite_master lists indexes and other objects as well as tables. Names are
            // lowercased so the checks below do not depend on case.
            SQLiteCommand command = new SQLiteCommand("select name from sqlite_master order by name asc;", this.connection);
            SQLiteDataReader reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    tables.Add(reader["name"].ToString().ToLower());
                }
            }
            reader.Close();

            if (!tables.Contains("categories"))
            {
                command = new SQLiteCommand("create table categories (id INTEGER PRIMARY KEY AUTOINCREMENT, parent INTEGER, name VARCHAR(255), expanded INTEGER);", this.connection);
                command.ExecuteNonQuery();
                // A new categories table gets a root category "Default" with parent 0. In a
                // freshly created AUTOINCREMENT table, that row gets id 1.
                command = new SQLiteCommand("insert into categories (name, parent) values ('Default', 0)", this.connection);
                command.ExecuteNonQuery();
            }

            if (!tables.Contains("urls"))
            {
                command = new SQLiteCommand("create table urls (id INTEGER PRIMARY KEY AUTOINCREMENT, parent INTEGER, name VARCHAR(255), url TEXT, description TEXT, status INTEGER, scandate TEXT, starred INTEGER DEFAULT 0, date_added TEXT)", this.connection);
                command.ExecuteNonQuery();

                // default link
                command = new SQLiteCommand("insert into urls (parent, name, url, description, date_added) values (1, 'LantaVia Software', 'https://www.lantavia-software.example', 'Free software for everyone!', @date_added);", this.connection);
                command.Parameters.Add(new SQLiteParameter("@date_added", DateTime.Now));
                command.ExecuteNonQuery();
            }

            if (!tables.Contains("search_results"))
            {
                // search_results has no primary key, and its id column is a plain integer.
                command = new SQLiteCommand("create table search_results (id INTEGER, parent INTEGER, name VARCHAR(255), url TEXT, description TEXT, status INTEGER, iscategory INTEGER, date_added TEXT)", this.connection);
                command.ExecuteNonQuery();
            }

            if (!tables.Contains("database_options"))
            {
                command = new SQLiteCommand("create table database_options (id INTEGER PRIMARY KEY AUTOINCREMENT, option TEXT, value TEXT)", this.connection);
                command.ExecuteNonQuery();
            }

            tables.Clear();
            command.Dispose();
        }

        /// <summary>
        /// Adds every column the code expects to categories, urls and search_results when it is
        /// missing. Each column is tested on its own, so running this on an up-to-date database
        /// changes nothing, and an older file is brought up to date one column at a time.
        /// </summary>
        private void CheckColumns()
        {
            List<string> columns = new List<string>();
            SQLiteCommand command = new SQLiteCommand("pragma table_info(categories)", this.connection);
            SQLiteDataReader reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    columns.Add(reader[1].ToString().ToLower());
                }
            }
            reader.Close();

            if (!columns.Contains("expanded"))
            {
                command = new SQLiteCommand("alter table categories add column expanded INTEGER", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("favicon"))
            {
                command = new SQLiteCommand("alter table categories add column favicon BLOB", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("sortcolumn"))
            {
                command = new SQLiteCommand("alter table categories add column sortcolumn TEXT DEFAULT name", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("sortorder"))
            {
                command = new SQLiteCommand("alter table categories add column sortorder INTEGER DEFAULT 1", this.connection);
                command.ExecuteNonQuery();
            }

            columns.Clear();

            // The list is cleared and refilled for each table, so a name found in one table is not
            // counted for the next.
            command = new SQLiteCommand("pragma table_info(urls)", this.connection);
            reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    columns.Add(reader[1].ToString().ToLower());
                }
            }
            reader.Close();

            if (!columns.Contains("scandate"))
            {
                command = new SQLiteCommand("alter table urls add column scandate TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("starred"))
            {
                command = new SQLiteCommand("alter table urls add column starred INTEGER DEFAULT 0", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("username"))
            {
                command = new SQLiteCommand("alter table urls add column username TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("password"))
            {
                command = new SQLiteCommand("alter table urls add column password TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("favicon"))
            {
                command = new SQLiteCommand("alter table urls add column favicon BLOB", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("tags"))
            {
                command = new SQLiteCommand("alter table urls add column tags TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("status"))
            {
                command = new SQLiteCommand("alter table urls add column status INTEGER", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("date_added"))
            {
                command = new SQLiteCommand("alter table urls add column date_added TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("default_browser"))
            {
                command = new SQLiteCommand("alter table urls add column default_browser TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("browser_parameters"))
            {
                command = new SQLiteCommand("alter table urls add column browser_parameters TEXT", this.connection);
                command.ExecuteNonQuery();
            }

            columns.Clear();

            // Some of these columns, such as status, are already in the CREATE statement from
            // CheckTables, so their checks only matter for older files.
            command = new SQLiteCommand("pragma table_info(search_results)", this.connection);
            reader = command.ExecuteReader();
            if (reader.HasRows)
            {
                while (reader.Read())
                {
                    columns.Add(reader[1].ToString().ToLower());
                }
            }
            reader.Close();

            if (!columns.Contains("status"))
            {
                command = new SQLiteCommand("alter table search_results add column status INTEGER DEFAULT 0", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("scandate"))
            {
                command = new SQLiteCommand("alter table search_results add column scandate TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("starred"))
            {
                command = new SQLiteCommand("alter table search_results add column starred INTEGER DEFAULT 0", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("username"))
            {
                command = new SQLiteCommand("alter table search_results add column username TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("password"))
            {
                command = new SQLiteCommand("alter table search_results add column password TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("favicon"))
            {
                command = new SQLiteCommand("alter table search_results add column favicon BLOB", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("tags"))
            {
                command = new SQLiteCommand("alter table search_results add column tags TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("date_added"))
            {
                command = new SQLiteCommand("alter table search_results add column date_added TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("original_id"))
            {
                command = new SQLiteCommand("alter table search_results add column original_id INTEGER", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("iscategory"))
            {
                command = new SQLiteCommand("alter table search_results add column iscategory INTEGER", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("default_browser"))
            {
                command = new SQLiteCommand("alter table search_results add column default_browser TEXT", this.connection);
                command.ExecuteNonQuery();
            }
            if (!columns.Contains("browser_parameters"))
            {
                command = new SQLiteCommand("alter table search_results add column browser_parameters TEXT", this.connection);
                command.ExecuteNonQuery();
            }
        }
    }
}
