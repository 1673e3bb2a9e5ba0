/*
 * Builds and starts the main bookmark-manager window, which keeps bookmarks and categories in a
 * SQLite database file. The constructor runs startup in a fixed order: detect portable mode, find
 * the profile folder, load settings and the recent-database list, read the command-line arguments,
 * then open or offer to create a database. A background splash screen shows progress during this,
 * fed through a shared status string. Recent databases are stored as XML and rebuilt into a menu
 * each time the list is saved. URLs dropped on the floating toolbar are filed under a root
 * category named "Unsorted Bookmarks" by a background worker.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Net;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Serialization;
using ICSharpCode.SharpZipLib.Zip;
using System.Net.Security;
using HtmlAgilityPack;
using Microsoft.VisualBasic;
using System.Net.NetworkInformation;
using System.Security.Authentication;
using System.Data.SQLite;
using Newtonsoft.Json;
using Microsoft.Win32;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        #region Constants
        /// <summary>
        /// Negative identifiers for the built-in views (search results, all links, starred links),
        /// kept distinct from one another and from the two search-result markers below.
        /// </summary>
        private const int CATEGORY_SEARCH = -900;
        private const int CATEGORY_ALL = -800;
        private const int CATEGORY_STARRED = -700;
        private const int SEARCH_RESULT_BOOKMARK = -99999;
        private const int SEARCH_RESULT_CATEGORY = -99998;
        /// <summary>
        /// Matches the three special root nodes held in searchresults, alllinks and starredlinks;
        /// QuickAdd uses it to insert new root categories just before those three nodes.
        /// </summary>
        private const int Special_Category_Count = 3;
        private const float font_eight = 8;
        /// <summary>
        /// The menu item named font10 is given 9.75 points rather than 10 (see the Tag assignments
        /// at the end of the constructor).
        /// </summary>
        private const float font_ten = 9.75f;
        private const float font_twelve = 12;
        private const float font_fourteen = 14;
        private const float font_sixteen = 16;

        private StorURLSettings AppSettings;
        private RecentDatabases RecentList;
        private FloatingToolbar floatingToolbar;
        /// <summary>
        /// Clipboard and drag-drop format names whose payload FloatingToolbar_DragDrop will read as
        /// a URL; it acts on the first of these formats present in a drop.
        /// </summary>
        public List<string> Allowed_Drop_Formats;
        public bool PortableMode = false;
        public string Salt;
        public string ApplicationPassword;
        public const SslProtocols _Tls12 = SslProtocols.Tls12;
        public const SecurityProtocolType Tls12 = (SecurityProtocolType)_Tls12;
        #endregion

        #region Constructor
        public StorURLForm(string[] args)
        {
            // Designer setup must run first, because every control touched below, such as
            // tbQuickSearch and the menu items, is created there.
            InitializeComponent();

            //Ensure all TLS connections use TLS 1.2.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            //Add event handlers for search entry box
            tbQuickSearch.GotFocus += new EventHandler(tbQuickSearch_GotFocus);
            // These two handlers make the search box show a grey "Quick Search" hint while it is
            // empty and unfocused.
            tbQuickSearch.LostFocus += new EventHandler(tbQuickSearch_LostFocus);

            //Look for portable mode
            CheckIfPortable();

            // The splash runs on its own worker; each ReportStatus call below changes the text it
            // shows.
            ShowSplashScreen();

            // "msSourceUrl" is accepted alongside plain "Text" as a drop format.
            Allowed_Drop_Formats = new List<string>();
            Allowed_Drop_Formats.Add("Text");
            Allowed_Drop_Formats.Add("msSourceUrl");

            // Keys.Add and Keys.Subtract are the numeric keypad plus and minus keys, so a readable
            // display string is set by hand.
            expandAllToolStripMenuItem.ShortcutKeys = Keys.Control | Keys.Add;
            expandAllToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl++";
            contractAllToolStripMenuItem.ShortcutKeys = Keys.Control | Keys.Subtract;
            contractAllToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+-";

            ReportStatus("Setting up handlers...");

            tvMain.NodeMouseClick += new TreeNodeMouseClickEventHandler(tvMain_NodeMouseClick);
            // ProfileFolder has to be known before the settings and recent-list paths are built
            // from it on the next lines.
            ProfileFolder = GetProfileFolder(PortableMode);
            // The toolbar's New split button reuses the drop-down of the File > New menu, so both
            // show the same items.
            tbutNewBookmark.DropDown = newToolStripMenuItem.DropDown;
            SettingsFile = Path.Combine(ProfileFolder, "settings.xml");
            RecentFile = Path.Combine(ProfileFolder, "recent.xml");

            ReportStatus("Loading application settings...");

            // Settings must be loaded before GetDefaultDatabase runs, since that method reads
            // AppSettings.DefaultDatabase.
            LoadSettings();
            LoadRecent();

            if (AppSettings.UpdatesOnStartup)
            {
                ReportStatus("Checking for updates...");
                UpdateChecker.CheckForUpdates(true, true);
            }

            //parse out any arguments
            arguments = new Dictionary<string, string>();
            // The dictionary is created just above so it exists for ParseArguments; afterwards
            // only the "--database" and "--treeview" keys are read from it.
            ParseArguments(args);

            //Get a default database file to open
            string d = GetDefaultDatabase(PortableMode);

            // A database given on the command line wins; otherwise the default from
            // GetDefaultDatabase is filled in, so "--database" is always present from here on.
            if (!arguments.ContainsKey("--database"))
            {
                arguments.Add("--database", d);
            }

            // An existing file is opened directly; a missing one leads to the create prompt below,
            // and if the user answers No, startup continues with no database loaded.
            if (File.Exists(arguments["--database"]))
            {
                ReportStatus("Loading database " + arguments["--database"] + "...");
                LoadDatabase(arguments["--database"]);
            }
            else
            {
                db_file = arguments["--database"];

                if ((db_file.StartsWith(@"\\")) && (!db_file.StartsWith(@"\\\\")))
                {
                    db_file = @"\\" + db_file;
                }

                //Hide the splash screen so we do not risk stepping on the create new database dialog.
                HideSplashScreen();

                // The splash was hidden just before this, and a throwaway TopMost form is used as
                // the owner so the question appears above other windows.
                if (MessageBox.Show(new Form() { TopMost = true }, "No database was defined, and you do not currently have one in the expected location. Would you like to create one?\n\nThe file will be created at " + arguments["--database"], "No database found",
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                {
                    ReportStatus("Creating a new database at " + db_file + "...");

                    // The new file is created first and then opened through the same LoadDatabase
                    // path used for existing files.
                    CreateNewDatabase(db_file);

                    LoadDatabase(db_file);
                }

                // A new splash worker is started so later status messages still have somewhere to
                // appear.
                ShowSplashScreen();
            }

            ReportStatus("Enumerating system browsers...");

            LoadBrowserMenu();

            //Look for --treeview arg
            if (arguments.ContainsKey("--treeview"))
            {
                ReportStatus("Loading the floating tree view...");
                // The menu click handler is called directly, so "--treeview" behaves exactly as if
                // the user picked Floating Treeview.
                floatingTreeviewToolStripMenuItem_Click(floatingTreeviewToolStripMenuItem, new EventArgs());
            }

            HideSplashScreen();
            // The splash is cancelled before the main window is shown and raised.
            Show();
            BringToFront();

            // Shown when the browser override setting is on but no browser has been chosen for it.
            if (AppSettings.OverrideSystemBrowser && AppSettings.OverrideBrowser == null)
            {
                MessageBox.Show(Properties.Resources.SystemBrowserOverrideMessage, "StorURL - System Browser Override Changes", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }

            // Each font-size menu item carries its point size in Tag, so one handler can read the
            // size from whichever item was clicked.
            font8.Tag = font_eight;
            font10.Tag = font_ten;
            font12.Tag = font_twelve;
            font14.Tag = font_fourteen;
            font16.Tag = font_sixteen;
        }
        #endregion

        #region Quick Search Event Handlers
        // Quick Search: Lost Focus Event Handler
        private void tbQuickSearch_LostFocus(object sender, EventArgs e)
        {
            // Restores the grey hint only when the box was left empty; any typed text stays as is.
            if (tbQuickSearch.Text == String.Empty)
            {
                tbQuickSearch.Text = "Quick Search";
                tbQuickSearch.ForeColor = System.Drawing.Color.Silver;
            }
        }

        // Quick Search: GotFocus Event Handler
        private void tbQuickSearch_GotFocus(object sender, EventArgs e)
        {
            // Clears the hint on focus; this compares against the hint text, so a real search for
            // exactly "Quick Search" is also cleared.
            if (tbQuickSearch.Text == "Quick Search")
            {
                tbQuickSearch.Text = "";
                tbQuickSearch.ForeColor = System.Drawing.SystemColors.WindowText;
            }
        }
        #endregion

        #region Private Properties
        private string ProfileFolder = "";
        private string SettingsFile = "";
        private string RecentFile = "";
        private BackgroundWorker SplashWorker;
        private string splash_status;
        private ContextMenuStrip floatToolbarMenu;
        /// <summary>
        /// Set whenever data is changed so that closing can tell whether anything needs saving.
        /// </summary>
        private bool SomethingChanged;
        private Dictionary<string, string> arguments;
        private string db_file = "";
        private bool db_loaded = false;
        private SQLiteConnection connection;
        /// <summary>
        /// Root nodes for the three built-in views; they sit last in tvMain, which is what
        /// Special_Category_Count relies on.
        /// </summary>
        private TreeNode searchresults;
        private TreeNode alllinks;
        private TreeNode starredlinks;
        private ToolStripMenuItem TrayMenuBookmarks;
        private bool confirmDelete = false;
        private List<Bookmark> clipboard;
        private bool startup = true;
        /// <summary>
        /// Search options: title, URL, description and tags are searched by default,
        /// case-insensitively, with categories included.
        /// </summary>
        private bool searchTitle = true;
        private bool searchURL = true;
        private bool searchDesc = true;
        private bool searchTags = true;
        private bool searchCase = false;
        private bool includeCats = true;
        private string searchQuery = "";
        /// <summary>
        /// -1 means the list is not sorted by any column.
        /// </summary>
        private int sortColumn = -1;
        private int scanThreadCount;
        private BackgroundWorker scanWorker;
        private HelpBrowser help;
        private bool nightMode = false;
        private FloatingTreeview ftv = null;
        private bool dontrenderinfopanel = false;
        #endregion

        #region Form Controls
        private IContainer components;
        private SplitContainer splitContainer1;
        private TreeView tvMain;
        private SplitContainer splitContainer2;
        private ListView lvMain;
        private MenuStrip menuStrip1;
        private ToolStripMenuItem fileToolStripMenuItem;
        private ToolStripMenuItem editToolStripMenuItem;
        private ToolStripMenuItem viewToolStripMenuItem;
        private ToolStripMenuItem toolsToolStripMenuItem;
        private ToolStripMenuItem helpToolStripMenuItem;
        private ToolStripMenuItem newToolStripMenuItem;
        private ToolStripMenuItem newBookmarkToolStripMenuItem;
        private ToolStripMenuItem newCategoryToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem1;
        private ToolStripMenuItem newDatabaseToolStripMenuItem;
        private ColumnHeader columnHeader1;
        private ColumnHeader columnHeader2;
        private ToolStripSeparator toolStripMenuItem2;
        private ToolStripMenuItem newRootCategoryToolStripMenuItem;
        private ToolStripMenuItem openDatabaseToolStripMenuItem;
        private ToolStripMenuItem closeDatabaseToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem3;
        private ToolStripMenuItem importToolStripMenuItem;
        private ToolStripMenuItem exportToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem4;
        private ToolStripMenuItem generateHTMLToolStripMenuItem;
        private ToolStripMenuItem htmlSelectedCategoryToolStripMenuItem;
        private ToolStripMenuItem htmlEntireDatabaseToolStripMenuItem;
        private ToolStripMenuItem backupDatabaseToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem5;
        private ToolStripMenuItem exitToolStripMenuItem;
        private Label lSiteTitle;
        private Label lSiteDescription;
        private Label label1;
        private Button bEditSite;
        private ToolStripMenuItem editPropertiesToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem6;
        private ToolStripMenuItem deleteToolStripMenuItem;
        private ToolStripMenuItem copyToolStripMenuItem;
        private ToolStripMenuItem pasteToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem8;
        private ToolStripMenuItem renameCategoryToolStripMenuItem;
        private ToolStripMenuItem deleteCategoryToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem7;
        private ToolStripMenuItem findToolStripMenuItem;
        private ContextMenuStrip tvMainRCMenu;
        private ToolStripMenuItem renameCategoryToolStripMenuItem1;
        private ToolStripMenuItem deleteCategoryToolStripMenuItem1;
        private ToolStripMenuItem newCategoryToolStripMenuItem1;
        private ToolStripMenuItem newBookmarkToolStripMenuItem1;
        private Panel pSiteInfo;
        private TableLayoutPanel tableLayoutPanel1;
        private Label label2;
        private Label label3;
        private Label label4;
        private ImageList ilSmallIcons;
        private Label label5;
        private Label lSiteCategory;
        private ToolStripSeparator toolStripMenuItem9;
        private ContextMenuStrip browserMenu;
        private ColumnHeader columnHeader3;
        private ToolStripMenuItem verifyURLToolStripMenuItem;
        private ToolStripMenuItem scanSelectedSiteToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem10;
        private ToolStripMenuItem scanEntireCategoryToolStripMenuItem;
        private ToolStripMenuItem scanEntireDatabaseToolStripMenuItem;
        private Label label6;
        private Label lSiteStatus;
        private ToolStripMenuItem importChromeBookmarkFileToolStripMenuItem;
        private ToolStripMenuItem exportCategoryToolStripMenuItem;
        private ToolStripMenuItem exportDatabaseToolStripMenuItem;
        private ContextMenuStrip lvMainRCMenu;
        private ToolStripMenuItem editPropertiesToolStripMenuItem1;
        private ToolStripSeparator toolStripMenuItem11;
        private ToolStripMenuItem copyToolStripMenuItem1;
        private ToolStripMenuItem deleteToolStripMenuItem1;
        private ToolStripSeparator toolStripMenuItem12;
        private ToolStripMenuItem optionsToolStripMenuItem;
        private ToolStripMenuItem alwaysOnTopToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem13;
        private ToolStripMenuItem expandAllToolStripMenuItem;
        private ToolStripMenuItem contractAllToolStripMenuItem;
        private StatusStrip statusStrip1;
        private ToolStripStatusLabel lStatusText;
        private ToolStripProgressBar pbScanStatus;
        private ToolStripStatusLabel toolStripStatusLabel1;
        private ToolStripMenuItem pasteToolStripMenuItem1;
        private ToolStripSeparator toolStripMenuItem14;
        private ToolStripSeparator toolStripMenuItem15;
        private ToolStripMenuItem stylesheetToolStripMenuItem;
        private ContextMenuStrip searchRCMenu;
        private ToolStripMenuItem clearResultsToolStripMenuItem;
        private NotifyIcon trayIcon;
        private ContextMenuStrip trayRCMenu;
        private ToolStripMenuItem showStorURLToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem16;
        private ToolStripMenuItem closeStorURLToolStripMenuItem;
        private ToolStripMenuItem promoteCategoryToolStripMenuItem;
        private ToolStripMenuItem scanToolStripMenuItem;
        private ToolStripMenuItem openInBrowserToolStripMenuItem;
        private ToolStripMenuItem operaBookmarkFileToolStripMenuItem;
        private ToolStripMenuItem importIEFavoritesToolStripMenuItem;
        private ToolStripMenuItem promoteCategoryToolStripMenuItem1;
        private ToolStripMenuItem verifyEntireCategoryToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem17;
        private Panel pSearchDetails;
        private Label lSearchQuery;
        private Label label7;
        private ToolStripDropDownButton bCancelScan;
        private ToolStripMenuItem viewHelpToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem18;
        private ToolStripMenuItem checkForUpdatesToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem19;
        private ToolStripMenuItem aboutToolStripMenuItem;
        private ToolStripMenuItem floatingToolbarToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem20;
        private ContextMenuStrip lvMainEmptyRCMenu;
        private ToolStripMenuItem newBookmarkToolStripMenuItem2;
        private ToolStripMenuItem firefoxToolStripMenuItem;
        private ToolStripMenuItem importFirefoxPlacesFileToolStripMenuItem;
        private ToolStripMenuItem firefoxJSONFileToolStripMenuItem;
        private ToolStripMenuItem importStorURLOnlineToolStripMenuItem;
        private ToolStripMenuItem importStorURLOnlineSupplyCredentialsToolStripMenuItem;
        private ToolStripMenuItem importStorURLOnlineExportedFileToolStripMenuItem;
        private ToolStripMenuItem previousStorURLDatabaseToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem21;
        private ToolStripMenuItem importPrevStorURL1;
        private ToolStripMenuItem importPrevStorURL25;
        private ToolStripMenuItem recentToolStripMenuItem;
        private ToolStripMenuItem pasteToolStripMenuItem2;
        private ToolStripSeparator toolStripMenuItem22;
        private ToolStripMenuItem copyURLToolStripMenuItem;
        private ToolStripStatusLabel lItemCount;
        private ToolStripMenuItem databaseEditorToolStripMenuItem;
        private SiteURL lSiteURL;
        private ToolStripMenuItem optionsToolStripMenuItem1;
        private ToolStrip mainToolbar;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton tbutEdit;
        private ToolStripButton tbutCopy;
        private ToolStripButton tbutPaste;
        private ToolStripButton tbutDelete;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripButton tbutVerify;
        private ToolStripButton tbutFind;
        private ToolStripButton tbutOpen;
        private ToolStripMenuItem starSiteToolStripMenuItem;
        private Label lStarred;
        private ToolTip tt;
        private ToolStripMenuItem setDatabasePasswordToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem23;
        private ToolStripMenuItem getSiteIconsToolStripMenuItem;
        private ImageList tvSmallIcons;
        private ToolStripSeparator toolStripSeparator3;
        private ToolStripButton bOptions;
        private ToolStripMenuItem nightModeToolStripMenuItem;
        private ToolStripButton tbutNightMode;
        private ToolStripSeparator toolStripMenuItem24;
        private ToolStripMenuItem netscapeBookmarksFileToolStripMenuItem;
        private Label label8;
        private Label lSiteTags;
        private ToolStripSplitButton tbutNewBookmark;
        private ToolStripMenuItem floatingTreeviewToolStripMenuItem;
        private ToolStripMenuItem resetWindowToolStripMenuItem;
        private ToolStripMenuItem findDuplicatesToolStripMenuItem;
        private Panel pSiteInformation;
        private ToolStripMenuItem toggleInformationPaneToolStripMenuItem;
        private ToolStripMenuItem selectAllToolStripMenuItem;
        private ToolStripMenuItem selectAllToolStripMenuItem1;
        private ToolStripTextBox tbQuickSearch;
        private ToolStripMenuItem getSelectedSitesIconsToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem25;
        private ToolStripMenuItem getSiteIconsEntireCategoryToolStripMenuItem;
        private ToolStripMenuItem getSiteIconsEntireDatabaseToolStripMenuItem;
        private ToolStripMenuItem fontSizeToolStripMenuItem;
        private ToolStripMenuItem font8;
        private ToolStripMenuItem font10;
        private ToolStripMenuItem font12;
        private ToolStripMenuItem font14;
        private ToolStripMenuItem font16;
        private ToolStripComboBox tbFontSize;
        private ToolStripMenuItem autofillSiteDetailsToolStripMenuItem;
        private ToolStripMenuItem autoFillSelectedSitesToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem26;
        private ToolStripMenuItem autoFillEntireCategoryToolStripMenuItem;
        private ToolStripMenuItem autofillToolStripMenuItem;
        private ColumnHeader columnHeader4;
        private ColumnHeader columnHeader5;
        private Label label9;
        private Label lSiteCredentials;
        private ToolStripMenuItem setAsDefaultDatabaseToolStripMenuItem;
        private ToolStripMenuItem importEdgeFavoritesToolStripMenuItem;
        private ToolStripMenuItem toStorURLXMLToolStripMenuItem;
        private ToolStripMenuItem importStorURL3;
        private ToolStripSeparator toolStripMenuItem27;
        private ColumnHeader columnHeader6;
        private ColumnHeader columnHeader7;
        #endregion

        #region Checking Portable Mode
        /// <summary>
        /// Portable mode is switched on just by a file named "portable" next to the executable; its
        /// contents are never read.
        /// </summary>
        private void CheckIfPortable()
        {
            if (File.Exists(Path.Combine(Application.StartupPath, "portable")))
            {
                PortableMode = true;
                this.Text = "StorURL - Portable Mode";
            }
        }
        #endregion

        #region Determine Profile Folder Path
        /// <summary>
        /// Returns the folder holding settings.xml and recent.xml, creating it if absent: a
        /// "profile" folder beside the executable in portable mode, otherwise a folder under the
        /// user's roaming application data.
        /// </summary>
        private string GetProfileFolder(bool portable)
        {
            string path = "";

            if (portable)
            {
                path = Path.Combine(Application.StartupPath, "profile");
            }
            else
            {
                path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),@"LantaVia Software\StorURL");
            }

            if (!Directory.Exists(path))
            {
                // Directory.CreateDirectory also creates any missing parent folders along the
                // path.
                Directory.CreateDirectory(path);
            }

            return path;
        }
        #endregion

        #region Get Default Database Filename
        /// <summary>
        /// Returns the database to open when none is given on the command line.
        /// </summary>
        private string GetDefaultDatabase(bool portable)
        {
            string path = "";

            // The configured default is used only if it is non-empty and the file still exists;
            // otherwise the fallback path is returned even if no file is there yet, which leads
            // the constructor into the create prompt.
            if ((AppSettings.DefaultDatabase != string.Empty) && (File.Exists(AppSettings.DefaultDatabase)))
            {
                return AppSettings.DefaultDatabase;
            }
            else
            {
                if (portable)
                {
                    path = Path.Combine(ProfileFolder, "storurl.sudb");
                }
                else
                {
                    // Outside portable mode the fallback is "<Windows user name>.sudb" in the
                    // user's Documents folder.
                    path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Environment.UserName + ".sudb");
                }
            }
            return path;
        }
        #endregion

        #region Recent Databases
        /// <summary>
        /// Reads the recent-database list from XML and rebuilds the Recent menu from it; menu items
        /// are added only for files that still exist.
        /// </summary>
        private void LoadRecent()
        {
            // A fresh empty list is set up first so that, when no file exists, SaveRecent below
            // writes an empty list.
            RecentList = new RecentDatabases();

            if (File.Exists(RecentFile))
            {
                recentToolStripMenuItem.DropDownItems.Clear();

                // The serializer works on the runtime type of RecentList, the same way SaveRecent
                // writes it, so the two stay in step.
                XmlSerializer serializer = new XmlSerializer(RecentList.GetType());

                StreamReader sr = new StreamReader(RecentFile);

                RecentList = (RecentDatabases)serializer.Deserialize(sr);
                sr.Close();
                sr.Dispose();

                bool found = false;
                bool removed = false;
                // Each entry whose file exists becomes a menu item carrying its full path in Tag;
                // entries for missing files are dropped from the list.
                for (int i = 0; i < RecentList.RecentList.Count; i++)
                {
                    string recentDB = RecentList.RecentList[i];

                    if (File.Exists(recentDB))
                    {
                        ToolStripMenuItem item = new ToolStripMenuItem();
                        item.Text = Path.GetFileName(recentDB);
                        item.Tag = recentDB;
                        item.Click += new EventHandler(RecentItem_Click);
                        recentToolStripMenuItem.DropDownItems.Add(item);
                        found = true;
                    }
                    else
                    {
                        RecentList.RecentList.Remove(recentDB);
                        removed = true;
                    }
                }

                // "Clear List" and its separator are only added when at least one existing
                // database was listed.
                if (found)
                {
                    recentToolStripMenuItem.DropDownItems.Add(new ToolStripSeparator());

                    ToolStripMenuItem clear = new ToolStripMenuItem();
                    clear.Text = "Clear List";
                    clear.Image = Properties.Resources.delete16;
                    clear.Click += new EventHandler(clearRecent_Click);
                    recentToolStripMenuItem.DropDownItems.Add(clear);
                }

                // Only rewrites the file when entries were dropped, so the pruned list is
                // persisted.
                if (removed)
                {
                    SaveRecent();
                }
            }
            else
            {
                // With no recent file yet, an empty list is written; SaveRecent then calls
                // LoadRecent again, which now finds the file and builds the menu.
                SaveRecent();
            }
        }

        private void clearRecent_Click(object sender, EventArgs e)
        {
            // Clearing goes through SaveRecent, which writes the emptied list and rebuilds the
            // menu through LoadRecent.
            RecentList.Clear();
            SaveRecent();
        }

        private void RecentItem_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem item = (sender as ToolStripMenuItem);
            // Tag holds the full database path stored when LoadRecent built this item.
            string newDB = item.Tag.ToString();
            LoadDatabase(newDB);
        }

        /// <summary>
        /// Writes the list to recent.xml and then calls LoadRecent, so every save also refreshes
        /// the Recent menu and re-checks that the listed files exist.
        /// </summary>
        private void SaveRecent()
        {
            XmlSerializer serializer = new XmlSerializer(RecentList.GetType());
            TextWriter tw = new StreamWriter(RecentFile);
            serializer.Serialize(tw, RecentList);
            tw.Close();
            tw.Dispose();
            LoadRecent();
        }
        #endregion

        #region Report Status
        private void ReportStatus(string status)
        {
            // Only the latest status is kept in splash_status; the splash loop reads it about
            // every 20 ms, so a message replaced within that window may never be drawn.
            Thread.Sleep(1);
            splash_status = status;
        }
        #endregion

        #region Splash Screen Handling
        private void ShowSplashScreen()
        {
            // A new worker is made on each call; HideSplashScreen cancels only the one most
            // recently stored in SplashWorker.
            SplashWorker = new BackgroundWorker();
            SplashWorker.WorkerSupportsCancellation = true;
            SplashWorker.DoWork += new DoWorkEventHandler(SplashWorker_DoWork);

            SplashWorker.RunWorkerAsync();
        }

        private void HideSplashScreen()
        {
            if (SplashWorker != null)
            {
                // Only requests cancellation; the splash closes when its loop next checks
                // CancellationPending.
                SplashWorker.CancelAsync();
            }
        }

        /// <summary>
        /// Shows the splash on the worker thread and keeps it updated with splash_status until
        /// cancellation is requested, then closes and disposes it.
        /// </summary>
        private void SplashWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            SplashScreen splash = new SplashScreen();
            BackgroundWorker worker = sender as BackgroundWorker;

            splash.Show();
            // Polls roughly every 20 ms, pumping messages so the splash stays responsive while the
            // main thread keeps starting up.
            while (!worker.CancellationPending)
            {
                Thread.Sleep(20);

                //Process the message queue to see if our cancellation pending.
                Application.DoEvents();

                splash.UpdateLoadingText(splash_status);
                splash.UpdateLoadingText(splash_status);
            }
            splash.Close();
            splash.Dispose();
        }
        #endregion

        #region Load Floating Toolbar
        /// <summary>
        /// Builds the floating toolbar only once; later calls leave the existing instance and its
        /// handlers untouched.
        /// </summary>
        private void LoadFloatingToolbar()
        {
            if (floatingToolbar == null)
            {
                floatingToolbar = new FloatingToolbar();

                floatingToolbar.Location = AppSettings.FloatingToolbarLocation;
                floatingToolbar.Width = AppSettings.FloatingToolbarWidth;
                floatingToolbar.Height = AppSettings.FloatingToolbarHeight;
                // Colours are stored in settings as ARGB integers and turned back into colours
                // here.
                floatingToolbar.ButtonColor = Color.FromArgb(AppSettings.FloatingToolbarButtonColor);
                floatingToolbar.ButtonTextColor = Color.FromArgb(AppSettings.FloatingToolbarButtonTextColor);
                floatingToolbar.LocationChanged += new EventHandler(floatingToolbar_LocationChanged);
                floatingToolbar.InnerButtonClick += new FloatingToolbar.ButtonClickHandler(floatingToolbar_InnerButtonClick);

                floatingToolbar.DragEnter += new DragEventHandler(FloatingToolbar_DragEnter);
                floatingToolbar.DragDrop += new DragEventHandler(FloatingToolbar_DragDrop);

                // Drops on the toolbar's inner buttons go to the same handlers as drops on the
                // toolbar body.
                floatingToolbar.InnerButtonDragEnter += new DragEventHandler(FloatingToolbar_DragEnter);
                floatingToolbar.InnerButtonDragDrop += new DragEventHandler(FloatingToolbar_DragDrop);

                // This context menu is handed to the toolbar as its bookmark menu.
                floatToolbarMenu = new ContextMenuStrip();

                floatingToolbar.BookmarkMenu = floatToolbarMenu;
            }
        }

        private void FloatingToolbar_DragDrop(object sender, DragEventArgs e)
        {
            // Formats are checked in the order the drop data lists them; the first one in
            // Allowed_Drop_Formats is used.
            foreach (string format in e.Data.GetFormats())
            {
                if (Allowed_Drop_Formats.Contains(format))
                {
                    string dropurl = e.Data.GetData(format).ToString();
                    
                    // The prefix test covers both http and https; dropped text without it is
                    // ignored.
                    if (dropurl.StartsWith("http"))
                    {
                        QuickAdd(dropurl);
                    }

                    // After the first allowed format the loop stops, whether or not a bookmark was
                    // added.
                    e.Effect = DragDropEffects.None;
                    break;
                }
            }
        }

        /// <summary>
        /// Files dropped text under the root category "Unsorted Bookmarks", creating that category
        /// and its tree node if needed, and then hands the text to a background worker together
        /// with the category id.
        /// </summary>
        private void QuickAdd(string droptext)
        {
            long unsortedID = 0;

            // Looks only at root categories (parent 0) with exactly this name; an identically
            // named subcategory does not count.
            SQLiteCommand query = new SQLiteCommand("select id from categories where name='Unsorted Bookmarks' and parent = 0", connection);

            object result = query.ExecuteScalar();
            if (result != null)
            {
                // ExecuteScalar returns the id as a boxed long for this integer column, hence the
                // direct cast.
                unsortedID = (long)result;
            }
            else
            {                
                SQLiteCommand insert = new SQLiteCommand("insert into categories (name, parent) values ('Unsorted Bookmarks',0)", connection);
                insert.ExecuteNonQuery();
                // LastInsertRowId gives the id of the row just inserted on this connection.
                unsortedID = connection.LastInsertRowId;
                
                TreeNode unsorted = new TreeNode();
                unsorted.Text = "Unsorted Bookmarks";
                unsorted.Tag = unsortedID;
                unsorted.ContextMenuStrip = tvMainRCMenu;
                // Inserting at Count - 3 places the new category before the three built-in views,
                // which stay at the bottom. For example, with 5 root nodes it goes in at index 2.
                tvMain.Nodes.Insert(tvMain.Nodes.Count-Special_Category_Count, unsorted);

                SomethingChanged = true;
            }

            //Kick off a worker to add all of the URLs.
            BackgroundWorker worker = new BackgroundWorker();
            worker.DoWork += new DoWorkEventHandler(quickaddworker_DoWork);
            worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(quickaddworker_RunWorkerCompleted);
            // The category id and the dropped text travel to the worker together as its argument.
            worker.RunWorkerAsync(new QuickAddParameters(unsortedID, droptext));
        }

        /// <summary>
        /// Runs once the quick-add worker is done; it marks the database as changed and refreshes
        /// the floating tree view so the new bookmarks appear there.
        /// </summary>
        private void quickaddworker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
            //Make sure we do not need to save anything before closing.
			SomethingChanged = true;
			
            //Refresh the tree view, in case we are using it.
            UpdateFloatingTreeview();
		}
        #endregion
    }
}
