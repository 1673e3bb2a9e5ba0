/*
 * Handles the main form's bookmark and category commands. Menu, toolbar, double-click and
 * drag-and-drop handlers call shared helpers that write through the SQLite connection and then
 * update tvMain or lvMain to match. A category is identified by its tree node's Tag. Tags of zero
 * or below mark special nodes, which SelectedCategory turns into 0 so commands refuse them. The
 * search_results table holds copies of url and category rows found by Search or the duplicate
 * finder, so bookmark updates and deletions of bookmarks or categories also change it. The
 * changing commands end with BookmarksChanged.
 */
using System;
using System.Collections.Generic;
using System.Data.SQLite;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        #region Bookmark Properties
        /// <summary>
        /// The menu and toolbar pass an empty URL, so AddNewBookmark opens a blank dialog and skips
        /// AutoFill.
        /// </summary>
        private void newBookmarkToolStripMenuItem_Click(object sender, EventArgs e)
        {
            AddNewBookmark(string.Empty);
        }

        private void tbutNewBookmark_ButtonClick(object sender, EventArgs e)
        {
            AddNewBookmark(string.Empty);
        }

        private void editPropertiesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            EditBookmark();
        }

        private void bEditSite_Click(object sender, EventArgs e)
        {
            EditBookmark();
        }

        /// <summary>
        /// The category selected in the tree, or 0 when the selection is a special node or none.
        /// </summary>
        private int SelectedCategory()
        {
            if (tvMain.SelectedNode == null) { return 0; }
            // A negative tag becomes 0 through Math.Max, for example -1 gives 0, so callers test
            // one value. A node with no Tag also gives 0, because Convert.ToInt32 turns null into
            // 0.
            return Math.Max(Convert.ToInt32(tvMain.SelectedNode.Tag), 0);
        }

        /// <summary>
        /// Fills the list again for the selected node.
        /// </summary>
        private void ReloadList()
        {
            // Calling the AfterSelect handler directly refills the list without changing the
            // selection. With nothing selected, the list is left as it is.
            if (tvMain.SelectedNode != null) { tvMain_AfterSelect(tvMain, new TreeViewEventArgs(tvMain.SelectedNode)); }
        }

        /// <summary>
        /// The floating toolbar's menu is rebuilt when next opened, and the floating tree view now.
        /// </summary>
        private void BookmarksChanged()
        {
            SomethingChanged = true;
            UpdateFloatingTreeview();
        }

        /// <summary>
        /// Shows the properties dialog at the remembered size, and remembers the size it is left at.
        /// </summary>
        private bool ShowPropertiesDialog(AddBookmark frm)
        {
            // The stored size is applied before the font scaling and before the dialog is shown
            // modally over this form.
            frm.Width = AppSettings.PropertiesWindowWidth;
            frm.Height = AppSettings.PropertiesWindowHeight;
            StorURLFunctions.RecursiveFontSize(frm, AppSettings.FontSize);
            frm.AllowDrop = true;
            DialogResult result = frm.ShowDialog(this);
            // The size is read back and saved whichever button closed the dialog, so a resize
            // during a cancelled edit is still remembered.
            AppSettings.PropertiesWindowWidth = frm.Width;
            AppSettings.PropertiesWindowHeight = frm.Height;
            SaveSettings();
            // Only OK counts as accepted. Cancel or closing the window returns false, and callers
            // then write nothing.
            return result == DialogResult.OK;
        }

        /// <summary>
        /// A new bookmark in the selected category; a URL given (a dropped link) fills the rest from
        /// its page. With CheckDuplicateOnAdd, a URL already stored is reported first.
        /// </summary>
        private void AddNewBookmark(string url)
        {
            int category = SelectedCategory();
            // A result of 0 covers both an empty selection and the special nodes, so a bookmark is
            // never inserted under a node that is not a category.
            if (category == 0)
            {
                MessageBox.Show(this, "Select the category for the new bookmark first.", "No category selected", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }

            AddBookmark frm = new AddBookmark();
            frm.BookmarkURL = url;
            // AutoFill runs only when a URL was given, which is the drop path.
            if (url != string.Empty) { frm.AutoFill(); }
            // The duplicate check comes after the dialog, so it tests the URL as finally edited. A
            // cancelled dialog leaves the database untouched.
            if (!ShowPropertiesDialog(frm)) { return; }

            if (AppSettings.CheckDuplicateOnAdd)
            {
                // The left join still returns a row for a matching URL whose category row is
                // missing. ExecuteScalar then gives DBNull rather than null, so the prompt still
                // appears, with an empty name. Only the first match's category is reported.
                SQLiteCommand check = new SQLiteCommand("select categories.name from urls left join categories on categories.id = urls.parent where urls.url = @url", this.connection);
                check.Parameters.Add(new SQLiteParameter("@url", frm.BookmarkURL));
                object found = check.ExecuteScalar();
                // A No answer stops the add. A Yes answer, or no match, goes on to the insert.
                if (found != null && MessageBox.Show(this, string.Format("The URL {0} is already stored in the category \"{1}\". Add it again?", frm.BookmarkURL, found), "Duplicate URL", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                {
                    return;
                }
            }

            SQLiteCommand command = new SQLiteCommand("insert into urls (parent, name, url, description, starred, username, password, favicon, tags, date_added) values (@parent, @name, @url, @description, @starred, @username, @password, @favicon, @tags, @date_added)", this.connection);
            command.Parameters.Add(new SQLiteParameter("@parent", category));
            // date_added is the local time of the add. The rest comes from PropertiesParameters.
            // Columns left out of this insert, such as status, get whatever the table gives
            // missing columns.
            command.Parameters.Add(new SQLiteParameter("@date_added", DateTime.Now));
            command.Parameters.AddRange(PropertiesParameters(frm));
            command.ExecuteNonQuery();
            // The row id is read right after the insert, before ReloadList runs other commands, so
            // it names the new bookmark.
            long id = this.connection.LastInsertRowId;

            ReloadList();
            foreach (ListViewItem item in lvMain.Items)
            {
                // Assigning to every item also clears the other selections, leaving only the new
                // bookmark selected. Items whose Tag is not a Bookmark are never selected.
                item.Selected = item.Tag is Bookmark && (item.Tag as Bookmark).ID == id;
            }
            BookmarksChanged();
        }

        /// <summary>
        /// The dialog's values as the parameters of the urls columns; the password is stored
        /// encrypted under the database's password and salt.
        /// </summary>
        private SQLiteParameter[] PropertiesParameters(AddBookmark frm)
        {
            string password = string.Empty;
            // An empty password is stored as an empty string without encryption. EditBookmark
            // tests for that same empty string before decrypting.
            if (frm.BookmarkPassword != string.Empty)
            {
                // These arguments must match the Decrypt call in EditBookmark one for one.
                // Changing any of them makes stored passwords unreadable.
                password = AESEncryption.Encrypt(frm.BookmarkPassword, ApplicationPassword, Salt, "sha256", 2, "StorURLInitialVe", 256);
            }
            return new SQLiteParameter[] {
                new SQLiteParameter("@name", frm.BookmarkName),
                new SQLiteParameter("@url", frm.BookmarkURL),
                new SQLiteParameter("@description", frm.BookmarkDescription),
                new SQLiteParameter("@starred", frm.BookmarkStarred ? 1 : 0),
                new SQLiteParameter("@username", frm.BookmarkUsername),
                new SQLiteParameter("@password", password),
                new SQLiteParameter("@favicon", Bookmark.ImageToByte(frm.BookmarkIcon)),
                new SQLiteParameter("@tags", frm.BookmarkTags) };
        }

        /// <summary>
        /// Writes to the bookmark's row and to its copy in the search results.
        /// </summary>
        private void UpdateBookmark(long id, string set, params SQLiteParameter[] values)
        {
            // The caller's set clause is formatted into both statements. The iscategory = 0
            // condition keeps a category result with the same id from being changed, because
            // category ids and bookmark ids come from different tables and can coincide.
            foreach (string sql in new string[] { "update urls set {0} where id = @id", "update search_results set {0} where id = @id and iscategory = 0" })
            {
                SQLiteCommand command = new SQLiteCommand(string.Format(sql, set), this.connection);
                command.Parameters.AddRange(values);
                // @id is added after the caller's values, so the set clause must not use @id for
                // anything else.
                command.Parameters.Add(new SQLiteParameter("@id", id));
                command.ExecuteNonQuery();
            }
        }

        private void EditBookmark()
        {
            List<Bookmark> sites = ListedSites(lvMain.SelectedItems);
            if (sites.Count == 0) { return; }
            // When several items are selected, only the first bookmark is edited.
            Bookmark bookmark = sites[0];

            AddBookmark frm = new AddBookmark();
            frm.BookmarkName = bookmark.Name;
            frm.BookmarkURL = bookmark.URL;
            frm.BookmarkDescription = bookmark.Description;
            frm.BookmarkTags = bookmark.Tags;
            frm.BookmarkStarred = bookmark.Starred > 0;
            frm.BookmarkIcon = bookmark.FavIcon;
            frm.BookmarkUsername = bookmark.Username;
            // With no stored password, the dialog's password field keeps its initial value.
            if (bookmark.Password != string.Empty)
            {
                frm.BookmarkPassword = AESEncryption.Decrypt(bookmark.Password, ApplicationPassword, Salt, "sha256", 2, "StorURLInitialVe", 256);
            }
            if (!ShowPropertiesDialog(frm)) { return; }

            // Every editable column is rewritten from the dialog, whether it changed or not. The
            // password is encrypted again. Parent, status and date_added are not touched.
            UpdateBookmark(bookmark.ID, "name = @name, url = @url, description = @description, starred = @starred, username = @username, password = @password, favicon = @favicon, tags = @tags", PropertiesParameters(frm));
            RefreshListedSite(bookmark.ID);
            BookmarksChanged();
        }
        #endregion

        #region Categories
        private void newCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The new category goes under the selected category. With nothing selected, or a
            // special node selected, it becomes a root category.
            AddCategory(SelectedCategory() > 0 ? tvMain.SelectedNode : null);
        }

        private void newRootCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            AddCategory(null);
        }

        /// <summary>
        /// A category under the given one, or a root category, placed above the special nodes.
        /// </summary>
        private void AddCategory(TreeNode parent)
        {
            // InputBox returns an empty string on Cancel, so cancelling and entering a blank name
            // both end here.
            string name = Interaction.InputBox("Name of the new category:", parent == null ? "New Root Category" : "New Category", string.Empty, -1, -1).Trim();
            if (name == string.Empty) { return; }

            SQLiteCommand command = new SQLiteCommand("insert into categories (parent, name, expanded) values (@parent, @name, 0)", this.connection);
            // A parent of 0 marks a root category. MoveCategory uses the same convention.
            command.Parameters.Add(new SQLiteParameter("@parent", parent == null ? 0 : Convert.ToInt32(parent.Tag)));
            command.Parameters.Add(new SQLiteParameter("@name", name));
            command.ExecuteNonQuery();

            TreeNode node = new TreeNode(name);
            // The Tag holds the new row id as an int, which is how SelectedCategory and the drag
            // code read it.
            node.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
            node.ContextMenuStrip = tvMainRCMenu;
            if (parent == null)
            {
                // Inserting at Count - Special_Category_Count keeps the special nodes last. For
                // example, with five root nodes of which two are special, the new node goes to
                // index 3, just before the first special node.
                tvMain.Nodes.Insert(tvMain.Nodes.Count - Special_Category_Count, node);
            }
            else
            {
                parent.Nodes.Add(node);
                // The parent is expanded so the new child is visible when it is selected.
                parent.Expand();
            }
            // Selecting the new node raises tvMain's AfterSelect, as a click on it would.
            tvMain.SelectedNode = node;
            BookmarksChanged();
        }

        private void renameCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (SelectedCategory() == 0) { return; }
            TreeNode node = tvMain.SelectedNode;
            string name = Interaction.InputBox("New name of the category:", "Rename Category", node.Text, -1, -1).Trim();
            // An unchanged name skips the database write.
            if (name == string.Empty || name == node.Text) { return; }

            SQLiteCommand command = new SQLiteCommand("update categories set name = @name where id = @id", this.connection);
            command.Parameters.Add(new SQLiteParameter("@name", name));
            command.Parameters.Add(new SQLiteParameter("@id", node.Tag));
            command.ExecuteNonQuery();
            node.Text = name;
            BookmarksChanged();
        }

        /// <summary>
        /// Moves the category one level up, beside its parent.
        /// </summary>
        private void promoteCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (SelectedCategory() == 0) { return; }
            TreeNode node = tvMain.SelectedNode;
            // A root category has a null Parent, so there is no level above it.
            if (node.Parent == null)
            {
                MessageBox.Show(this, string.Format("\"{0}\" is already a root category.", node.Text), "Promote Category", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            // For a child of a root category, node.Parent.Parent is null, so the category becomes
            // a root category. For example, with A > B > C, promoting C puts it under A, and
            // promoting B makes B a root.
            MoveCategory(node, node.Parent.Parent);
        }

        /// <summary>
        /// Gives the category a new parent (null for the root) in the database and in the tree.
        /// </summary>
        private void MoveCategory(TreeNode node, TreeNode parent)
        {
            // Only this row's parent changes. Subcategories keep pointing at this id, so they move
            // with it in the database just as the child nodes move with it in the tree.
            SQLiteCommand command = new SQLiteCommand("update categories set parent = @parent where id = @id", this.connection);
            command.Parameters.Add(new SQLiteParameter("@parent", parent == null ? 0 : Convert.ToInt32(parent.Tag)));
            command.Parameters.Add(new SQLiteParameter("@id", node.Tag));
            command.ExecuteNonQuery();

            // A TreeNode can belong to only one collection, so it is removed before it is added to
            // its new place.
            node.Remove();
            if (parent == null)
            {
                // As in AddCategory, new root categories are kept above the special nodes.
                tvMain.Nodes.Insert(tvMain.Nodes.Count - Special_Category_Count, node);
            }
            else
            {
                parent.Nodes.Add(node);
            }
            tvMain.SelectedNode = node;
            BookmarksChanged();
        }

        private void deleteCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (SelectedCategory() == 0) { return; }
            TreeNode node = tvMain.SelectedNode;
            if (MessageBox.Show(this, string.Format("Delete the category \"{0}\" with all of its bookmarks and subcategories?", node.Text), "Delete Category", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) != DialogResult.Yes)
            {
                return;
            }

            // The recursive deletes run on the same connection inside this one transaction. A
            // failure before Commit leaves the whole subtree in place, because disposing an
            // uncommitted transaction rolls it back.
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                DeleteCategory(Convert.ToInt32(node.Tag));
                transaction.Commit();
            }
            // The tree node is removed only after the commit, and its child nodes go with it.
            node.Remove();
            BookmarksChanged();
        }

        /// <summary>
        /// Deletes depth first. For A &gt; B &gt; C, C goes first, then B, then A, and each takes
        /// its own bookmarks and search results with it.
        /// </summary>
        private void DeleteCategory(int id)
        {
            List<int> children = new List<int>();
            SQLiteCommand command = new SQLiteCommand("select id from categories where parent = @id", this.connection);
            command.Parameters.Add(new SQLiteParameter("@id", id));
            SQLiteDataReader reader = command.ExecuteReader();
            while (reader.Read())
            {
                children.Add(Convert.ToInt32(reader["id"]));
            }
            // The reader is closed before recursing, so no reader is open while the nested
            // commands run.
            reader.Close();
            reader.Dispose();
            children.ForEach(DeleteCategory);

            // The last statement removes the category's own result row and the results for
            // bookmarks that were directly in it.
            foreach (string sql in new string[] { "delete from urls where parent = @id", "delete from categories where id = @id", "delete from search_results where (iscategory = 1 and id = @id) or (iscategory = 0 and parent = @id)" })
            {
                command = new SQLiteCommand(sql, this.connection);
                command.Parameters.Add(new SQLiteParameter("@id", id));
                command.ExecuteNonQuery();
            }
        }
        #endregion

        #region Bookmarks
        private void deleteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            List<Bookmark> sites = ListedSites(lvMain.SelectedItems);
            if (sites.Count == 0) { return; }
            if (MessageBox.Show(this, string.Format("Delete the {0} selected bookmark(s)?", sites.Count), "Delete Bookmarks", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
            {
                return;
            }

            foreach (Bookmark site in sites)
            {
                // Each bookmark is removed from both urls and search_results, so it also
                // disappears from a result list on screen.
                foreach (string sql in new string[] { "delete from urls where id = @id", "delete from search_results where id = @id and iscategory = 0" })
                {
                    SQLiteCommand command = new SQLiteCommand(sql, this.connection);
                    command.Parameters.Add(new SQLiteParameter("@id", site.ID));
                    command.ExecuteNonQuery();
                }
            }
            ReloadList();
            BookmarksChanged();
        }

        private void copyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            List<Bookmark> sites = ListedSites(lvMain.SelectedItems);
            if (sites.Count == 0) { return; }
            // The clipboard keeps the Bookmark objects, and a paste writes the values they hold at
            // that time. Nothing is read back from the database.
            clipboard = sites;
            // All four paste entry points are enabled once something has been copied.
            pasteToolStripMenuItem.Enabled = pasteToolStripMenuItem1.Enabled = pasteToolStripMenuItem2.Enabled = tbutPaste.Enabled = true;
        }

        /// <summary>
        /// Copies of the copied bookmarks go into the selected category.
        /// </summary>
        private void pasteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // clipboard stays null until the first copy.
            if (clipboard == null) { return; }
            int category = SelectedCategory();
            if (category == 0)
            {
                MessageBox.Show(this, "Select the category to paste the bookmarks into.", "No category selected", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }

            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                foreach (Bookmark site in clipboard)
                {
                    // Each insert makes a new row, so pasting twice gives two copies. The original
                    // add date is kept, and scandate is not copied.
                    SQLiteCommand command = new SQLiteCommand("insert into urls (parent, name, url, description, status, starred, username, password, favicon, tags, date_added, default_browser, browser_parameters) values (@parent, @name, @url, @description, @status, @starred, @username, @password, @favicon, @tags, @date_added, @default_browser, @browser_parameters)", this.connection);
                    command.Parameters.Add(new SQLiteParameter("@parent", category));
                    command.Parameters.Add(new SQLiteParameter("@name", site.Name));
                    command.Parameters.Add(new SQLiteParameter("@url", site.URL));
                    command.Parameters.Add(new SQLiteParameter("@description", site.Description));
                    command.Parameters.Add(new SQLiteParameter("@status", site.Status));
                    command.Parameters.Add(new SQLiteParameter("@starred", site.Starred));
                    command.Parameters.Add(new SQLiteParameter("@username", site.Username));
                    // Password holds the stored, encrypted form, which EditBookmark decrypts, so
                    // it is copied as it is.
                    command.Parameters.Add(new SQLiteParameter("@password", site.Password));
                    command.Parameters.Add(new SQLiteParameter("@favicon", Bookmark.ImageToByte(site.FavIcon)));
                    command.Parameters.Add(new SQLiteParameter("@tags", site.Tags));
                    command.Parameters.Add(new SQLiteParameter("@date_added", site.AddDate));
                    command.Parameters.Add(new SQLiteParameter("@default_browser", site.DefaultBrowser));
                    command.Parameters.Add(new SQLiteParameter("@browser_parameters", site.BrowserParameters));
                    command.ExecuteNonQuery();
                }
                transaction.Commit();
            }
            ReloadList();
            BookmarksChanged();
        }

        private void selectAllToolStripMenuItem_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvMain.Items)
            {
                item.Selected = true;
            }
        }

        /// <summary>
        /// Stars the selected sites, or takes the star off when the first of them has one.
        /// </summary>
        private void starSiteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            List<Bookmark> sites = ListedSites(lvMain.SelectedItems);
            if (sites.Count == 0) { return; }
            // The first selected site decides the toggle. For example, if the first is starred and
            // the second is not, both end up unstarred.
            int starred = sites[0].Starred > 0 ? 0 : 1;
            foreach (Bookmark site in sites)
            {
                UpdateBookmark(site.ID, "starred = @starred", new SQLiteParameter("@starred", starred));
                RefreshListedSite(site.ID);
            }
            BookmarksChanged();
        }

        private void copyURLToolStripMenuItem_Click(object sender, EventArgs e)
        {
            List<Bookmark> sites = ListedSites(lvMain.SelectedItems);
            if (sites.Count == 0) { return; }
            // The URLs are joined one per line, in the order ListedSites returns them.
            Clipboard.SetText(string.Join(Environment.NewLine, sites.ConvertAll(site => site.URL)));
        }

        private void openInBrowserToolStripMenuItem_Click(object sender, EventArgs e)
        {
            foreach (Bookmark site in ListedSites(lvMain.SelectedItems))
            {
                // Each selected bookmark is launched separately, with the current settings.
                StorURLFunctions.LaunchBrowser(site, AppSettings);
            }
        }

        /// <summary>
        /// A bookmark opens in the browser, or with DoubleClickMode off its properties; a category
        /// found by a search is selected in the tree.
        /// </summary>
        private void lvMain_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            ListViewItem item = lvMain.GetItemAt(e.X, e.Y);
            if (item == null) { return; }
            // An item whose Tag is not a Bookmark is a category listed by a search. Its Tag, as
            // text, goes to SelectNode.
            if (!(item.Tag is Bookmark))
            {
                SelectNode(item.Tag.ToString());
            }
            else if (AppSettings.DoubleClickMode)
            {
                StorURLFunctions.LaunchBrowser(item.Tag as Bookmark, AppSettings);
            }
            else
            {
                EditBookmark();
            }
        }
        #endregion

        #region Drag and Drop
        /// <summary>
        /// The selected bookmarks are dragged, with the first one's URL as text for other programs.
        /// </summary>
        private void lvMain_ItemDrag(object sender, ItemDragEventArgs e)
        {
            List<Bookmark> sites = ListedSites(lvMain.SelectedItems);
            if (sites.Count == 0) { return; }
            DataObject data = new DataObject();
            // Storing the list under its own type lets drops on this form recognise it. The Text
            // format gives other programs a URL, but only the first one.
            data.SetData(sites);
            data.SetData(DataFormats.Text, sites[0].URL);
            // Move is offered for drops on the tree, and Copy for targets outside the program.
            lvMain.DoDragDrop(data, DragDropEffects.Move | DragDropEffects.Copy);
        }

        /// <summary>
        /// The first text format that the list and tree take from outside and its text, or null.
        /// </summary>
        private string DroppedLink(DragEventArgs e)
        {
            // Drags that started in this form's list or tree return null, so they are never read
            // as links.
            if (e.Data.GetDataPresent(typeof(List<Bookmark>)) || e.Data.GetDataPresent(typeof(TreeNode))) { return null; }
            // Formats are checked in the order the data object reports them, and the first one
            // found in Allowed_Drop_Formats is used.
            foreach (string format in e.Data.GetFormats())
            {
                if (Allowed_Drop_Formats.Contains(format))
                {
                    return e.Data.GetData(format).ToString();
                }
            }
            return null;
        }

        private void lvMain_DragEnter(object sender, DragEventArgs e)
        {
            // The list accepts only links from outside the form. Internal bookmark or category
            // drags get None.
            e.Effect = DroppedLink(e) != null ? DragDropEffects.Copy : DragDropEffects.None;
        }

        /// <summary>
        /// A link dropped from outside becomes a new bookmark in the selected category.
        /// </summary>
        private void lvMain_DragDrop(object sender, DragEventArgs e)
        {
            string url = DroppedLink(e);
            // Only text starting with "http" is accepted, which covers http and https. Any other
            // dropped text is ignored.
            if (url != null && url.StartsWith("http"))
            {
                AddNewBookmark(url);
            }
        }

        private void tvMain_ItemDrag(object sender, ItemDragEventArgs e)
        {
            TreeNode node = e.Item as TreeNode;
            // Only real categories, with a Tag above 0, can be dragged. Special nodes stay where
            // they are.
            if (Convert.ToInt32(node.Tag) > 0)
            {
                tvMain.DoDragDrop(node, DragDropEffects.Move);
            }
        }

        private void tvMain_DragEnter(object sender, DragEventArgs e)
        {
            // At DragEnter there is no target yet, so only the kind of data is checked.
            e.Effect = DropEffect(e, null);
        }

        /// <summary>
        /// The category under the cursor is selected as the drop's target.
        /// </summary>
        private void tvMain_DragOver(object sender, DragEventArgs e)
        {
            TreeNode target = tvMain.GetNodeAt(tvMain.PointToClient(new System.Drawing.Point(e.X, e.Y)));
            // Hovering selects each category the cursor passes over. Special nodes are not
            // selected.
            if (target != null && Convert.ToInt32(target.Tag) > 0)
            {
                tvMain.SelectedNode = target;
            }
            e.Effect = DropEffect(e, target);
        }

        /// <summary>
        /// Bookmarks and links go into a category; a category goes under another that is not its
        /// own subcategory.
        /// </summary>
        private DragDropEffects DropEffect(DragEventArgs e, TreeNode target)
        {
            // Special nodes refuse every drop.
            if (target != null && Convert.ToInt32(target.Tag) <= 0) { return DragDropEffects.None; }
            TreeNode dragged = e.Data.GetData(typeof(TreeNode)) as TreeNode;
            if (dragged != null)
            {
                // Walks up from the target through its ancestors. If the walk meets the dragged
                // node, the target is that node or lies inside its subtree. For example, dragging
                // A onto B in A > B reaches A and gives None.
                for (TreeNode node = target; node != null; node = node.Parent)
                {
                    if (node == dragged) { return DragDropEffects.None; }
                }
                // With no target, as at DragEnter, a category drag is allowed.
                return DragDropEffects.Move;
            }
            if (e.Data.GetDataPresent(typeof(List<Bookmark>))) { return DragDropEffects.Move; }
            return DroppedLink(e) != null ? DragDropEffects.Copy : DragDropEffects.None;
        }

        private void tvMain_DragDrop(object sender, DragEventArgs e)
        {
            TreeNode target = tvMain.GetNodeAt(tvMain.PointToClient(new System.Drawing.Point(e.X, e.Y)));
            // The drop is checked again for the exact position, since the last DragOver may have
            // been for a different spot.
            if (target == null || DropEffect(e, target) == DragDropEffects.None) { return; }
            // The target is selected so that an outside link, which is added through
            // SelectedCategory, lands in it.
            tvMain.SelectedNode = target;

            TreeNode dragged = e.Data.GetData(typeof(TreeNode)) as TreeNode;
            List<Bookmark> sites = e.Data.GetData(typeof(List<Bookmark>)) as List<Bookmark>;
            if (dragged != null)
            {
                MoveCategory(dragged, target);
                // The target is expanded so the moved category is visible under its new parent.
                target.Expand();
            }
            else if (sites != null)
            {
                foreach (Bookmark site in sites)
                {
                    // UpdateBookmark also changes the parent of the bookmark's search_results
                    // copy.
                    UpdateBookmark(site.ID, "parent = @parent", new SQLiteParameter("@parent", target.Tag));
                }
                ReloadList();
                BookmarksChanged();
            }
            else
            {
                // An outside link takes the list's drop path and is added to the target selected
                // above.
                lvMain_DragDrop(sender, e);
            }
        }
        #endregion

        #region Search
        /// <summary>
        /// Enter searches for the typed text with the options of the Find dialog.
        /// </summary>
        private void tbQuickSearch_KeyUp(object sender, KeyEventArgs e)
        {
            // The key is handled on KeyUp. Blank text is ignored, and the trimmed text is
            // searched.
            if (e.KeyCode == Keys.Enter && tbQuickSearch.Text.Trim() != string.Empty)
            {
                Search(tbQuickSearch.Text.Trim());
            }
        }

        private void findToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FindDialog fd = new FindDialog();
            StorURLFunctions.RecursiveFontSize(fd, AppSettings.FontSize);
            // The dialog opens with the last options. searchQuery holds the title set by
            // FillSearchResults, so after a duplicate search the dialog opens showing "Duplicate
            // URLs".
            fd.SearchQuery = searchQuery;
            fd.SearchTitle = searchTitle;
            fd.SearchURL = searchURL;
            fd.SearchDesc = searchDesc;
            fd.SearchTags = searchTags;
            fd.SearchCase = searchCase;
            fd.IncludeCategories = includeCats;
            // Cancel leaves every option as it was.
            if (fd.ShowDialog(this) != DialogResult.OK) { return; }

            searchTitle = fd.SearchTitle;
            searchURL = fd.SearchURL;
            searchDesc = fd.SearchDesc;
            searchTags = fd.SearchTags;
            searchCase = fd.SearchCase;
            includeCats = fd.IncludeCategories;
            Search(fd.SearchQuery.Trim());
        }

        /// <summary>
        /// The bookmarks whose chosen fields hold the text, and with includeCats the categories
        /// whose name does, become the search results.
        /// </summary>
        private void Search(string query)
        {
            // instr(...) > 0 matches the text anywhere in the field. The second form lowers both
            // sides, so with searchCase off "Mail" matches "gmail.com".
            string match = searchCase ? "instr({0}, @query) > 0" : "instr(lower({0}), lower(@query)) > 0";
            List<string> fields = new List<string>();
            if (searchTitle) { fields.Add(string.Format(match, "name")); }
            if (searchURL) { fields.Add(string.Format(match, "url")); }
            if (searchDesc) { fields.Add(string.Format(match, "description")); }
            if (searchTags) { fields.Add(string.Format(match, "tags")); }

            List<string> inserts = new List<string>();
            // The field tests are joined with or, so a bookmark matches when any chosen field
            // holds the text. With no field chosen, no bookmark insert is made. With neither
            // fields nor includeCats, the results are just emptied and the nothing-found message
            // appears.
            if (fields.Count > 0) { inserts.Add(SearchResultsInsert + string.Join(" or ", fields)); }
            // Category rows fill only id, original_id, parent and name, and have iscategory set to
            // 1.
            if (includeCats) { inserts.Add("insert into search_results (id, original_id, parent, name, iscategory) select id, id, parent, name, 1 from categories where " + string.Format(match, "name")); }
            // The same @query parameter is bound to every insert. The query also serves as the
            // title of the results.
            FillSearchResults(inserts, query, string.Format("Nothing was found for \"{0}\".", query), new SQLiteParameter("@query", query));
        }

        /// <summary>
        /// The callers append the where clause. The two column lists must stay in the same order.
        /// The id is kept as original_id, and iscategory is 0.
        /// </summary>
        private const string SearchResultsInsert = "insert into search_results (id, original_id, parent, name, url, description, status, scandate, starred, username, password, favicon, tags, date_added, default_browser, browser_parameters, iscategory) select id, id, parent, name, url, description, status, scandate, starred, username, password, favicon, tags, date_added, default_browser, browser_parameters, 0 from urls where ";

        private void findDuplicatesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Every copy of each URL stored more than once is listed, ordered by URL so copies sit
            // next to each other. URLs must match exactly, so a trailing slash makes them
            // different.
            FillSearchResults(new List<string> { SearchResultsInsert + "url in (select url from urls group by url having count(*) > 1) order by url" }, "Duplicate URLs", "No URL is stored more than once.");
        }

        /// <summary>
        /// Replaces the search results with what the inserts find and shows them under the Search
        /// Results node with the title; finding nothing is reported.
        /// </summary>
        private void FillSearchResults(List<string> inserts, string title, string nothing, params SQLiteParameter[] values)
        {
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                // The old results are deleted inside the transaction, so a failed insert rolls
                // back and the previous results stay.
                new SQLiteCommand("delete from search_results", this.connection).ExecuteNonQuery();
                foreach (string sql in inserts)
                {
                    SQLiteCommand command = new SQLiteCommand(sql, this.connection);
                    // No parameters are added for the duplicate search, whose SQL uses none.
                    command.Parameters.AddRange(values);
                    command.ExecuteNonQuery();
                }
                transaction.Commit();
            }

            // The title is stored before the list is shown, so the reloaded list sees it.
            searchQuery = title;
            // When the results node is already selected, the list is refilled directly. Otherwise
            // selecting the node brings the results up through AfterSelect.
            if (tvMain.SelectedNode == searchresults) { ReloadList(); } else { tvMain.SelectedNode = searchresults; }

            // The count runs after the list is shown, so the message appears over the empty
            // results.
            if (Convert.ToInt32(new SQLiteCommand("select count(*) from search_results", this.connection).ExecuteScalar()) == 0)
            {
                MessageBox.Show(this, nothing, "Search", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void clearResultsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            new SQLiteCommand("delete from search_results", this.connection).ExecuteNonQuery();
            searchQuery = string.Empty;
            // The list is refreshed only when it is showing the results.
            if (tvMain.SelectedNode == searchresults) { ReloadList(); }
        }
        #endregion
    }
}
