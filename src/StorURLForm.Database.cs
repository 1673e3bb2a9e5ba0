using System;
using System.Collections.Generic;
using System.Data.SQLite;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        #region Database Connection
        private void GetConnection()
        {
            connection = new SQLiteConnection(string.Format("Data Source={0};Version=3;", db_file));
            connection.Open();
        }

        /// <summary>
        /// A new file gets the tables, the Default category, the sample bookmark and the options
        /// (CheckTables, CheckColumns and CheckDBOptions), and is left open on the connection.
        /// </summary>
        private void CreateNewDatabase(string filename)
        {
            CloseDatabase();
            db_file = filename;
            SQLiteConnection.CreateFile(db_file);
            GetConnection();
            CheckTables();
            CheckColumns();
            CheckDBOptions();
        }

        /// <summary>
        /// Reads the salt and the password hash from database_options; a database without them gets
        /// a new random salt and the hash of an empty password, which means no password.
        /// </summary>
        private void CheckDBOptions()
        {
            Salt = GetDBOption("salt");
            if (Salt == null)
            {
                Salt = Guid.NewGuid().ToString("N");
                SetDBOption("salt", Salt);
            }

            ApplicationPassword = GetDBOption("password");
            if (ApplicationPassword == null)
            {
                ApplicationPassword = AESEncryption.sha256_hash(string.Empty);
                SetDBOption("password", ApplicationPassword);
            }
        }

        private string GetDBOption(string option)
        {
            SQLiteCommand command = new SQLiteCommand("select value from database_options where option = @option", connection);
            command.Parameters.Add(new SQLiteParameter("@option", option));
            object value = command.ExecuteScalar();
            return (value == null || value is DBNull) ? null : value.ToString();
        }

        private void SetDBOption(string option, string value)
        {
            SQLiteCommand command = new SQLiteCommand("update database_options set value = @value where option = @option", connection);
            command.Parameters.Add(new SQLiteParameter("@option", option));
            command.Parameters.Add(new SQLiteParameter("@value", value));
            if (command.ExecuteNonQuery() == 0)
            {
                command.CommandText = "insert into database_options (option, value) values (@option, @value)";
                command.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Empties the tree, the list and the information pane and turns off the menus that need a
        /// database, until LoadCategoryTree turns them on again.
        /// </summary>
        private void CloseDatabase()
        {
            if (connection != null)
            {
                connection.Close();
                connection.Dispose();
                connection = null;
            }
            db_loaded = false;

            tvMain.Nodes.Clear();
            lvMain.Items.Clear();
            lvMain_SelectedIndexChanged(lvMain, EventArgs.Empty);
            pSearchDetails.Visible = false;

            EnableMenuItems(false);
            scanEntireDatabaseToolStripMenuItem.Enabled = setDatabasePasswordToolStripMenuItem.Enabled = generateHTMLToolStripMenuItem.Enabled = backupDatabaseToolStripMenuItem.Enabled = exportToolStripMenuItem.Enabled = importToolStripMenuItem.Enabled = false;
            deleteCategoryToolStripMenuItem.Enabled = scanEntireCategoryToolStripMenuItem.Enabled = autoFillEntireCategoryToolStripMenuItem.Enabled = false;

            // The floating tree view works on the connection just closed.
            if (ftv != null && !ftv.IsDisposed) { ftv.Hide(); }

            Text = "StorURL";
            if (PortableMode) { Text = Text + " - Portable Mode"; }
        }

        private void OpenDatabaseWrapper()
        {
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Title = "Open a StorURL database";
            ofd.Filter = "StorURL Database (*.sudb)|*.sudb|All Files (*.*)|*.*";
            if (db_file != string.Empty && File.Exists(db_file))
            {
                ofd.InitialDirectory = Path.GetDirectoryName(db_file);
            }
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                LoadDatabase(ofd.FileName);
            }
        }
        #endregion

        #region Categories and Bookmarks
        /// <summary>
        /// A category node with its subcategories below it, each expanded as the database keeps it.
        /// </summary>
        private TreeNode GetCategories(int category, string name)
        {
            TreeNode node = new TreeNode(name);
            node.Tag = category;
            node.ContextMenuStrip = tvMainRCMenu;

            SQLiteCommand command = new SQLiteCommand("select id, name, expanded from categories where parent = @parent order by name+0 asc, name asc", connection);
            command.Parameters.Add(new SQLiteParameter("@parent", category));
            SQLiteDataReader reader = command.ExecuteReader();
            while (reader.Read())
            {
                int id = -1;
                int.TryParse(reader["id"].ToString(), out id);
                TreeNode subNode = GetCategories(id, reader["name"].ToString());
                node.Nodes.Add(subNode);
                if (reader["expanded"].ToString() == "1")
                {
                    subNode.Expand();
                }
            }
            reader.Close();
            reader.Dispose();
            return node;
        }

        /// <summary>
        /// Lists the bookmarks of the selected category; the Starred, All Bookmarks and Search Results
        /// nodes list the starred bookmarks, every bookmark and the rows of search_results.
        /// </summary>
        private void tvMain_AfterSelect(object sender, TreeViewEventArgs e)
        {
            if (connection == null || e.Node == null) { return; }
            int category = Convert.ToInt32(e.Node.Tag);

            SQLiteCommand command = new SQLiteCommand("select * from urls where parent = @parent order by name+0 asc, name asc", connection);
            if (category == CATEGORY_STARRED) { command.CommandText = "select * from urls where starred > 0 order by name+0 asc, name asc"; }
            if (category == CATEGORY_ALL) { command.CommandText = "select * from urls order by name+0 asc, name asc"; }
            if (category == CATEGORY_SEARCH) { command.CommandText = "select * from search_results order by iscategory desc, name asc"; }
            command.Parameters.Add(new SQLiteParameter("@parent", category));

            pSearchDetails.Visible = (category == CATEGORY_SEARCH);
            lSearchQuery.Text = searchQuery;
            deleteCategoryToolStripMenuItem.Enabled = scanEntireCategoryToolStripMenuItem.Enabled = autoFillEntireCategoryToolStripMenuItem.Enabled = (category > 0);

            lvMain.BeginUpdate();
            lvMain.ListViewItemSorter = null;
            lvMain.Items.Clear();
            SQLiteDataReader reader = command.ExecuteReader();
            while (reader.Read())
            {
                ListViewItem item = new ListViewItem();
                if (category == CATEGORY_SEARCH && reader["iscategory"].ToString() == "1")
                {
                    // A category found by the search carries its id, as the tree's nodes do.
                    item.Text = reader["name"].ToString();
                    item.Tag = Convert.ToInt32(reader["id"]);
                    item.ImageKey = "Folder";
                }
                else
                {
                    SetListItem(item, new Bookmark(reader));
                }
                lvMain.Items.Add(item);
            }
            reader.Close();
            reader.Dispose();
            SortList();
            lvMain.EndUpdate();

            lvMain_SelectedIndexChanged(lvMain, EventArgs.Empty);
        }

        /// <summary>
        /// Fills a list row with the bookmark's columns: name, URL, status, user name, date added,
        /// tags and description. The bookmark's icon is kept in the list's images under its id.
        /// </summary>
        private void SetListItem(ListViewItem item, Bookmark bm)
        {
            string[] columns = {
                bm.Name,
                bm.URL,
                (bm.ScanDate == DateTime.MinValue) ? string.Empty : StatusText(bm.Status),
                bm.Username,
                (bm.AddDate == DateTime.MinValue) ? string.Empty : bm.AddDate.ToString(),
                bm.Tags,
                bm.Description };
            item.Text = columns[0];
            for (int i = 1; i < columns.Length; i++)
            {
                if (i < item.SubItems.Count) { item.SubItems[i].Text = columns[i]; }
                else { item.SubItems.Add(columns[i]); }
            }
            item.Tag = bm;
            item.ToolTipText = bm.URL;

            item.ImageKey = (bm.Starred > 0) ? "Starred" : "Globe";
            if (bm.FavIcon != null)
            {
                string key = "site" + bm.ID;
                if (ilSmallIcons.Images.ContainsKey(key))
                {
                    ilSmallIcons.Images[ilSmallIcons.Images.IndexOfKey(key)] = bm.FavIcon;
                }
                else
                {
                    ilSmallIcons.Images.Add(key, bm.FavIcon);
                }
                item.ImageKey = key;
            }
        }

        /// <summary>
        /// Shows the first selected bookmark in the Site Information pane, turns the commands that
        /// need a selection on or off, and counts the items in the status bar.
        /// </summary>
        private void lvMain_SelectedIndexChanged(object sender, EventArgs e)
        {
            Bookmark bm = null;
            if (lvMain.SelectedItems.Count > 0) { bm = lvMain.SelectedItems[0].Tag as Bookmark; }
            bool selected = (bm != null);

            lItemCount.Text = (lvMain.SelectedItems.Count > 0) ? string.Format("{0} of {1} items selected", lvMain.SelectedItems.Count, lvMain.Items.Count) : string.Format("{0} items", lvMain.Items.Count);
            lvMain.ContextMenuStrip = selected ? lvMainRCMenu : lvMainEmptyRCMenu;
            openInBrowserToolStripMenuItem.Enabled = scanToolStripMenuItem.Enabled = starSiteToolStripMenuItem.Enabled = copyURLToolStripMenuItem.Enabled = selected;
            copyToolStripMenuItem1.Enabled = editPropertiesToolStripMenuItem1.Enabled = editPropertiesToolStripMenuItem.Enabled = selected;
            copyToolStripMenuItem.Enabled = deleteToolStripMenuItem.Enabled = scanSelectedSiteToolStripMenuItem.Enabled = autoFillSelectedSitesToolStripMenuItem.Enabled = selected;
            tbutEdit.Enabled = tbutCopy.Enabled = tbutDelete.Enabled = tbutVerify.Enabled = bEditSite.Visible = selected;
            // Mono does not move a hidden control anchored to the right when its panel is resized.
            bEditSite.Left = pSiteInformation.ClientSize.Width - bEditSite.Width;

            if (dontrenderinfopanel) { return; }

            lSiteURL.Mark = bm;
            lSiteTitle.Text = lSiteURL.URLText = lSiteStatus.Text = lSiteCategory.Text = lSiteTags.Text = lSiteDescription.Text = lSiteCredentials.Text = string.Empty;
            lSiteTitle.Image = null;
            lSiteTitle.Padding = Padding.Empty;
            lStarred.Visible = false;
            if (!selected) { return; }

            lSiteTitle.Text = bm.Name;
            if (bm.FavIcon != null)
            {
                lSiteTitle.Image = bm.FavIcon;
                lSiteTitle.Padding = new Padding(bm.FavIcon.Width + 4, 0, 0, 0);
            }
            lStarred.Visible = (bm.Starred > 0);
            lSiteURL.URLText = bm.URL;
            lSiteStatus.Text = (bm.ScanDate == DateTime.MinValue) ? "Not verified yet" : string.Format("{0} (verified {1})", StatusText(bm.Status), bm.ScanDate);
            lSiteTags.Text = bm.Tags;
            lSiteDescription.Text = bm.Description;
            pSiteInfo_Resize(pSiteInfo, EventArgs.Empty);
            if (!string.IsNullOrEmpty(bm.Username) || !string.IsNullOrEmpty(bm.Password))
            {
                lSiteCredentials.Text = string.Format("{0} / {1}", bm.Username, string.IsNullOrEmpty(bm.Password) ? "(no password)" : "********");
            }

            SQLiteCommand command = new SQLiteCommand("select name from categories where id = @id", connection);
            command.Parameters.Add(new SQLiteParameter("@id", bm.Category));
            object name = command.ExecuteScalar();
            lSiteCategory.Text = (name == null) ? string.Empty : name.ToString();
        }

        /// <summary>
        /// Long descriptions wrap at the width of the pane: the label is made as high as its text
        /// needs at that width.
        /// </summary>
        private void pSiteInfo_Resize(object sender, EventArgs e)
        {
            lSiteDescription.AutoSize = false;
            lSiteDescription.Height = lSiteDescription.GetPreferredSize(new Size(pSiteInfo.ClientSize.Width, 0)).Height;
        }

        /// <summary>
        /// A click anywhere in the pane gives it the focus, so the mouse wheel scrolls it.
        /// </summary>
        private void siteinfo_Click(object sender, EventArgs e)
        {
            pSiteInfo.Focus();
        }

        /// <summary>
        /// The message of a finished background job stays in the status bar for a few seconds, then
        /// the status bar is cleared, unless another job has written to it since.
        /// </summary>
        private void DoWait()
        {
            string status = lStatusText.Text;
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
            timer.Interval = 5000;
            timer.Tick += delegate
            {
                timer.Stop();
                timer.Dispose();
                if (lStatusText.Text == status)
                {
                    lStatusText.Text = string.Empty;
                    pbScanStatus.Value = 0;
                }
            };
            timer.Start();
        }

        private void StorURLForm_Load(object sender, EventArgs e)
        {
            // From here on a reloaded tree rebuilds the floating toolbar's menu at once.
            startup = false;
            tbFontSize.Text = AppSettings.FontSize.ToString();
        }
        #endregion

        #region Database Menu
        private void newDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SaveFileDialog sfd = new SaveFileDialog();
            sfd.Title = "Create a new StorURL database";
            sfd.Filter = "StorURL Database (*.sudb)|*.sudb";
            sfd.DefaultExt = "sudb";
            if (sfd.ShowDialog(this) == DialogResult.OK)
            {
                CreateNewDatabase(sfd.FileName);
                LoadDatabase(sfd.FileName);
            }
        }

        private void openDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenDatabaseWrapper();
        }

        private void closeDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            CloseDatabase();
        }

        /// <summary>
        /// The open database becomes the one the next start opens.
        /// </summary>
        private void setAsDefaultDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (!db_loaded) { return; }
            string message = Properties.Resources.SetDefaultDatabase.Replace("<database>", db_file);
            if (MessageBox.Show(this, message, Properties.Resources.SetDefaultDatabaseTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                AppSettings.DefaultDatabase = db_file;
                SaveSettings();
            }
        }

        /// <summary>
        /// Stores the SHA-256 hash of the new password, which LoadDatabase asks for from now on, and
        /// encrypts the stored site passwords again under it. An empty password removes the
        /// protection.
        /// </summary>
        private void setDatabasePasswordToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (!db_loaded) { return; }
            PasswordDialog pd = new PasswordDialog();
            pd.ShowPassword = true;
            pd.DialogText = "Type the new password for this database, or leave it empty to remove the password:";
            if (pd.ShowDialog(this) != DialogResult.OK) { return; }

            string newPassword = AESEncryption.sha256_hash(pd.Password);
            using (SQLiteTransaction transaction = connection.BeginTransaction())
            {
                Dictionary<long, string> passwords = new Dictionary<long, string>();
                SQLiteCommand command = new SQLiteCommand("select id, password from urls where password <> ''", connection);
                SQLiteDataReader reader = command.ExecuteReader();
                while (reader.Read())
                {
                    string plain = AESEncryption.Decrypt(reader["password"].ToString(), ApplicationPassword, Salt, "sha256", 2, "StorURLInitialVe", 256);
                    passwords.Add(Convert.ToInt64(reader["id"]), AESEncryption.Encrypt(plain, newPassword, Salt, "sha256", 2, "StorURLInitialVe", 256));
                }
                reader.Close();

                foreach (KeyValuePair<long, string> password in passwords)
                {
                    command = new SQLiteCommand("update urls set password = @password where id = @id", connection);
                    command.Parameters.Add(new SQLiteParameter("@password", password.Value));
                    command.Parameters.Add(new SQLiteParameter("@id", password.Key));
                    command.ExecuteNonQuery();
                }
                // The copies in the search results follow their bookmarks.
                new SQLiteCommand("update search_results set password = (select password from urls where urls.id = search_results.id) where iscategory = 0", connection).ExecuteNonQuery();
                SetDBOption("password", newPassword);
                transaction.Commit();
            }

            ApplicationPassword = newPassword;
            if (ftv != null) { ftv.ApplicationPassword = ApplicationPassword; }
            MessageBox.Show(this, (pd.Password == string.Empty) ? "The password of this database has been removed." : "The password of this database has been set. It will be asked for when the database is opened.", "Database password", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// When the editor saved its changes, the tree is loaded again to show them.
        /// </summary>
        private void databaseEditorToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (!db_loaded) { return; }
            DatabaseEditor editor = new DatabaseEditor(connection);
            StorURLFunctions.RecursiveFontSize(editor, AppSettings.FontSize);
            editor.ShowDialog(this);
            if (editor.Saved)
            {
                LoadCategoryTree();
                UpdateFloatingTreeview();
            }
        }
        #endregion

        #region Help Menu
        private void viewHelpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (help == null || help.IsDisposed)
            {
                help = new HelpBrowser();
                help.Location = new Point(Left + 40, Top + 40);
            }
            help.Show();
            help.BringToFront();
        }

        private void aboutToolStripMenuItem_Click(object sender, EventArgs e)
        {
            System.Reflection.AssemblyName program = typeof(StorURLForm).Assembly.GetName();
            MessageBox.Show(this, string.Format("{0}{1}Version {2}{1}{1}A bookmark manager that keeps your bookmarks in a database.", program.Name, Environment.NewLine, program.Version), "About StorURL", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        private void checkForUpdatesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            UpdateChecker.CheckForUpdates(false, false);
        }
        #endregion
    }
}
