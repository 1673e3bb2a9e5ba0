/*
 * Builds its controls in code, copies the settings into them in the constructor and back only in
 * bOK_Click, so Cancel changes nothing. General checkboxes reach the bool fields of
 * StorURLSettings by reflection on the names in GeneralOptions. Browser rows wait in the ListView
 * until OK copies them, and colours and the font wait on their buttons.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// The Options dialog: the StorURLSettings values that no menu sets. Page 0 holds the general
    /// options, page 1 the custom browsers and the system browser override, page 2 the floating
    /// toolbar and night mode looks. OK writes the values back into the settings object it was
    /// given; saving and applying them is left to the caller.
    /// </summary>
    public class OptionsWindow : Form
    {
        /// <summary>
        /// The caller's own object, not a copy; bOK_Click writes into it in place.
        /// </summary>
        public StorURLSettings AppSettings;

        /// <summary>
        /// Column 0 must exactly name a public bool field of StorURLSettings, or GetField returns
        /// null and the constructor throws; column 1 is the caption. A new row is shown and saved
        /// with no other code.
        /// </summary>
        private static readonly string[,] GeneralOptions = {
            { "MinimizeToTray", "Minimize to the system tray" },
            { "HideOnStartup", "Hide the window on startup" },
            { "UpdatesOnStartup", "Check for updates on startup" },
            { "FocusSearchOnStartup", "Put the cursor in Quick Search on startup" },
            { "RememberWindowSizeLocation", "Remember the window size and location" },
            { "ShowApplicationToolbar", "Show the application toolbar" },
            { "DoubleClickMode", "Double-click a bookmark to open it in the browser" },
            { "FollowRedirects", "Follow redirects when verifying links" },
            { "CheckDuplicateOnAdd", "Check for a duplicate URL when adding a bookmark" } };

        private TabControl tabs;
        private FlowLayoutPanel pGeneral;
        private ListView lvBrowsers;
        private TextBox tbBrowserName, tbBrowserPath, tbBrowserArguments, tbOverridePath, tbOverrideArguments;
        private CheckBox cbOverride;
        private Button bButtonColor, bButtonTextColor, bButtonFont, bNightForeground, bNightBackground, bNightLink, bOK, bCancel;
        private NumericUpDown nToolbarWidth, nToolbarHeight;

        /// <summary>
        /// page picks the opening tab: 0 General, 1 Browsers, 2 Appearance.
        /// </summary>
        public OptionsWindow(StorURLSettings settings, int page)
        {
            AppSettings = settings;
            InitializeComponent();

            for (int i = 0; i < GeneralOptions.GetLength(0); i++)
            {
                // Tag keeps the field name so bOK_Click can write back without the table; the cast
                // on the next line needs the field to be a bool.
                CheckBox cb = new CheckBox() { Text = GeneralOptions[i, 1], Tag = GeneralOptions[i, 0], AutoSize = true };
                cb.Checked = (bool)typeof(StorURLSettings).GetField(GeneralOptions[i, 0]).GetValue(settings);
                pGeneral.Controls.Add(cb);
            }

            foreach (CustomBrowser browser in settings.CustomBrowsers)
            {
                // The columns Name, Path and Arguments match the subitem indexes 0 to 2 that the
                // other handlers read.
                lvBrowsers.Items.Add(new ListViewItem(new string[] { browser.Name, browser.Path, browser.Arguments }));
            }
            cbOverride.Checked = settings.OverrideSystemBrowser;
            // A newly constructed settings object has no OverrideBrowser, so these boxes stay
            // empty.
            if (settings.OverrideBrowser != null)
            {
                tbOverridePath.Text = settings.OverrideBrowser.Path;
                tbOverrideArguments.Text = settings.OverrideBrowser.Arguments;
            }

            bButtonColor.BackColor = Color.FromArgb(settings.FloatingToolbarButtonColor);
            bButtonTextColor.BackColor = Color.FromArgb(settings.FloatingToolbarButtonTextColor);
            bButtonFont.Tag = new Font(settings.FloatingToolbarFontName, settings.FloatingToolbarFontSize, (FontStyle)settings.FloatingToolbarFontStyle);
            bButtonFont.Text = string.Format("{0}, {1}pt", settings.FloatingToolbarFontName, settings.FloatingToolbarFontSize);
            // Value throws outside Minimum and Maximum, so the stored size is clamped first; a
            // saved width of 5 shows as 20 and is saved as 20 on OK.
            nToolbarWidth.Value = Math.Max(nToolbarWidth.Minimum, Math.Min(nToolbarWidth.Maximum, settings.FloatingToolbarWidth));
            nToolbarHeight.Value = Math.Max(nToolbarHeight.Minimum, Math.Min(nToolbarHeight.Maximum, settings.FloatingToolbarHeight));
            bNightForeground.BackColor = Color.FromArgb(settings.NightModeForeground);
            bNightBackground.BackColor = Color.FromArgb(settings.NightModeBackground);
            bNightLink.BackColor = Color.FromArgb(settings.NightModeLink);

            tabs.SelectedIndex = page;
        }

        private void bOK_Click(object sender, EventArgs e)
        {
            // The foreach cast assumes pGeneral holds only the generated checkboxes; any other
            // control placed there would throw.
            foreach (CheckBox cb in pGeneral.Controls)
            {
                typeof(StorURLSettings).GetField(cb.Tag.ToString()).SetValue(AppSettings, cb.Checked);
            }

            // Rebuilt from scratch, so CustomBrowsers takes the ListView's row order.
            AppSettings.CustomBrowsers.Clear();
            foreach (ListViewItem item in lvBrowsers.Items)
            {
                AppSettings.CustomBrowsers.Add(new CustomBrowser(item.SubItems[0].Text, item.SubItems[1].Text, item.SubItems[2].Text));
            }
            AppSettings.OverrideSystemBrowser = cbOverride.Checked;
            // Replaced even with the checkbox off; a path ending in chrome.exe is named "Google
            // Chrome" and an empty path "Unknown Browser".
            AppSettings.OverrideBrowser = new CustomBrowser(SystemWebBrowsers.BrowserNameFromPath(tbOverridePath.Text), tbOverridePath.Text, tbOverrideArguments.Text);

            Font font = bButtonFont.Tag as Font;
            AppSettings.FloatingToolbarButtonColor = bButtonColor.BackColor.ToArgb();
            AppSettings.FloatingToolbarButtonTextColor = bButtonTextColor.BackColor.ToArgb();
            AppSettings.FloatingToolbarFontName = font.Name;
            AppSettings.FloatingToolbarFontSize = font.Size;
            AppSettings.FloatingToolbarFontStyle = (int)font.Style;
            AppSettings.FloatingToolbarWidth = (int)nToolbarWidth.Value;
            AppSettings.FloatingToolbarHeight = (int)nToolbarHeight.Value;
            AppSettings.NightModeForeground = bNightForeground.BackColor.ToArgb();
            AppSettings.NightModeBackground = bNightBackground.BackColor.ToArgb();
            AppSettings.NightModeLink = bNightLink.BackColor.ToArgb();

            // On a modal form this closes it and makes ShowDialog return OK.
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// When the selection clears, the boxes keep their last text.
        /// </summary>
        private void lvBrowsers_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (lvBrowsers.SelectedItems.Count == 0) { return; }
            ListViewItem item = lvBrowsers.SelectedItems[0];
            tbBrowserName.Text = item.SubItems[0].Text;
            tbBrowserPath.Text = item.SubItems[1].Text;
            tbBrowserArguments.Text = item.SubItems[2].Text;
        }

        /// <summary>
        /// Names are not checked for blanks or repeats.
        /// </summary>
        private void bAddBrowser_Click(object sender, EventArgs e)
        {
            lvBrowsers.Items.Add(new ListViewItem(new string[] { tbBrowserName.Text, tbBrowserPath.Text, tbBrowserArguments.Text }));
        }

        private void bUpdateBrowser_Click(object sender, EventArgs e)
        {
            if (lvBrowsers.SelectedItems.Count == 0) { return; }
            ListViewItem item = lvBrowsers.SelectedItems[0];
            item.SubItems[0].Text = tbBrowserName.Text;
            item.SubItems[1].Text = tbBrowserPath.Text;
            item.SubItems[2].Text = tbBrowserArguments.Text;
        }

        private void bRemoveBrowser_Click(object sender, EventArgs e)
        {
            foreach (ListViewItem item in lvBrowsers.SelectedItems)
            {
                item.Remove();
            }
        }

        /// <summary>
        /// The "..." buttons carry the path box they fill in Tag.
        /// </summary>
        private void bBrowse_Click(object sender, EventArgs e)
        {
            TextBox target = (sender as Button).Tag as TextBox;
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Filter = "Programs (*.exe)|*.exe|All files (*.*)|*.*";
            // The dialog starts on the current file only if it exists; Cancel leaves the box
            // unchanged.
            if (File.Exists(target.Text)) { ofd.FileName = target.Text; }
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                target.Text = ofd.FileName;
            }
        }

        /// <summary>
        /// Shared by the five colour buttons; sender says which one, and the colour waits in its
        /// BackColor until OK.
        /// </summary>
        private void bColor_Click(object sender, EventArgs e)
        {
            ColorDialog cd = new ColorDialog();
            cd.Color = (sender as Button).BackColor;
            if (cd.ShowDialog(this) == DialogResult.OK)
            {
                (sender as Button).BackColor = cd.Color;
            }
        }

        /// <summary>
        /// Cancel keeps the old Font; a pick updates Tag and a caption such as "Segoe UI, 8pt".
        /// </summary>
        private void bButtonFont_Click(object sender, EventArgs e)
        {
            FontDialog fd = new FontDialog();
            fd.Font = bButtonFont.Tag as Font;
            if (fd.ShowDialog(this) == DialogResult.OK)
            {
                bButtonFont.Tag = fd.Font;
                bButtonFont.Text = string.Format("{0}, {1}pt", fd.Font.Name, fd.Font.Size);
            }
        }

        private TableLayoutPanel NewGrid(TabPage page)
        {
            TableLayoutPanel grid = new TableLayoutPanel() { Dock = DockStyle.Top, AutoSize = true, ColumnCount = 3, Padding = new Padding(6) };
            grid.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            grid.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
            grid.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            page.Controls.Add(grid);
            return grid;
        }

        /// <summary>
        /// Always adds three controls, with an empty label standing in for a missing extra, so the
        /// next row's label lands in column 0; it returns control so a call can also set a field.
        /// </summary>
        private T AddRow<T>(TableLayoutPanel grid, string label, T control, Control extra = null) where T : Control
        {
            grid.Controls.Add(new Label() { Text = label, AutoSize = true, Anchor = AnchorStyles.Left });
            control.Dock = DockStyle.Fill;
            grid.Controls.Add(control);
            if (extra != null) { grid.Controls.Add(extra); } else { grid.Controls.Add(new Label() { AutoSize = true }); }
            return control;
        }

        private Button NewButton(string text, EventHandler click)
        {
            Button b = new Button() { Text = text, AutoSize = true };
            b.Click += click;
            return b;
        }

        /// <summary>
        /// Docking starts with the last added control, so each Fill control is added before the
        /// Bottom one next to it and takes what is left: the tabs before the OK bar, the list
        /// before the edit grid. The browse hook loops only over Buttons placed directly in bgrid,
        /// which are the two "..." buttons; Add, Update and Remove sit inside bbuttons and stay
        /// unhooked.
        /// </summary>
        private void InitializeComponent()
        {
            this.tabs = new TabControl() { Dock = DockStyle.Fill };
            TabPage general = new TabPage("General"), browsers = new TabPage("Browsers"), looks = new TabPage("Appearance");
            this.tabs.TabPages.AddRange(new TabPage[] { general, browsers, looks });

            // General
            this.pGeneral = new FlowLayoutPanel() { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, Padding = new Padding(6) };
            general.Controls.Add(this.pGeneral);

            // Browsers: the list fills the page above the edit boxes and the override.
            this.lvBrowsers = new ListView() { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, HideSelection = false };
            this.lvBrowsers.Columns.Add("Name", 120);
            this.lvBrowsers.Columns.Add("Path", 220);
            this.lvBrowsers.Columns.Add("Arguments", 100);
            this.lvBrowsers.SelectedIndexChanged += new EventHandler(this.lvBrowsers_SelectedIndexChanged);
            browsers.Controls.Add(this.lvBrowsers);
            TableLayoutPanel bgrid = NewGrid(browsers);
            bgrid.Dock = DockStyle.Bottom;
            this.tbBrowserName = AddRow(bgrid, "Name:", new TextBox());
            this.tbBrowserPath = new TextBox();
            AddRow(bgrid, "Path:", this.tbBrowserPath, new Button() { Text = "...", Tag = this.tbBrowserPath, AutoSize = true });
            this.tbBrowserArguments = AddRow(bgrid, "Arguments:", new TextBox());
            FlowLayoutPanel bbuttons = new FlowLayoutPanel() { AutoSize = true, Dock = DockStyle.Fill };
            bbuttons.Controls.AddRange(new Control[] { NewButton("&Add", bAddBrowser_Click), NewButton("&Update", bUpdateBrowser_Click), NewButton("&Remove", bRemoveBrowser_Click) });
            AddRow(bgrid, "", bbuttons);
            this.cbOverride = new CheckBox() { Text = "Open links with this browser instead of the system's:", AutoSize = true };
            bgrid.Controls.Add(this.cbOverride);
            bgrid.SetColumnSpan(this.cbOverride, 3);
            this.tbOverridePath = new TextBox();
            AddRow(bgrid, "Path:", this.tbOverridePath, new Button() { Text = "...", Tag = this.tbOverridePath, AutoSize = true });
            this.tbOverrideArguments = AddRow(bgrid, "Arguments:", new TextBox());
            foreach (Button b in bgrid.Controls.OfType<Button>()) { b.Click += new EventHandler(this.bBrowse_Click); }

            // Appearance
            TableLayoutPanel lgrid = NewGrid(looks);
            this.bButtonColor = AddRow(lgrid, "Floating toolbar button colour:", NewButton("", bColor_Click));
            this.bButtonTextColor = AddRow(lgrid, "Floating toolbar text colour:", NewButton("", bColor_Click));
            this.bButtonFont = AddRow(lgrid, "Floating toolbar font:", NewButton("", bButtonFont_Click));
            this.nToolbarWidth = AddRow(lgrid, "Floating toolbar width:", new NumericUpDown() { Minimum = 20, Maximum = 1000 });
            this.nToolbarHeight = AddRow(lgrid, "Floating toolbar height:", new NumericUpDown() { Minimum = 10, Maximum = 500 });
            this.bNightForeground = AddRow(lgrid, "Night mode text colour:", NewButton("", bColor_Click));
            this.bNightBackground = AddRow(lgrid, "Night mode background colour:", NewButton("", bColor_Click));
            this.bNightLink = AddRow(lgrid, "Night mode link colour:", NewButton("", bColor_Click));

            // OK and Cancel
            FlowLayoutPanel buttons = new FlowLayoutPanel() { Dock = DockStyle.Bottom, AutoSize = true, FlowDirection = FlowDirection.RightToLeft };
            this.bCancel = new Button() { Text = "&Cancel", DialogResult = DialogResult.Cancel, AutoSize = true };
            this.bOK = NewButton("&OK", bOK_Click);
            buttons.Controls.AddRange(new Control[] { this.bCancel, this.bOK });

            this.Controls.Add(this.tabs);
            this.Controls.Add(buttons);
            this.AcceptButton = this.bOK;
            this.CancelButton = this.bCancel;
            this.ClientSize = new Size(560, 480);
            this.Font = new Font("Segoe UI", 9F);
            this.MinimizeBox = this.MaximizeBox = false;
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "StorURL Options";
        }
    }
}
