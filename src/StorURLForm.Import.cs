/*
 * Imports bookmarks from Chrome, Edge and Firefox JSON files, an Internet Explorer favorites
 * folder and StorURL XML exports into the SQLite categories and urls tables, and mirrors the new
 * categories as TreeView nodes. Each import handler picks a file or folder on the UI thread, then
 * starts a BackgroundWorker whose DoWork handler is passed through OneImportAtATime before being
 * attached. The Chrome, Edge, IE and Firefox workers insert a dated top category, then walk the
 * source recursively; at each folder they insert a row, read its id from
 * connection.LastInsertRowId and store it in the node's Tag so that children can use it as their
 * parent. The finished node tree, not yet attached to tvMain, comes back in e.Result, and the
 * RunWorkerCompleted handler inserts it into tvMain on the UI thread, above the trailing special
 * categories.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using Newtonsoft.Json.Linq;
using System.ComponentModel;
using System.Data.SQLite;

namespace StorURL
{
    #region Main functions
    public partial class StorURLForm : Form
    {
        /// <summary>
        /// Walks one JSON array of bookmark items and writes them under the category whose id is in
        /// parent_category.Tag. Items typed "url" become urls rows. Items typed "folder" become a
        /// categories row plus a child TreeNode, and the walk then recurses into their "children"
        /// array. Items with any other type, or none, are skipped without error.
        /// </summary>
        private void RecursiveOperaImport(JToken parent_obj, TreeNode parent_category)
        {
            // The epoch is handed to TimestampConvert together with the raw date_added token,
            // which does the conversion into AddDate.
            DateTime GoogleEpoch = new DateTime(1601, 1, 1);
            // Every call, including each recursive one, opens its own transaction and commits it
            // only after its whole loop, so the rows of one folder level are committed after those
            // of its subfolders.
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                foreach (var item in parent_obj)
                {
                    if (item["type"] != null && item["type"].ToString() == "url")
                    {
                        Bookmark newURL = new Bookmark();
                        newURL.Name = item["name"].ToString();
                        newURL.URL = item["url"].ToString();
                        newURL.Description = String.Empty;
                        // date_added is passed as a JToken, not a number, so parsing a missing or
                        // oddly typed value is left to TimestampConvert.
                        newURL.AddDate = StorURLFunctions.TimestampConvert(GoogleEpoch, item["date_added"]);

                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into urls (parent, name, url, description, date_added) values (@parent, @name, @url, @description, @date_added)", this.connection);
                        // Tag holds the int category id set when the node was made; it is sent as
                        // its string form.
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@name", newURL.Name));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@url", newURL.URL));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@description", newURL.Description));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@date_added", newURL.AddDate));
                        dbcmd2.ExecuteNonQuery();
                    }

                    if (item["type"] != null && item["type"].ToString() == "folder")
                    {
                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@catname", item["name"].ToString()));
                        dbcmd2.ExecuteNonQuery();

                        TreeNode newCat = new TreeNode();
                        newCat.Text = item["name"].ToString();
                        // LastInsertRowId has to be read straight after the insert above, before
                        // any other insert on this connection, or the node would carry another
                        // row's id and its children would be filed under the wrong parent.
                        newCat.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
                        newCat.ContextMenuStrip = this.tvMainRCMenu;
                        parent_category.Nodes.Add(newCat);

                        // A folder with no "children" key still keeps its empty category row and
                        // node.
                        if (item["children"] != null)
                        {
                            RecursiveOperaImport(item["children"], newCat);
                        }
                    }
                }
                transaction.Commit();
            }
        }

        /// <summary>
        /// Lets the user pick a Chrome "Bookmarks" file and imports it on a background worker.
        /// </summary>
        private void importChromeBookmarkFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string iDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), @"Google\Chrome\User Data\Default");
            // A non-empty saved path replaces the default profile folder; null and empty both keep
            // the default.
            if (AppSettings.ChromeImportPath != null && AppSettings.ChromeImportPath != String.Empty)
            {
                iDir = AppSettings.ChromeImportPath;
            }

            // If the folder is missing, the user is told so and the dialog starts in the roaming
            // ApplicationData folder instead.
            if (!Directory.Exists(iDir))
            {
                MessageBox.Show("I could not find the Chrome user data folder, which should be at:" + Environment.NewLine +
                    iDir + Environment.NewLine + Environment.NewLine + "You will need to find your bookmark file yourself.",
                    "Missing Chrome profiles directory", MessageBoxButtons.OK, MessageBoxIcon.Information);
                iDir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            }

            OpenFileDialog ofd = new OpenFileDialog();
            ofd.InitialDirectory = iDir;
            // The pattern has no wildcard, so the dialog lists only files named exactly
            // "Bookmarks".
            ofd.Filter = "Bookmark File|Bookmarks";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                this.lStatusText.Text = "Importing from Chrome...";
                this.pbScanStatus.Style = ProgressBarStyle.Marquee;

                BackgroundWorker importChromeWorker = new BackgroundWorker();
                // The worker receives the chosen file path as its argument through RunWorkerAsync
                // below.
                importChromeWorker.DoWork += OneImportAtATime(importChromeWorker_DoWork);
                importChromeWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(importChromeWorker_RunWorkerCompleted);
                importChromeWorker.RunWorkerAsync(ofd.FileName);

                // The folder of the chosen file is saved so that the next Chrome import opens
                // there; this runs right after the worker starts, while it may still be running.
                AppSettings.ChromeImportPath = Path.GetDirectoryName(ofd.FileName);
                this.SaveSettings();
            }
        }

        /// <summary>
        /// Runs on the worker thread: it creates a top category named with today's date, one child
        /// category for each of three fixed Chrome roots, and fills each child from the matching
        /// root of the JSON.
        /// </summary>
        void importChromeWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            string bookmarkFile = e.Argument.ToString();
            // Starts at 0, which is used as the parent of the new top category, and is then
            // replaced by that category's own id.
            int newCategory = 0;
            string catName = "Import: Chrome " + DateTime.Now.ToShortDateString();

            // The top category is inserted outside any transaction, so it stays in the table even
            // if parsing the file fails later.
            SQLiteCommand dbcmd = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
            dbcmd.Parameters.Add(new SQLiteParameter("@parent", newCategory));
            dbcmd.Parameters.Add(new SQLiteParameter("@catname", catName));
            dbcmd.ExecuteNonQuery();

            newCategory = Convert.ToInt32(this.connection.LastInsertRowId);

            // The node tree is built detached from tvMain so that no control is touched from this
            // thread; it is attached in the completed handler.
            TreeNode chromenode = new TreeNode();
            chromenode.Text = catName;
            chromenode.Tag = newCategory;
            chromenode.ContextMenuStrip = this.tvMainRCMenu;

            // The whole file is read into memory and parsed in one step.
            StreamReader reader = new StreamReader(bookmarkFile);
            string contents = reader.ReadToEnd();
            reader.Close();
            reader.Dispose();

            JObject bookmarks = JObject.Parse(contents);
            JToken roots = bookmarks["roots"];

            // Display names; each is mapped to its JSON key below, for example "Bookmark Bar" to
            // "bookmark_bar", "Other" to "other" and "Synced" to "synced".
            string[] topcats = new string[] { "Bookmark Bar", "Other", "Synced" };

            foreach (string topcat in topcats)
            {
                string chrootcat = topcat.Replace(" ", "_").ToLower();
                SQLiteCommand addChromeNode = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                addChromeNode.Parameters.Add(new SQLiteParameter("@parent", newCategory));
                addChromeNode.Parameters.Add(new SQLiteParameter("@catname", topcat));
                addChromeNode.ExecuteNonQuery();

                int rootCategory = Convert.ToInt32(this.connection.LastInsertRowId);

                TreeNode rootnode = new TreeNode();
                rootnode.Text = topcat;
                rootnode.Tag = rootCategory;
                rootnode.ContextMenuStrip = this.tvMainRCMenu;
                chromenode.Nodes.Add(rootnode);

                // The file must have each of the three keys under "roots", each with a "children"
                // array; if one is missing, indexing its null value throws, the worker ends with
                // an error and the completed handler takes the error path.
                RecursiveChromeImport(roots[chrootcat]["children"], rootnode);
            }
            // Passed back to the UI thread through RunWorkerCompletedEventArgs.Result.
            e.Result = chromenode;
        }

        /// <summary>
        /// Runs on the UI thread after DoWork; if DoWork threw, the failure is reported as for the
        /// other imports.
        /// </summary>
        void importChromeWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                importWorker_RunWorkerCompleted(sender, e);
                return;
            }
            // Result holds the detached tree that DoWork built.
            TreeNode n = e.Result as TreeNode;
            // The node goes in before the last Special_Category_Count top nodes; with 7 nodes and
            // a count of 2 it is inserted at index 5, so the two special nodes stay at the end.
            this.tvMain.Nodes.Insert(this.tvMain.Nodes.Count - Special_Category_Count, n);

            // Selecting the new node brings the imported tree into view.
            this.tvMain.SelectedNode = n;
            this.lStatusText.Text = "Chrome bookmark import completed!";
            this.pbScanStatus.Style = ProgressBarStyle.Continuous;
            this.DoWait();
        }

        /// <summary>
        /// Same walk as RecursiveOperaImport: "url" items become urls rows, "folder" items become
        /// categories rows and child nodes and are recursed into, and each level commits its own
        /// transaction.
        /// </summary>
        void RecursiveChromeImport(JToken parent_obj, TreeNode parent_category)
        {
            DateTime GoogleEpoch = new DateTime(1601, 1, 1);
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                foreach (var item in parent_obj)
                {
                    if (item["type"] != null && item["type"].ToString() == "url")
                    {
                        Bookmark newURL = new Bookmark();
                        newURL.Name = item["name"].ToString();
                        newURL.URL = item["url"].ToString();
                        // AddDate is set before Description here; the two assignments do not
                        // depend on each other.
                        newURL.AddDate = StorURLFunctions.TimestampConvert(GoogleEpoch, item["date_added"]);
                        newURL.Description = String.Empty;

                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into urls (parent, name, url, description, date_added) values (@parent, @name, @url, @description, @date_added)", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@name", newURL.Name));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@url", newURL.URL));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@description", newURL.Description));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@date_added", newURL.AddDate));
                        dbcmd2.ExecuteNonQuery();
                    }

                    if (item["type"] != null && item["type"].ToString() == "folder")
                    {
                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@catname", item["name"].ToString()));
                        dbcmd2.ExecuteNonQuery();

                        TreeNode newCat = new TreeNode();
                        newCat.Text = item["name"].ToString();
                        // Read right after the categories insert, before any later insert changes
                        // LastInsertRowId.
                        newCat.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
                        newCat.ContextMenuStrip = this.tvMainRCMenu;
                        parent_category.Nodes.Add(newCat);

                        if (item["children"] != null)
                        {
                            RecursiveChromeImport(item["children"], newCat);
                        }
                    }
                }
                transaction.Commit();
            }
        }

        /// <summary>
        /// Lets the user pick an Edge "Bookmarks" file and imports it with the same steps as
        /// Chrome; there is no saved-path override here.
        /// </summary>
        private void importEdgeFavoritesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string iDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), @"Microsoft\Edge\User Data\Default");

            if (!Directory.Exists(iDir))
            {
                MessageBox.Show("I could not find the Edge user data folder, which should be at:" + Environment.NewLine +
                    iDir + Environment.NewLine + Environment.NewLine + "You will need to find your bookmark file yourself.",
                    "Missing Edge profiles directory", MessageBoxButtons.OK, MessageBoxIcon.Information);
                // Falls back to the roaming ApplicationData folder when the Edge profile folder is
                // missing.
                iDir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
            }

            OpenFileDialog ofd = new OpenFileDialog();
            ofd.InitialDirectory = iDir;
            ofd.Filter = "Bookmark File|Bookmarks";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                this.lStatusText.Text = "Importing from Edge...";
                this.pbScanStatus.Style = ProgressBarStyle.Marquee;

                BackgroundWorker importEdgeWorker = new BackgroundWorker();
                // The file path chosen in the dialog is the worker's argument.
                importEdgeWorker.DoWork += OneImportAtATime(importEdgeWorker_DoWork);
                importEdgeWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(importEdgeWorker_RunWorkerCompleted);
                importEdgeWorker.RunWorkerAsync(ofd.FileName);

                this.SaveSettings();
            }
        }

        /// <summary>
        /// Mirrors the Chrome worker: a dated "Import: Edge" top category, then the same three
        /// roots read from the same JSON keys, each filled by RecursiveEdgeImport.
        /// </summary>
        void importEdgeWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            string bookmarkFile = e.Argument.ToString();
            int newCategory = 0;
            string catName = "Import: Edge " + DateTime.Now.ToShortDateString();

            SQLiteCommand dbcmd = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
            dbcmd.Parameters.Add(new SQLiteParameter("@parent", newCategory));
            dbcmd.Parameters.Add(new SQLiteParameter("@catname", catName));
            // This insert runs outside any transaction, before the file is read.
            dbcmd.ExecuteNonQuery();

            newCategory = Convert.ToInt32(this.connection.LastInsertRowId);

            TreeNode edgenode = new TreeNode();
            edgenode.Text = catName;
            edgenode.Tag = newCategory;
            edgenode.ContextMenuStrip = this.tvMainRCMenu;

            StreamReader reader = new StreamReader(bookmarkFile);
            string contents = reader.ReadToEnd();
            reader.Close();
            reader.Dispose();

            JObject bookmarks = JObject.Parse(contents);
            JToken roots = bookmarks["roots"];

            string[] topcats = new string[] { "Bookmark Bar", "Other", "Synced" };

            foreach (string topcat in topcats)
            {
                string chrootcat = topcat.Replace(" ", "_").ToLower();
                SQLiteCommand addChromeNode = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                addChromeNode.Parameters.Add(new SQLiteParameter("@parent", newCategory));
                addChromeNode.Parameters.Add(new SQLiteParameter("@catname", topcat));
                addChromeNode.ExecuteNonQuery();

                int rootCategory = Convert.ToInt32(this.connection.LastInsertRowId);

                TreeNode rootnode = new TreeNode();
                rootnode.Text = topcat;
                rootnode.Tag = rootCategory;
                rootnode.ContextMenuStrip = this.tvMainRCMenu;
                edgenode.Nodes.Add(rootnode);

                // As with Chrome, each of the three root keys must exist and have a "children"
                // array, or the worker ends with an error.
                RecursiveEdgeImport(roots[chrootcat]["children"], rootnode);
            }
            e.Result = edgenode;
        }

        /// <summary>
        /// Error results go to the shared failure handler; otherwise the tree is attached above the
        /// special categories and selected.
        /// </summary>
        void importEdgeWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                importWorker_RunWorkerCompleted(sender, e);
                return;
            }
            TreeNode n = e.Result as TreeNode;
            this.tvMain.Nodes.Insert(this.tvMain.Nodes.Count - Special_Category_Count, n);

            this.tvMain.SelectedNode = n;
            this.lStatusText.Text = "Edge bookmark import completed!";
            this.pbScanStatus.Style = ProgressBarStyle.Continuous;
            this.DoWait();
        }

        /// <summary>
        /// Same JSON walk as the Chrome and Opera versions, with one transaction per folder level.
        /// </summary>
        void RecursiveEdgeImport(JToken parent_obj, TreeNode parent_category)
        {
            DateTime GoogleEpoch = new DateTime(1601, 1, 1);
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                foreach (var item in parent_obj)
                {
                    if (item["type"] != null && item["type"].ToString() == "url")
                    {
                        Bookmark newURL = new Bookmark();
                        newURL.Name = item["name"].ToString();
                        newURL.URL = item["url"].ToString();
                        newURL.Description = String.Empty;
                        newURL.AddDate = StorURLFunctions.TimestampConvert(GoogleEpoch, item["date_added"]);

                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into urls (parent, name, url, description, date_added) values (@parent, @name, @url, @description, @date_added)", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@name", newURL.Name));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@url", newURL.URL));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@description", newURL.Description));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@date_added", newURL.AddDate));
                        dbcmd2.ExecuteNonQuery();
                    }

                    if (item["type"] != null && item["type"].ToString() == "folder")
                    {
                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@catname", item["name"].ToString()));
                        dbcmd2.ExecuteNonQuery();

                        TreeNode newCat = new TreeNode();
                        newCat.Text = item["name"].ToString();
                        // Read at once, so the id belongs to the category row just inserted.
                        newCat.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
                        newCat.ContextMenuStrip = this.tvMainRCMenu;
                        parent_category.Nodes.Add(newCat);

                        if (item["children"] != null)
                        {
                            RecursiveEdgeImport(item["children"], newCat);
                        }
                    }
                }
                transaction.Commit();
            }
        }

        /// <summary>
        /// Asks for a favorites folder, starting from the system Favorites folder, and imports it
        /// on a background worker.
        /// </summary>
        private void importIEFavoritesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string iDir = Environment.GetFolderPath(Environment.SpecialFolder.Favorites);

            ImportIEWindow f = new ImportIEWindow();
            // Applies the configured font size to the dialog before it is shown.
            StorURLFunctions.RecursiveFontSize(f, AppSettings.FontSize);
            f.FolderPath = iDir;
            if (f.ShowDialog(this) == DialogResult.OK)
            {
                iDir = f.FolderPath;

                // An invalid path shows a warning and reopens the dialog by calling this handler
                // again; the new dialog starts from the system Favorites folder again, not from
                // the path that was typed.
                if (!Directory.Exists(iDir))
                {
                    MessageBox.Show(String.Format("The path you specified does not exist.\n\n{0}", iDir),
                        "Path not found", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    this.importIEFavoritesToolStripMenuItem_Click(sender, e);
                    return;
                }

                this.lStatusText.Text = "Importing from Internet Explorer...";
                this.pbScanStatus.Style = ProgressBarStyle.Marquee;

                BackgroundWorker importIEWorker = new BackgroundWorker();
                importIEWorker.DoWork += OneImportAtATime(importIEWorker_DoWork);
                importIEWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(importIEWorker_RunWorkerCompleted);
                // The folder path, not a file, is the worker's argument.
                importIEWorker.RunWorkerAsync(iDir);
            }
        }

        /// <summary>
        /// Unlike the other workers, this one reuses an existing category with today's name, so two
        /// IE imports on the same day write into the same category id even though each builds a new
        /// tree node.
        /// </summary>
        void importIEWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            int newCategory = 0;
            string catName = "Import: Internet Explorer " + DateTime.Now.ToShortDateString();

            // If the count is 0, a new top-level category with parent 0 is created; otherwise the
            // id of the existing one with the same name is looked up.
            SQLiteCommand dbcmd0 = new SQLiteCommand("select count(*) from categories where name = @catname", this.connection);
            dbcmd0.Parameters.Add(new SQLiteParameter("@catname", catName));
            if (Convert.ToInt32(dbcmd0.ExecuteScalar()) == 0)
            {
                SQLiteCommand dbcmd = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                dbcmd.Parameters.Add(new SQLiteParameter("@parent", newCategory));
                dbcmd.Parameters.Add(new SQLiteParameter("@catname", catName));
                dbcmd.ExecuteNonQuery();
                
                newCategory = Convert.ToInt32(this.connection.LastInsertRowId);
            }
            else
            {
                SQLiteCommand dbcmd2 = new SQLiteCommand("select id from categories where name = @catname", this.connection);
                dbcmd2.Parameters.Add(new SQLiteParameter("@catname", catName));
                // ExecuteScalar returns the first matching row's id if several categories share
                // the name.
                newCategory = Convert.ToInt32(dbcmd2.ExecuteScalar());
            }

            // The node is built detached here and attached to tvMain on the UI thread.
            TreeNode ienode = new TreeNode();
            ienode.Text = catName;
            ienode.Tag = newCategory;
            ienode.ContextMenuStrip = this.tvMainRCMenu;

            // Fills the node from the folder tree; the category rows and nodes are created along
            // the way.
            this.RecursiveIEImport(e.Argument.ToString(), ienode);

            e.Result = ienode;
        }

        /// <summary>
        /// Attaches the imported tree above the special categories and selects it; there is no
        /// e.Error check here, unlike the other completed handlers.
        /// </summary>
        void importIEWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            TreeNode n = e.Result as TreeNode;
            this.tvMain.Nodes.Insert(this.tvMain.Nodes.Count - Special_Category_Count, n);
            
            this.tvMain.SelectedNode = n;
            this.lStatusText.Text = "Internet Explorer import completed!";
            this.pbScanStatus.Style = ProgressBarStyle.Continuous;
            this.DoWait();
        }

        /// <summary>
        /// Walks a favorites folder depth-first: each subfolder becomes a category and child node
        /// and is recursed into first, then each .url file in the folder becomes a urls row under
        /// parent_category.Tag.
        /// </summary>
        void RecursiveIEImport(string path, TreeNode parent_category)
        {
            // Paths that end with a dot are skipped, both as the starting folder and, below, as
            // subfolders.
            if (path.EndsWith(".")) { return; }

            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                // add subcategories
                foreach (string cat in Directory.GetDirectories(path))
                {
                    if (cat.EndsWith(".")) { continue; }

                    // The folder's last path segment becomes the category name.
                    string CatName = Path.GetFileName(cat);

                    SQLiteCommand dbcmd2 = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                    dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                    dbcmd2.Parameters.Add(new SQLiteParameter("@catname", CatName));
                    dbcmd2.ExecuteNonQuery();

                    TreeNode ie_category = new TreeNode();
                    ie_category.Text = CatName;
                    // Read right after the categories insert, before the recursive call adds rows
                    // of its own.
                    ie_category.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
                    ie_category.ContextMenuStrip = this.tvMainRCMenu;
                    parent_category.Nodes.Add(ie_category);

                    // Recursion happens inside this level's open transaction, and the subfolder
                    // call begins its own.
                    this.RecursiveIEImport(cat, ie_category);
                }

                // add urls
                foreach (string url in Directory.GetFiles(path, "*.url"))
                {
                    // Description is always empty for IE imports; the address and name are filled
                    // below.
                    Bookmark NewUrl = new Bookmark();
                    NewUrl.Description = String.Empty;
                    
                    // Only lines up to the first one starting with "URL=" are read.
                    StreamReader sr = new StreamReader(url);
                    // Peek returns -1 at the end of the file, which ends the loop.
                    while (sr.Peek() > 0)
                    {
                        string line = sr.ReadLine();
                        if (line.StartsWith("URL="))
                        {
                            // Takes everything after the first "=", so "URL=a?b=c" gives "a?b=c".
                            // If no such line exists, URL keeps the value Bookmark starts with.
                            NewUrl.URL = line.Substring(line.IndexOf("=")+1);
                            break; //while
                        }
                    }
                    sr.Close();
                    sr.Dispose();

                    // The bookmark name is the file name without ".url"; for example "News.url"
                    // gives "News".
                    NewUrl.Name = Path.GetFileNameWithoutExtension(url);
                    // The file's creation time stands in for the date added, because the address
                    // line is the only thing read from the file.
                    NewUrl.AddDate = File.GetCreationTime(url);

                    SQLiteCommand dbcmd2 = new SQLiteCommand("insert into urls (parent, name, url, description, date_added) values (@parent, @name, @url, @description, @date_added)", this.connection);
                    dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                    dbcmd2.Parameters.Add(new SQLiteParameter("@name", NewUrl.Name));
                    dbcmd2.Parameters.Add(new SQLiteParameter("@url", NewUrl.URL));
                    dbcmd2.Parameters.Add(new SQLiteParameter("@description", NewUrl.Description));
                    dbcmd2.Parameters.Add(new SQLiteParameter("@date_added", NewUrl.AddDate));
                    dbcmd2.ExecuteNonQuery();
                }
                // Commits this folder's categories and URLs after all subfolder calls have
                // returned.
                transaction.Commit();
            }
        }

        /// <summary>
        /// Lets the user pick a Firefox JSON bookmark backup, starting in the Documents folder, and
        /// imports it on a background worker.
        /// </summary>
        private void firefoxJSONFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            string iDir = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.InitialDirectory = iDir;
            // Only .json files are offered in the dialog.
            ofd.Filter = "Firefox Bookmark Backup (*.json)|*.json";

            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                this.lStatusText.Text = "Importing from a Firefox JSON backup file...";
                this.pbScanStatus.Style = ProgressBarStyle.Marquee;

                BackgroundWorker importFFJSONWorker = new BackgroundWorker();
                importFFJSONWorker.DoWork += OneImportAtATime(importFFJSONWorker_DoWork);
                importFFJSONWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(importFFJSONWorker_RunWorkerCompleted);
                importFFJSONWorker.RunWorkerAsync(ofd.FileName);
            }
        }

        /// <summary>
        /// Creates a dated "Import: Firefox" top category outside any transaction, then parses the
        /// file and walks its top-level "children" array into that category.
        /// </summary>
        void importFFJSONWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            string bookmarkFile = e.Argument.ToString();
            int newCategory = 0;
            string catName = "Import: Firefox " + DateTime.Now.ToShortDateString();

            SQLiteCommand dbcmd = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
            dbcmd.Parameters.Add(new SQLiteParameter("@parent", newCategory));
            dbcmd.Parameters.Add(new SQLiteParameter("@catname", catName));
            dbcmd.ExecuteNonQuery();

            newCategory = Convert.ToInt32(this.connection.LastInsertRowId);

            TreeNode ffnode = new TreeNode();
            ffnode.Text = catName;
            ffnode.Tag = newCategory;
            ffnode.ContextMenuStrip = this.tvMainRCMenu;

            StreamReader reader = new StreamReader(bookmarkFile);
            string contents = reader.ReadToEnd();
            reader.Close();
            reader.Dispose();

            JObject bookmarks = JObject.Parse(contents);
            // Firefox backups keep the tree in nested "children" arrays starting at the root
            // object, with no "roots" map; a file without that key gives null here.
            JToken ff_roots = bookmarks["children"];

            // Every top-level container becomes a subcategory of the dated import category.
            this.RecursiveFirefoxJsonImport(ff_roots, ffnode);

            e.Result = ffnode;
        }

        /// <summary>
        /// Error results go to the shared failure handler; otherwise the tree is placed above the
        /// special categories and selected.
        /// </summary>
        void importFFJSONWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                importWorker_RunWorkerCompleted(sender, e);
                return;
            }
            TreeNode n = e.Result as TreeNode;
            this.tvMain.Nodes.Insert(this.tvMain.Nodes.Count - Special_Category_Count, n);

            this.tvMain.SelectedNode = n;
            this.lStatusText.Text = "Firefox JSON file import completed!";
            this.pbScanStatus.Style = ProgressBarStyle.Continuous;
            this.DoWait();
        }

        /// <summary>
        /// Walks Firefox JSON items: "text/x-moz-place" entries become urls rows using "title" and
        /// "uri", while "text/x-moz-place-container" entries become categories rows and child nodes
        /// and are recursed into. Other types, such as separators, are skipped.
        /// </summary>
        private void RecursiveFirefoxJsonImport(JToken parent_obj, TreeNode parent_category)
        {
            // This epoch differs from the 1601 one used for the Chromium-family formats and goes
            // to TimestampConvert together with the dateAdded token.
            DateTime FirefoxEpoch = new DateTime(1970, 1, 1);
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                foreach (var item in parent_obj)
                {
                    if (item["type"] != null && item["type"].ToString() == "text/x-moz-place")
                    {
                        Bookmark newURL = new Bookmark();
                        newURL.Name = item["title"].ToString();
                        newURL.URL = item["uri"].ToString();
                        newURL.Description = String.Empty;
                        // The key is "dateAdded", in camel case, unlike the Chromium "date_added".
                        newURL.AddDate = StorURLFunctions.TimestampConvert(FirefoxEpoch, item["dateAdded"]);

                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into urls (parent, name, url, description, date_added) values (@parent, @name, @url, @description, @date_added)", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@name", newURL.Name));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@url", newURL.URL));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@description", newURL.Description));
                        dbcmd2.Parameters.Add(new SQLiteParameter("@date_added", newURL.AddDate));
                        dbcmd2.ExecuteNonQuery();
                    }

                    if (item["type"] != null && item["type"].ToString() == "text/x-moz-place-container")
                    {
                        SQLiteCommand dbcmd2 = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
                        dbcmd2.Parameters.Add(new SQLiteParameter("@parent", parent_category.Tag.ToString()));
                        // Containers take their name from "title", the same key used for bookmark
                        // names.
                        dbcmd2.Parameters.Add(new SQLiteParameter("@catname", item["title"].ToString()));
                        dbcmd2.ExecuteNonQuery();

                        TreeNode newCat = new TreeNode();
                        newCat.Text = item["title"].ToString();
                        // Read straight after the container's insert so its children get the
                        // correct parent id.
                        newCat.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
                        newCat.ContextMenuStrip = this.tvMainRCMenu;
                        parent_category.Nodes.Add(newCat);

                        if (item["children"] != null)
                        {
                            RecursiveFirefoxJsonImport(item["children"], newCat);
                        }
                    }
                }
                transaction.Commit();
            }
        }

        /// <summary>
        /// Asks for a .suxdb file name and writes the export to it on the UI thread.
        /// </summary>
        private void exportToSUXDB_Click(object sender, EventArgs e)
        {
            SaveFileDialog SFD = new SaveFileDialog();
            SFD.Filter = "StorURL Exported XML|*.suxdb";
            if (SFD.ShowDialog(this) == DialogResult.OK)
            {
                // Runs only when the user confirms the save dialog.
                GenerateSUXDB(SFD.FileName);
            }
        }

        /// <summary>
        /// Loads the chosen .suxdb file once on the UI thread to check that its first node is named
        /// "StorURL", then starts a background import of that file.
        /// </summary>
        private void importStorURL3_Click(object sender, EventArgs e)
        {
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Filter = "StorURL Exported XML|*.suxdb";

            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                XmlDocument BookmarkFileContents = new XmlDocument();
                // With no resolver, external resources referenced by the XML are not fetched while
                // it loads.
                BookmarkFileContents.XmlResolver = null;
                BookmarkFileContents.Load(ofd.FileName);
                // Only the name of the first child node is checked; the rest of the file is not
                // inspected here.
                if (BookmarkFileContents.ChildNodes[0].Name != "StorURL")
                {
                    MessageBox.Show("This is not a valid StorURL database file. Unable to import.", "Invalid file", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                GC.Collect();

                this.lStatusText.Text = "Importing from a different StorURL 3.0 database...";
                this.pbScanStatus.Style = ProgressBarStyle.Marquee;

                BackgroundWorker ImportSUXDBWorker = new BackgroundWorker();
                ImportSUXDBWorker.DoWork += OneImportAtATime(ImportSUXDBWorker_DoWork);
                ImportSUXDBWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(ImportSUXDBWorker_RunWorkerCompleted);
                // Only the file path is passed on, not the XmlDocument loaded above.
                ImportSUXDBWorker.RunWorkerAsync(ofd.FileName);
            }
        }
    }
    #endregion
}
