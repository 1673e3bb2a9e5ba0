using System;
using System.Collections;
using System.Data.SQLite;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        #region Options
        private void optionsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ShowOptionsDialog(0);
        }

        /// <summary>
        /// Page 0 is the general options, 1 the custom browsers and 2 the colours. OK saves the
        /// settings and applies them to the window, the floating toolbar and the browser menu.
        /// </summary>
        private void ShowOptionsDialog(int page)
        {
            OptionsWindow ow = new OptionsWindow(AppSettings, page);
            StorURLFunctions.RecursiveFontSize(ow, AppSettings.FontSize);
            if (ow.ShowDialog(this) != DialogResult.OK) { return; }

            SaveSettings();

            mainToolbar.Visible = AppSettings.ShowApplicationToolbar;
            tbQuickSearch.Alignment = AppSettings.ShowApplicationToolbar ? ToolStripItemAlignment.Left : ToolStripItemAlignment.Right;
            if (AppSettings.ShowApplicationToolbar) { mainToolbar.Items.Add(tbQuickSearch); } else { menuStrip1.Items.Add(tbQuickSearch); }

            LoadFloatingToolbar();
            floatingToolbar.ButtonColor = Color.FromArgb(AppSettings.FloatingToolbarButtonColor);
            floatingToolbar.ButtonTextColor = Color.FromArgb(AppSettings.FloatingToolbarButtonTextColor);
            floatingToolbar.ButtonFont = new Font(AppSettings.FloatingToolbarFontName, AppSettings.FloatingToolbarFontSize, (FontStyle)AppSettings.FloatingToolbarFontStyle);
            floatingToolbar.Width = AppSettings.FloatingToolbarWidth;
            floatingToolbar.Height = AppSettings.FloatingToolbarHeight;

            ApplyNightMode();

            LoadBrowserMenu();
        }
        #endregion

        #region View Menu
        private void alwaysOnTopToolStripMenuItem_Click(object sender, EventArgs e)
        {
            TopMost = AppSettings.TopMost = alwaysOnTopToolStripMenuItem.Checked;
            SaveSettings();
        }

        private void nightModeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ToggleNightMode();
            nightModeToolStripMenuItem.Checked = AppSettings.NightModeEnabled = nightMode;
            SaveSettings();
        }

        private void ToggleNightMode()
        {
            nightMode = !nightMode;
            ApplyNightMode();
        }

        /// <summary>
        /// Gives the tree, the list, the information pane and the floating tree view the NightMode
        /// colours of the settings in night mode, else the system colours.
        /// </summary>
        private void ApplyNightMode()
        {
            Color back = nightMode ? Color.FromArgb(AppSettings.NightModeBackground) : SystemColors.Window;
            Color fore = nightMode ? Color.FromArgb(AppSettings.NightModeForeground) : SystemColors.WindowText;

            tvMain.BackColor = lvMain.BackColor = pSiteInfo.BackColor = lSiteURL.BackColor = back;
            tvMain.ForeColor = lvMain.ForeColor = pSiteInfo.ForeColor = lSiteURL.ForeColor = fore;
            lSiteURL.LinkColor = nightMode ? Color.FromArgb(AppSettings.NightModeLink) : Color.Blue;
            if (ftv != null)
            {
                ftv.SetColors(back, fore, nightMode ? back : SystemColors.Control, nightMode ? fore : SystemColors.ControlText);
            }
        }

        private void toggleInformationPaneToolStripMenuItem_CheckedChanged(object sender, EventArgs e)
        {
            splitContainer2.Panel2Collapsed = AppSettings.HideInformationPane = toggleInformationPaneToolStripMenuItem.Checked;
            SaveSettings();
        }

        private void expandAllToolStripMenuItem_Click(object sender, EventArgs e)
        {
            tvMain.ExpandAll();
        }

        private void contractAllToolStripMenuItem_Click(object sender, EventArgs e)
        {
            tvMain.CollapseAll();
        }

        /// <summary>
        /// Each size item carries its point size in Tag, as a number or as text.
        /// </summary>
        private void FontSize_Click(object sender, EventArgs e)
        {
            SetFontSize(Convert.ToSingle((sender as ToolStripMenuItem).Tag, CultureInfo.InvariantCulture));
        }

        /// <summary>
        /// Enter applies the typed size; text that is not a number is replaced by the current size.
        /// </summary>
        private void tbFontSize_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Enter) { return; }
            if (StorURLFunctions.IsNumeric(tbFontSize.Text))
            {
                SetFontSize(float.Parse(tbFontSize.Text));
            }
            else
            {
                tbFontSize.Text = AppSettings.FontSize.ToString();
            }
        }

        private void SetFontSize(float size)
        {
            AppSettings.FontSize = size;
            StorURLFunctions.RecursiveFontSize(this, size);
            tbFontSize.Text = size.ToString();
            SaveSettings();
        }
        #endregion

        #region Floating Toolbar and Treeview
        private void floatingToolbarToolStripMenuItem_CheckedChanged(object sender, EventArgs e)
        {
            LoadFloatingToolbar();
            AppSettings.ShowFloatingToolbar = floatingToolbarToolStripMenuItem.Checked;
            if (AppSettings.ShowFloatingToolbar)
            {
                // A rebuild put off while the toolbar was hidden is done now.
                if (db_loaded && SomethingChanged)
                {
                    PopulateFloatingToolbar();
                    SomethingChanged = false;
                }
                floatingToolbar.Show();
            }
            else
            {
                floatingToolbar.Hide();
            }
            SaveSettings();
        }

        /// <summary>
        /// The floating tree view is made once for each database opened; closing it only
        /// hides it. Its link menu lists the same browsers as the main browser menu.
        /// </summary>
        private void floatingTreeviewToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (!db_loaded) { return; }
            if (ftv == null || ftv.IsDisposed || ftv.connection != connection)
            {
                ftv = new FloatingTreeview(connection);
                ftv.AppSettings = AppSettings;
                ftv.Salt = Salt;
                ftv.ApplicationPassword = ApplicationPassword;
                ftv.MyDaddy = this;
                if (AppSettings.FloatingTreeviewWidth > 0)
                {
                    ftv.Location = AppSettings.FloatingTreeviewLocation;
                    ftv.Size = new Size(AppSettings.FloatingTreeviewWidth, AppSettings.FloatingTreeviewHeight);
                }

                ContextMenuStrip menu = new ContextMenuStrip();
                menu.Items.Add("Open in Browser", Properties.Resources.globe16, ftv.openInBrowserToolStripMenuItem_Click);
                foreach (ToolStripBrowserMenuItem item in browserMenu.Items.OfType<ToolStripBrowserMenuItem>())
                {
                    ToolStripBrowserMenuItem copy = new ToolStripBrowserMenuItem() { Text = item.Text, Tag = item.Tag, Arguments = item.Arguments, Image = item.Image };
                    copy.Click += new EventHandler(ftv.ftvNodeBrowserMenu_Click);
                    menu.Items.Add(copy);
                }
                ftv.LoadTree(menu);
                ApplyNightMode();
            }
            ftv.Show();
            ftv.BringToFront();
        }

        private void UpdateFloatingTreeview()
        {
            if (ftv != null && !ftv.IsDisposed && ftv.Visible)
            {
                ftv.Reload();
            }
        }

        /// <summary>
        /// Selects the category whose id is given, at any depth of the tree.
        /// </summary>
        public void SelectNode(string id)
        {
            TreeNode node = FindCategoryNode(tvMain.Nodes, id);
            if (node != null)
            {
                tvMain.SelectedNode = node;
                node.EnsureVisible();
            }
        }

        private TreeNode FindCategoryNode(TreeNodeCollection nodes, string id)
        {
            foreach (TreeNode node in nodes)
            {
                if (node.Tag != null && node.Tag.ToString() == id) { return node; }
                TreeNode found = FindCategoryNode(node.Nodes, id);
                if (found != null) { return found; }
            }
            return null;
        }
        #endregion

        #region Tray and Window
        private void trayIcon_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                showStorURLToolStripMenuItem_Click(sender, e);
            }
        }

        /// <summary>
        /// Reset Window is offered only when the window is out of sight of every screen. A menu
        /// rebuild put off while the floating toolbar was hidden is done here for the tray's
        /// Bookmarks entry.
        /// </summary>
        private void trayRCMenu_Opened(object sender, EventArgs e)
        {
            resetWindowToolStripMenuItem.Visible = !Screen.AllScreens.Any(s => s.WorkingArea.IntersectsWith(Bounds));
            if (db_loaded && SomethingChanged)
            {
                PopulateFloatingToolbar();
                SomethingChanged = false;
            }
        }

        private void showStorURLToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Show();
            if (WindowState == FormWindowState.Minimized) { WindowState = FormWindowState.Normal; }
            Activate();
        }

        private void resetWindowToolStripMenuItem_Click(object sender, EventArgs e)
        {
            WindowState = FormWindowState.Normal;
            Rectangle area = Screen.PrimaryScreen.WorkingArea;
            Size = new Size(Math.Min(Width, area.Width), Math.Min(Height, area.Height));
            Location = new Point(area.Left + (area.Width - Width) / 2, area.Top + (area.Height - Height) / 2);
            showStorURLToolStripMenuItem_Click(sender, e);
        }

        private void exitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void StorURLForm_Resize(object sender, EventArgs e)
        {
            if (WindowState == FormWindowState.Minimized && AppSettings != null && AppSettings.MinimizeToTray)
            {
                Hide();
            }
        }

        /// <summary>
        /// The start-up options run once the window is first shown. They are posted, so that they
        /// come after Application.Run has shown the window (Mono raises Shown within the
        /// constructor's Show). Hidden with MinimizeToTray, the window waits in the tray.
        /// </summary>
        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            BeginInvoke(new Action(delegate
            {
                if (AppSettings.HideOnStartup)
                {
                    WindowState = FormWindowState.Minimized;
                    if (AppSettings.MinimizeToTray) { Hide(); }
                }
                else if (AppSettings.FocusSearchOnStartup)
                {
                    tbQuickSearch.Focus();
                }
            }));
        }

        private void StorURLForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            Rectangle bounds = (WindowState == FormWindowState.Normal) ? Bounds : RestoreBounds;
            AppSettings.WindowLeft = bounds.Left;
            AppSettings.WindowTop = bounds.Top;
            AppSettings.WindowWidth = bounds.Width;
            AppSettings.WindowHeight = bounds.Height;
            AppSettings.CategoryWidth = splitContainer1.SplitterDistance;
            AppSettings.InfoHeight = splitContainer2.SplitterDistance;
            SaveColumnOrder(null, -1);
            AppSettings.ColumnSizes = string.Join(",", lvMain.Columns.Cast<ColumnHeader>().Select(c => c.Width));
            if (ftv != null && !ftv.IsDisposed)
            {
                AppSettings.FloatingTreeviewLocation = ftv.Location;
                AppSettings.FloatingTreeviewWidth = ftv.Width;
                AppSettings.FloatingTreeviewHeight = ftv.Height;
            }
            SaveSettings();
            CloseDatabase();
        }
        #endregion

        #region Columns and Categories
        /// <summary>
        /// A click sorts by the column, a second click on it reverses the order. The choice is
        /// kept in the category's sortcolumn (the column's Tag) and sortorder (the SortOrder value).
        /// </summary>
        private void lvMain_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            lvMain.Sorting = (e.Column == sortColumn && lvMain.Sorting == SortOrder.Ascending) ? SortOrder.Descending : SortOrder.Ascending;
            sortColumn = e.Column;

            if (tvMain.SelectedNode != null && Convert.ToInt32(tvMain.SelectedNode.Tag) > 0)
            {
                SQLiteCommand command = new SQLiteCommand("update categories set sortcolumn = @column, sortorder = @order where id = @id", connection);
                command.Parameters.Add(new SQLiteParameter("@column", lvMain.Columns[e.Column].Tag));
                command.Parameters.Add(new SQLiteParameter("@order", (int)lvMain.Sorting));
                command.Parameters.Add(new SQLiteParameter("@id", tvMain.SelectedNode.Tag));
                command.ExecuteNonQuery();
            }
            SortList();
        }

        /// <summary>
        /// Sorts the list by the selected category's stored column and order, or for the special
        /// nodes by the last column clicked, and marks that column with the Ascending or
        /// Descending icon.
        /// </summary>
        private void SortList()
        {
            if (tvMain.SelectedNode != null && Convert.ToInt32(tvMain.SelectedNode.Tag) > 0)
            {
                SQLiteCommand command = new SQLiteCommand("select sortcolumn, sortorder from categories where id = @id", connection);
                command.Parameters.Add(new SQLiteParameter("@id", tvMain.SelectedNode.Tag));
                SQLiteDataReader reader = command.ExecuteReader();
                if (reader.Read())
                {
                    ColumnHeader column = lvMain.Columns.Cast<ColumnHeader>().FirstOrDefault(c => c.Tag.ToString() == reader["sortcolumn"].ToString());
                    sortColumn = (column == null) ? -1 : column.Index;
                    lvMain.Sorting = (reader["sortorder"].ToString() == "2") ? SortOrder.Descending : SortOrder.Ascending;
                }
                reader.Close();
            }

            foreach (ColumnHeader column in lvMain.Columns)
            {
                column.ImageKey = (column.Index != sortColumn) ? "Blank" : (lvMain.Sorting == SortOrder.Descending) ? "Descending" : "Ascending";
            }
            if (sortColumn >= 0)
            {
                lvMain.ListViewItemSorter = new ListViewColumnSorter(sortColumn, lvMain.Sorting);
                lvMain.Sort();
            }
        }

        /// <summary>
        /// The event comes before the move, so the new order is worked out from the moved header
        /// and its new place.
        /// </summary>
        private void lvMain_ColumnReordered(object sender, ColumnReorderedEventArgs e)
        {
            SaveColumnOrder(e.Header, e.NewDisplayIndex);
            SaveSettings();
        }

        private void SaveColumnOrder(ColumnHeader moved, int newindex)
        {
            var order = lvMain.Columns.Cast<ColumnHeader>().OrderBy(c => c.DisplayIndex).Where(c => c != moved).ToList();
            if (moved != null) { order.Insert(newindex, moved); }
            AppSettings.ColumnOrder = string.Join(",", lvMain.Columns.Cast<ColumnHeader>().Select(c => order.IndexOf(c)));
        }

        private void lvMain_ColumnWidthChanged(object sender, ColumnWidthChangedEventArgs e)
        {
            if (AppSettings == null) { return; }
            AppSettings.ColumnSizes = string.Join(",", lvMain.Columns.Cast<ColumnHeader>().Select(c => c.Width));
            SaveSettings();
        }

        private void tvMain_AfterExpand(object sender, TreeViewEventArgs e)
        {
            SaveExpanded(e.Node, 1);
        }

        private void tvMain_AfterCollapse(object sender, TreeViewEventArgs e)
        {
            SaveExpanded(e.Node, 0);
        }

        /// <summary>
        /// Mono also collapses each node that a Nodes.Clear removes, here after CloseDatabase has
        /// closed the connection; that is no change of the user's and is not kept.
        /// </summary>
        private void SaveExpanded(TreeNode node, int expanded)
        {
            if (connection != null && Convert.ToInt32(node.Tag) > 0)
            {
                SQLiteCommand command = new SQLiteCommand("update categories set expanded = @expanded where id = @id", connection);
                command.Parameters.Add(new SQLiteParameter("@expanded", expanded));
                command.Parameters.Add(new SQLiteParameter("@id", node.Tag));
                command.ExecuteNonQuery();
            }
        }
        #endregion
    }

    /// <summary>
    /// Compares two list items by the text of one column: as dates or numbers when both parse as
    /// such, otherwise as text without regard to case.
    /// </summary>
    public class ListViewColumnSorter : IComparer
    {
        private int column;
        private SortOrder order;

        public ListViewColumnSorter(int column, SortOrder order)
        {
            this.column = column;
            this.order = order;
        }

        public int Compare(object x, object y)
        {
            string a = CellText(x as ListViewItem), b = CellText(y as ListViewItem);
            DateTime da, db;
            double na, nb;
            int result;
            if (double.TryParse(a, out na) && double.TryParse(b, out nb)) { result = na.CompareTo(nb); }
            else if (DateTime.TryParse(a, out da) && DateTime.TryParse(b, out db)) { result = da.CompareTo(db); }
            else { result = string.Compare(a, b, StringComparison.CurrentCultureIgnoreCase); }
            return (order == SortOrder.Descending) ? -result : result;
        }

        private string CellText(ListViewItem item)
        {
            return (column < item.SubItems.Count) ? item.SubItems[column].Text : string.Empty;
        }
    }
}
