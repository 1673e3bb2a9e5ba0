/*
 * Starts a Windows Forms bookmark application after checking the registry for a runtime install,
 * and holds the helpers it shares: browser launching, system-browser discovery, serializable
 * settings and browser records, a CSS editor form and small controls. Main runs DependencyCheck,
 * then either starts the main form through Launch or asks the user what to do. Every LaunchBrowser
 * overload opens only URLs that start with http or ftp; the settings overload may swap in the
 * override browser first. SystemWebBrowsers reads browser names and executable paths from the
 * machine and user registry hives and returns them as a name-to-path map or as CustomBrowser data.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Text.RegularExpressions;
using System.Xml.Serialization;
using System.Net;

using Microsoft.Win32;

namespace StorURL
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            // DependencyCheck only looks for installer product keys in the registry; a false
            // result stops the launch only if the user picks No.
            bool continueon = DependencyCheck();
            if (!continueon)
            {
                // Yes opens the download page and then exits without launching, because only
                // Cancel falls through to Launch; No exits at once. Closing the box with its close
                // button counts as Cancel.
                DialogResult yn = MessageBox.Show("You are missing the Visual C++ Runtimes required for this application to run properly. Would you like to open a browser to the download page at this time?\n\nIf you know for sure that you do have the runtime and want to continue loading, hit Cancel.", "Missing runtime", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning);
                if (yn == System.Windows.Forms.DialogResult.Yes)
                {
                    Process.Start("https://www.microsoft.com/en-us/download/details.aspx?id=26347");
                }
                if (yn == System.Windows.Forms.DialogResult.No)
                {
                    return;
                }
                if (yn == System.Windows.Forms.DialogResult.Cancel)
                {
                    Launch(args);
                }
            }
            else
            {
                Launch(args);
            }
        }

        /// <summary>
        /// Visual style and text rendering defaults must be set before the first window is created,
        /// or SetCompatibleTextRenderingDefault throws. Run blocks until the main form closes, and
        /// the command-line args pass straight to it.
        /// </summary>
        private static void Launch(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new StorURLForm(args));
        }

        /// <summary>
        /// Returns true when either of two fixed installer product subkeys exists under
        /// HKEY_LOCAL_MACHINE; the keys' contents are not read, and each opened key is only tested
        /// for null.
        /// </summary>
        private static bool DependencyCheck()
        {
            RegistryKey rk = Registry.LocalMachine;

            RegistryKey sk1 = rk.OpenSubKey("Software\\Classes\\Installer\\Products\\1af2a8da7e60d0b429d7e6453b3d0182");
            if (sk1 != null)
            {
                //we found it on the 64-bit system as a product key
                return true;
            }
            else
            {
                sk1 = rk.OpenSubKey("SOFTWARE\\Classes\\Installer\\Products\\c1c4f01781cc94c4c8fb1542c0981a2a");
                if (sk1 != null)
                {
                    //we found it on the 32-bit system as a product key
                    return true;
                }
            }
            return false;
        }
    }

    /// <summary>
    /// Stateless helpers for launching URLs, scaling fonts and images, and parsing numbers and
    /// timestamps.
    /// </summary>
    public static class StorURLFunctions
    {
        /// <summary>
        /// Opens the bookmark only when its URL starts with "http" or "ftp", a case-sensitive
        /// prefix test that also admits https and ftps; anything else returns false without
        /// starting a process. With a DefaultBrowser set, that executable gets BrowserParameters, a
        /// space and the URL as arguments, e.g. parameters "-new-window" and URL u give
        /// "-new-window u"; null parameters leave a leading space. Otherwise the URL goes to the
        /// shell, which opens the system handler.
        /// </summary>
        public static bool LaunchBrowser(Bookmark bm)
        {
            if (bm.URL.StartsWith("http") || bm.URL.StartsWith("ftp"))
            {
                if (bm.DefaultBrowser != null && bm.DefaultBrowser != String.Empty)
                {
                    ProcessStartInfo psi = new ProcessStartInfo();
                    psi.FileName = bm.DefaultBrowser;
                    psi.Arguments = string.Format("{0} {1}", bm.BrowserParameters, bm.URL);
                    System.Windows.Forms.Clipboard.SetText(string.Format("{0} {1}", psi.FileName, psi.Arguments));
                    Process.Start(psi);
                }
                else
                {
                    Process.Start(bm.URL);
                }
                return true;
            }
            return false;
        }

        /// <summary>
        /// A true use_custom defers to LaunchBrowser(bm), custom browser included; false ignores
        /// DefaultBrowser and always uses the shell association, with the same prefix test.
        /// </summary>
        public static bool LaunchBrowser(Bookmark bm, bool use_custom)
        {
            if (use_custom)
            {
                return LaunchBrowser(bm);
            }
            else
            {
                if (bm.URL.StartsWith("http") || bm.URL.StartsWith("ftp"))
                {
                    Process.Start(bm.URL);
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// The override browser wins only when the override flag is on, its Path names an existing
        /// file and the bookmark's DefaultBrowser is exactly the empty string; a null
        /// DefaultBrowser fails that test and goes to LaunchBrowser(bm), which then uses the shell.
        /// The return value reflects only the prefix test, not whether a process started.
        /// </summary>
        public static bool LaunchBrowser(Bookmark bm, StorURLSettings settings)
        {
            if (bm.URL.StartsWith("http") || bm.URL.StartsWith("ftp"))
            {
                if (settings.OverrideSystemBrowser && File.Exists(settings.OverrideBrowser.Path) && bm.DefaultBrowser == string.Empty)
                {
                    ProcessStartInfo psi = new ProcessStartInfo();
                    psi.FileName = settings.OverrideBrowser.Path;
                    psi.Arguments = string.Format("{0} {1}", settings.OverrideBrowser.Arguments, bm.URL);
                    Process.Start(psi);
                }
                else
                {
                    LaunchBrowser(bm);
                }
                return true;
            }
            return false;
        }

        /// <summary>
        /// Wraps a bare URL in a new Bookmark so the same prefix test and launch rules apply; other
        /// Bookmark fields keep whatever defaults Bookmark gives them.
        /// </summary>
        public static bool LaunchBrowser(string url)
        {
            Bookmark bm = new Bookmark();
            bm.URL = url;
            
            return LaunchBrowser(bm);
        }

        public static bool LaunchBrowser(string url, StorURLSettings settings)
        {
            Bookmark bm = new Bookmark();
            bm.URL = url;

            return LaunchBrowser(bm, settings);
        }

        /// <summary>
        /// Walks the control tree depth first and gives every descendant a new Font of the same
        /// family and style at the new size; the parent's own font is left unchanged.
        /// </summary>
        public static void RecursiveFontSize(Control parent, float newfontsize)
        {
            foreach (Control c in parent.Controls)
            {
                c.Font = new Font(c.Font.FontFamily, newfontsize, c.Font.Style);
                RecursiveFontSize(c, newfontsize);
            }
        }

        /// <summary>
        /// Uses double.TryParse with the current culture, so decimal and group separators follow
        /// the user's locale.
        /// </summary>
        public static bool IsNumeric(string input)
        {
            double dummy;
            return double.TryParse(input, out dummy);
        }

        /// <summary>
        /// Integer division truncates the microseconds to whole milliseconds first, e.g. 1,500,999
        /// adds 1,500 ms to epoch_start. The result keeps epoch_start's Kind and is not converted
        /// to local time.
        /// </summary>
        public static DateTime TimestampConvert(DateTime epoch_start, long microseconds)
        {
            return epoch_start.AddMilliseconds(microseconds / 1000);
        }

        /// <summary>
        /// Accepts any object whose ToString parses as a long. A null, unparsable, zero or negative
        /// value yields the current local time; positive values are truncated to milliseconds like
        /// the long overload and then converted with ToLocalTime.
        /// </summary>
        public static DateTime TimestampConvert(DateTime epoch_start, object microseconds)
        {
            if (microseconds != null)
            {
                long temp;
                long.TryParse(microseconds.ToString(), out temp);
                if (temp > 0)
                {
                    return (epoch_start.AddMilliseconds(temp/1000).ToLocalTime());
                }
            }
            return DateTime.Now;
        }

        /// <summary>
        /// Draws the whole source into a width-by-height bitmap, so the aspect ratio is not
        /// preserved. The caller owns the returned bitmap and must dispose it.
        /// </summary>
        public static Bitmap ResizeImage(Image image, int width, int height)
        {
            var destRect = new Rectangle(0, 0, width, height);
            var destImage = new Bitmap(width, height);

            // Copying the source DPI keeps the new bitmap's physical-size reporting consistent
            // with the original.
            destImage.SetResolution(image.HorizontalResolution, image.VerticalResolution);

            using (var graphics = System.Drawing.Graphics.FromImage(destImage))
            {
                graphics.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy;
                graphics.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality;
                graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
                graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
                graphics.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality;

                using (var wrapMode = new System.Drawing.Imaging.ImageAttributes())
                {
                    // TileFlipXY mirrors pixels past the source edges, so bicubic sampling near
                    // the border does not blend in transparent or dark pixels and leave a faint
                    // frame.
                    wrapMode.SetWrapMode(System.Drawing.Drawing2D.WrapMode.TileFlipXY);
                    graphics.DrawImage(image, destRect, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, wrapMode);
                }
            }

            return destImage;
        }
    }

    /// <summary>
    /// Settings record with public fields and a parameterless constructor, the shape XmlSerializer
    /// needs to save and restore it. Colors are held as ARGB integers and the font style as an int
    /// of FontStyle flags; convert them back with Color.FromArgb and a cast to FontStyle.
    /// </summary>
    [Serializable]
    public class StorURLSettings
    {
        public bool TopMost;
        public bool MinimizeToTray;
        public bool HideOnStartup;
        public bool UpdatesOnStartup;
        public bool FocusSearchOnStartup;
        public bool HideInformationPane;

        public bool ShowFloatingToolbar;
        public Point FloatingToolbarLocation;
        public int FloatingToolbarButtonColor;
        public int FloatingToolbarButtonTextColor;
        public string FloatingToolbarFontName;
        public float FloatingToolbarFontSize;
        public int FloatingToolbarFontStyle;
        public int FloatingToolbarWidth;
        public int FloatingToolbarHeight;
        public Point FloatingTreeviewLocation;
        public int FloatingTreeviewWidth;
        public int FloatingTreeviewHeight;

        public bool NightModeEnabled;
        public int NightModeForeground;
        public int NightModeBackground;
        public int NightModeLink;

        public bool ShowApplicationToolbar;
        public bool RememberWindowSizeLocation;
        public int WindowLeft;
        public int WindowTop;
        public int WindowWidth;
        public int WindowHeight;
        public int CategoryWidth;
        public int InfoHeight;
        public int PropertiesWindowWidth;
        public int PropertiesWindowHeight;
        /// <summary>
        /// Comma-separated lists of column display indices and column widths in pixels.
        /// </summary>
        public string ColumnOrder;
        public string ColumnSizes;

        public string ChromeImportPath;
        public string FirefoxImportPath;
        public string OperaImportPath;
        public string BackupPath;
        public bool DoubleClickMode;
        public bool FollowRedirects;

        public float FontSize = 9.75f;

        //"manually" added browsers
        public List<CustomBrowser> CustomBrowsers;

        /// <summary>
        /// LaunchBrowser(bm, settings) reads this flag together with OverrideBrowser.Path and
        /// OverrideBrowser.Arguments; the constructor leaves OverrideBrowser null.
        /// </summary>
        public bool OverrideSystemBrowser;
        public string OverrideSystemBrowserPath;
        public string OverrideSystemBrowserArguments;
        public CustomBrowser OverrideBrowser;

        public string DefaultDatabase;
        public bool CheckDuplicateOnAdd;

        /// <summary>
        /// Defaults for a fresh settings object; fields not assigned here keep their type defaults
        /// (false, 0, null). A deserialized file that lacks a field keeps the value set here,
        /// because the serializer calls this constructor before filling fields.
        /// </summary>
        public StorURLSettings()
        {
            CustomBrowsers = new List<CustomBrowser>();
            DoubleClickMode = true;
            FollowRedirects = true;
            MinimizeToTray = false;
            TopMost = false;

            //floating toolbar stuff
            ShowFloatingToolbar = false;
            FloatingToolbarLocation = Point.Empty;
            FloatingToolbarButtonColor = Color.FromArgb(0, 0, 180).ToArgb();
            FloatingToolbarButtonTextColor = Color.FromArgb(230, 230, 230).ToArgb();
            FloatingToolbarFontName = "Segoe UI";
            FloatingToolbarFontSize = 8.0f;
            FloatingToolbarFontStyle = (int)FontStyle.Bold;
            FloatingToolbarWidth = 75;
            FloatingToolbarHeight = 22;

            //night mode stuff
            NightModeBackground = Color.FromArgb(48, 48, 48).ToArgb();
            NightModeForeground = Color.White.ToArgb();
            NightModeLink = Color.DodgerBlue.ToArgb();

            ColumnOrder = "0,1,2,3,4,5";
            ColumnSizes = "215,245,100,115,120";
            FontSize = 9.75f;
        }
    }

    /// <summary>
    /// The parameterless constructor lets serialization create the object and fill Name, Path and
    /// Arguments afterwards.
    /// </summary>
    [Serializable]
    public class CustomBrowser
    {
        public string Name, Path, Arguments;

        public CustomBrowser()
        {
        }

        public CustomBrowser(string name, string path, string arguments)
        {
            Name = name;
            Path = path;
            Arguments = arguments;
        }
    }

    /// <summary>
    /// Edits storurl.css in the given profile folder as plain text. The constructor creates the
    /// file empty if it is missing, loads it into tbDocument and lists clickable selectors on the
    /// left; double-clicking one inserts an empty rule. Changes reach disk only through Save.
    /// </summary>
    public class StylesheetEditor : Form
    {
        private System.ComponentModel.IContainer components;
        private string cssfile;

        public string ProfileFolder;

        public StylesheetEditor(string pf)
        {
            ProfileFolder = pf;
            // InitializeComponent must run first, because PopulateClassList adds labels to
            // pClasses, which it creates.
            InitializeComponent();
            PopulateClassList();
            
            cssfile = Path.Combine(ProfileFolder, "storurl.css");

            // The empty file is created before use because ExtractAssociatedIcon and StreamReader
            // both need an existing file.
            if (!File.Exists(cssfile))
            {
                using (FileStream fs = File.Create(cssfile))
                {
                    fs.Close();
                }
            }

            bExternalEditor.Image = Icon.ExtractAssociatedIcon(cssfile).ToBitmap();
            lDescription.Text += Environment.NewLine + "This file is located at: " + cssfile;

            // The text is read only here, so edits made in the external editor while this form is
            // open do not show, and Save overwrites them with the text box contents.
            StreamReader sr = new StreamReader(cssfile);
            tbDocument.Text = sr.ReadToEnd();
            sr.Close();
            sr.Dispose();
        }

        /// <summary>
        /// Each label shows its selector without dots but keeps the full selector in CSSValue for
        /// insertion.
        /// </summary>
        private void PopulateClassList()
        {
            string[] names = {"html", "body", "h1", "table", "thead", "tr", "th", "tbody", "td", "a", ".category", ".bookmark", ".bookmark_title",
                              ".bookmark_url", ".bookmark_description", ".footer"};

            foreach (string s in names)
            {
                ClassLabel l = new ClassLabel();
                l.CSSValue = s;
                l.Text = s.Replace(".", "");
                l.DoubleClick += l_DoubleClick;
                pClasses.Controls.Add(l);
                // Top-docked controls earlier in the z-order dock last, so bringing each new label
                // to the front places it below the earlier ones and the panel lists names in array
                // order.
                l.BringToFront();
            }
        }

        /// <summary>
        /// Inserts the clicked selector with an empty rule at a point outside any existing rule.
        /// IndexOf returns -1 when no brace lies ahead, which the +1 turns into 0.
        /// </summary>
        void l_DoubleClick(object sender, EventArgs e)
        {
            ClassLabel cl = sender as ClassLabel;
            int last_open_bracket = tbDocument.Text.IndexOf('{', tbDocument.SelectionStart);
            int last_close_bracket = tbDocument.Text.IndexOf('}', tbDocument.SelectionStart) + 1; //+1 so it goes to the end of the string, not the start
            // If the next '}' comes before the next '{', the caret is inside a rule and moves just
            // past its closing brace. E.g. text "a{ }b{ }" with the caret at 2: next '{' is 5,
            // next '}' is 3, so 4 < 5 and the caret moves to 4.
            if (last_close_bracket < last_open_bracket)
            {
                tbDocument.SelectionStart = last_close_bracket;
            }else
            if (tbDocument.SelectionStart < tbDocument.Text.Length) //if we're before the end of the doc
            {
                // Otherwise the caret sits between rules and moves back to just after the previous
                // '}', or to 0 when there is none.
                last_close_bracket = tbDocument.Text.LastIndexOf('}', tbDocument.SelectionStart) + 1; //+1 so it goes to the end of the string, not the start
                tbDocument.SelectionStart = last_close_bracket;
            }else
            {
                // At the end of the text the new rule is appended.
                tbDocument.SelectionStart = tbDocument.Text.Length;
            }

            // Setting SelectedText replaces the empty selection at the caret, so no existing text
            // is overwritten.
            tbDocument.SelectedText = Environment.NewLine + cl.CSSValue + "{ }" + Environment.NewLine;
        }
        
        /// <summary>
        /// Overwrites the whole file with the text box contents in StreamWriter's default UTF-8
        /// encoding; the form stays open.
        /// </summary>
        private void bSave_Click(object sender, EventArgs e)
        {
            StreamWriter sw = new StreamWriter(cssfile);
            sw.Write(tbDocument.Text);
            sw.Close();
            sw.Dispose();
        }

        /// <summary>
        /// Opens the file with whatever program the shell associates with its extension.
        /// </summary>
        private void bExternalEditor_Click(object sender, EventArgs e)
        {
            Process.Start(cssfile);
        }

        /// <summary>
        /// Closes without writing, so unsaved edits in tbDocument are discarded.
        /// </summary>
        private void bCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void StylesheetEditor_Load(object sender, EventArgs e)
        {

        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Lays out the toolbar at the top, the description label below it, then a split container
        /// filling the rest with the selector list on the left and the monospaced editor on the
        /// right. The split container is added first so that it docks last and fills what the
        /// top-docked pair leave.
        /// </summary>
        private void InitializeComponent()
        {
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.bSave = new System.Windows.Forms.ToolStripButton();
            this.bCancel = new System.Windows.Forms.ToolStripButton();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.bExternalEditor = new System.Windows.Forms.ToolStripButton();
            this.tbDocument = new System.Windows.Forms.TextBox();
            this.lDescription = new System.Windows.Forms.Label();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.pClasses = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.toolStrip1.SuspendLayout();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // toolStrip1
            // 
            this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip1.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.bSave,
            this.bCancel,
            this.toolStripSeparator1,
            this.bExternalEditor});
            this.toolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow;
            this.toolStrip1.Location = new System.Drawing.Point(0, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Size = new System.Drawing.Size(831, 32);
            this.toolStrip1.TabIndex = 0;
            // 
            // bSave
            // 
            this.bSave.Image = global::StorURL.Properties.Resources.document_save_32;
            this.bSave.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bSave.Name = "bSave";
            this.bSave.Size = new System.Drawing.Size(161, 29);
            this.bSave.Text = "Save Stylesheet";
            this.bSave.ToolTipText = "Save the changes made to the stylesheet";
            this.bSave.Click += new System.EventHandler(this.bSave_Click);
            // 
            // bCancel
            // 
            this.bCancel.Image = global::StorURL.Properties.Resources.delete;
            this.bCancel.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bCancel.Name = "bCancel";
            this.bCancel.Size = new System.Drawing.Size(164, 29);
            this.bCancel.Text = "Cancel Changes";
            this.bCancel.ToolTipText = "Cancel changes and close this window";
            this.bCancel.Click += new System.EventHandler(this.bCancel_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 32);
            // 
            // bExternalEditor
            // 
            this.bExternalEditor.Image = global::StorURL.Properties.Resources.update_32;
            this.bExternalEditor.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.bExternalEditor.Name = "bExternalEditor";
            this.bExternalEditor.Size = new System.Drawing.Size(202, 29);
            this.bExternalEditor.Text = "Open External Editor";
            this.bExternalEditor.ToolTipText = "Open the CSS file in your default external editor";
            this.bExternalEditor.Click += new System.EventHandler(this.bExternalEditor_Click);
            // 
            // tbDocument
            // 
            this.tbDocument.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tbDocument.Font = new System.Drawing.Font("Courier New", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tbDocument.Location = new System.Drawing.Point(0, 0);
            this.tbDocument.Multiline = true;
            this.tbDocument.Name = "tbDocument";
            this.tbDocument.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.tbDocument.Size = new System.Drawing.Size(660, 467);
            this.tbDocument.TabIndex = 1;
            // 
            // lDescription
            // 
            this.lDescription.BackColor = System.Drawing.SystemColors.Info;
            this.lDescription.Dock = System.Windows.Forms.DockStyle.Top;
            this.lDescription.ForeColor = System.Drawing.SystemColors.InfoText;
            this.lDescription.Location = new System.Drawing.Point(0, 32);
            this.lDescription.Name = "lDescription";
            this.lDescription.Padding = new System.Windows.Forms.Padding(4);
            this.lDescription.Size = new System.Drawing.Size(831, 62);
            this.lDescription.TabIndex = 2;
            this.lDescription.Text = "You can edit this stylesheet here, or open it with your favorite CSS editor.";
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 94);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.pClasses);
            this.splitContainer1.Panel1.Controls.Add(this.label1);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.tbDocument);
            this.splitContainer1.Size = new System.Drawing.Size(831, 467);
            this.splitContainer1.SplitterDistance = 167;
            this.splitContainer1.TabIndex = 3;
            // 
            // pClasses
            // 
            this.pClasses.AutoScroll = true;
            this.pClasses.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pClasses.Location = new System.Drawing.Point(0, 23);
            this.pClasses.Name = "pClasses";
            this.pClasses.Size = new System.Drawing.Size(167, 444);
            this.pClasses.TabIndex = 1;
            // 
            // label1
            // 
            this.label1.BackColor = System.Drawing.Color.LightGray;
            this.label1.Dock = System.Windows.Forms.DockStyle.Top;
            this.label1.Location = new System.Drawing.Point(0, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(167, 23);
            this.label1.TabIndex = 0;
            this.label1.Text = "CSS Classes Available";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // StylesheetEditor
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(10F, 25F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(831, 561);
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.lDescription);
            this.Controls.Add(this.toolStrip1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "StylesheetEditor";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "StorURL Stylesheet Editor";
            this.Load += new System.EventHandler(this.StylesheetEditor_Load);
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.Panel2.PerformLayout();
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton bSave;
        private System.Windows.Forms.ToolStripButton bCancel;
        private System.Windows.Forms.TextBox tbDocument;
        private System.Windows.Forms.Label lDescription;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripButton bExternalEditor;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel pClasses;
    }

    /// <summary>
    /// Selector entry for StylesheetEditor: a full-width top-docked label that switches to
    /// highlight colors while the pointer is over it.
    /// </summary>
    public class ClassLabel : Label
    {
        public string CSSValue;

        public ClassLabel()
        {
            Padding = new Padding(2);
            Cursor = System.Windows.Forms.Cursors.Hand;
            BackColor = System.Drawing.SystemColors.Window;
            ForeColor = System.Drawing.SystemColors.WindowText;
            Dock = System.Windows.Forms.DockStyle.Top;
            Height = 32;
            MouseEnter += ClassLabel_MouseEnter;
            MouseLeave += ClassLabel_MouseLeave;
        }

        void ClassLabel_MouseEnter(object sender, EventArgs e)
        {
            BackColor = System.Drawing.SystemColors.Highlight;
            ForeColor = System.Drawing.SystemColors.HighlightText;
        }

        void ClassLabel_MouseLeave(object sender, EventArgs e)
        {
            BackColor = System.Drawing.SystemColors.Window;
            ForeColor = System.Drawing.SystemColors.WindowText;
        }
    }

    /// <summary>
    /// Finds installed browsers through the registry's StartMenuInternet lists, first for the
    /// machine and then for the current user, keyed by display name.
    /// </summary>
    internal static class SystemWebBrowsers
    {
        public static Dictionary<string, string> GetList()
        {
            Dictionary<string, string> browserlist = new Dictionary<string, string>();
            RegistryKey rk_lm;
            try
            {
                // The WOW6432Node view is tried first and the native view only when it is absent,
                // so when both exist only one machine-wide list is read.
                rk_lm = Registry.LocalMachine.OpenSubKey("SOFTWARE\\WOW6432Node\\Clients\\StartMenuInternet");
                if (rk_lm == null)
                {
                    rk_lm = Registry.LocalMachine.OpenSubKey("SOFTWARE\\Clients\\StartMenuInternet");
                }

                if (rk_lm == null)
                {
                    // Returning here skips the current-user scan too, so no machine list means an
                    // empty result.
                    return browserlist;
                }
                foreach (string skname in rk_lm.GetSubKeyNames())
                {
                    string browsername = skname;
                    RegistryKey sk = rk_lm.OpenSubKey(skname);
                    if (sk != null)
                    {
                        // A subkey whose default value is unset gives an empty name here, and the
                        // Capabilities name is tried.
                        browsername = Convert.ToString(sk.GetValue(null));
                    }
                    // The display name falls back to the Capabilities ApplicationName when the
                    // default value is empty.
                    if (browsername == string.Empty)
                    {
                        sk = rk_lm.OpenSubKey(skname + "\\Capabilities");
                        if (sk != null)
                        {
                            browsername = sk.GetValue("ApplicationName").ToString();
                        }
                    }
                    sk = rk_lm.OpenSubKey(skname + "\\shell\\open\\command");
                    if (sk == null) continue;
                    // Quotes are stripped from the command; a command that still carries arguments
                    // after that does not name an existing file, so the entry is dropped.
                    string path = sk.GetValue(null).ToString();
                    path = path.Replace("\"", "");
                    // A duplicate name keeps the first path found, so machine entries win over
                    // user entries of the same name.
                    if (File.Exists(path) && !browserlist.ContainsKey(browsername))
                    {
                        browserlist.Add(browsername, path);
                    }
                }
            }
            catch (Exception e)
            {
                // Any registry or access failure ends this scan with the entries gathered so far,
                // and the user scan still runs.
                Console.WriteLine(e);
            }

            try
            {
                // Same steps for the current user's list; only names not already present are
                // added.
                rk_lm = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Clients\\StartMenuInternet");
                if (rk_lm == null)
                {
                    return browserlist;
                }
                foreach (string skname in rk_lm.GetSubKeyNames())
                {
                    string browsername = skname;
                    RegistryKey sk = rk_lm.OpenSubKey(skname);
                    if (sk != null)
                    {
                        browsername = Convert.ToString(sk.GetValue(null));
                    }
                    if (browsername == string.Empty)
                    {
                        sk = rk_lm.OpenSubKey(skname + "\\Capabilities");
                        if (sk != null)
                        {
                            browsername = sk.GetValue("ApplicationName").ToString();
                        }
                    }
                    sk = rk_lm.OpenSubKey(skname + "\\shell\\open\\command");
                    if (sk == null) continue;
                    string path = sk.GetValue(null).ToString();
                    path = path.Replace("\"", "");
                    if (File.Exists(path) && !browserlist.ContainsKey(browsername))
                    {
                        browserlist.Add(browsername, path);
                    }
                }
            }
            catch (Exception e)
            {
                Console.WriteLine(e);
            }

            return browserlist;
        }

        /// <summary>
        /// Default browser under the fallback name "Default Browser", which is replaced whenever a
        /// registry entry is found.
        /// </summary>
        public static CustomBrowser DefaultBrowser()
        {
            return DefaultBrowser("Default Browser");
        }

        /// <summary>
        /// This function, get the default system browser based on the name you want to use.
        /// </summary>
        /// <param name="name">The custom name you want to use in the settings of StorURL</param>
        public static CustomBrowser DefaultBrowser(string name)
        {
            // Path starts empty and, like the caller's name, stays unchanged when none of the keys
            // below is found.
            CustomBrowser cb = new CustomBrowser();
            cb.Name = name;
            cb.Path = string.Empty;

            RegistryKey rk1 = Registry.CurrentUser.OpenSubKey(@"Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice");
            if (rk1 != null)
            {
                // The user's chosen ProgId for http leads to its open command, looked up in the
                // user's classes first and then in HKEY_CLASSES_ROOT.
                string defbrowser_reg_id = rk1.GetValue("Progid").ToString();
                if (defbrowser_reg_id != string.Empty)
                {
                    RegistryKey rk2 = Registry.CurrentUser.OpenSubKey(@"Software\Classes\" + defbrowser_reg_id + "\\shell\\open\\command");
                    if (rk2 == null)
                    {
                        rk2 = Registry.ClassesRoot.OpenSubKey(defbrowser_reg_id + "\\shell\\open\\command");
                    }
                    if (rk2 != null)
                    {
                        // This path keeps the raw command string, quotes and arguments included,
                        // unlike the fallback below, which extracts just the executable.
                        cb.Path = rk2.GetValue(null).ToString();
                        cb.Name = string.Format("System Default: {0}", BrowserNameFromPath(cb.Path));
                        return cb;
                    }
                }
            }

            //try again if we didn't get it above
            RegistryKey rk = Registry.CurrentUser.OpenSubKey(@"Software\Classes\http\shell\open\command");
            if (rk != null)
            {
                // Takes the first double-quoted part of the command: for the command "C:\x\b.exe"
                // -u "%1", the first match is the quoted executable, trimmed of its quotes to
                // C:\x\b.exe.
                MatchCollection m = Regex.Matches(rk.GetValue(null).ToString(), "\"([^\"]*)\"");
                cb.Path = m[0].ToString().Trim(new char[] { '\"' });
                cb.Name = "Default: " + BrowserNameFromPath(cb.Path);
            }
            else
            {
                rk = Registry.ClassesRoot.OpenSubKey("http\\shell\\open\\command");
                if (rk != null)
                {
                    MatchCollection m = Regex.Matches(rk.GetValue(null).ToString(), "\"([^\"]*)\"");
                    cb.Path = m[0].ToString().Trim(new char[] { '\"' });
                    cb.Name = "Default: " + BrowserNameFromPath(cb.Path);
                }
            }
            return cb;
        }

        /// <summary>
        /// Lowercases the path and checks fixed substrings in order, returning the display name of
        /// the first match; one entry needs two substrings together. Order matters when a path
        /// holds more than one keyword, and no match gives "Unknown Browser".
        /// </summary>
        public static string BrowserNameFromPath(string path)
        {
            if (path.ToLower().Contains("firefox"))
            {
                return "Mozilla Firefox";
            }
            if (path.ToLower().Contains("chrome"))
            {
                return "Google Chrome";
            }
            if (path.ToLower().Contains("opera"))
            {
                return "Opera";
            }
            if (path.ToLower().Contains("internet explorer"))
            {
                return "Internet Explorer";
            }
            if (path.ToLower().Contains("safari"))
            {
                return "Safari";
            }
            if (path.ToLower().Contains("maxthon"))
            {
                return "Maxthon";
            }
            if (path.ToLower().Contains("netscape"))
            {
                return "Netscape";
            }
            if (path.ToLower().Contains("sea") && path.ToLower().Contains("monkey"))
            {
                return "SeaMonkey";
            }
            if (path.ToLower().Contains("avant"))
            {
                return "Avant Browser";
            }
            return "Unknown Browser";
        }
    }

    /// <summary>
    /// Drag grip drawn as a column of dots, capped at 15 by 25 pixels, with a move cursor.
    /// </summary>
    public class ToolbarHandle : UserControl
    {
        private System.ComponentModel.IContainer components;

        public ToolbarHandle()
        {
            InitializeComponent();
        }

        private void ToolbarHandle_Paint(object sender, PaintEventArgs e)
        {
            Graphics G = e.Graphics;
            G.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            // Centers a 3-pixel dot column: for width 15, (15-4)/2 = 5. Four dots are drawn, at y
            // = 4, 8, 12 and 16.
            int xloc = (ClientRectangle.Width - 4) / 2;
            for (int i = 1; i < 5; i++)
            {
                G.FillEllipse(System.Drawing.Brushes.DimGray, xloc, (i * 4), 3, 3);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            //
            // ToolbarHandle
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Cursor = System.Windows.Forms.Cursors.SizeAll;
            this.DoubleBuffered = true;
            this.MaximumSize = new System.Drawing.Size(15, 25);
            this.Name = "ToolbarHandle";
            this.Size = new System.Drawing.Size(15, 25);
            this.Paint += new System.Windows.Forms.PaintEventHandler(this.ToolbarHandle_Paint);
            this.ResumeLayout(false);
        }
    }

    /// <summary>
    /// Menu item that carries extra launch data: an argument string and whether a space goes
    /// between path and URL, true by default.
    /// </summary>
    public class ToolStripBrowserMenuItem : ToolStripMenuItem
    {
        public string Arguments;
        public bool UseSpaceBetweenPathAndURL = true;

        public ToolStripBrowserMenuItem()
        {
        }
    }

    /// <summary>
    /// WebClient whose requests time out after Timeout milliseconds, 2000 by default.
    /// </summary>
    public class TOWebClient : WebClient
    {
        public int Timeout = 2000;
        protected override WebRequest GetWebRequest(Uri uri)
        {
            WebRequest w = base.GetWebRequest(uri);
            // Timeout is read each time a request is created, so a change takes effect on the next
            // request.
            w.Timeout = this.Timeout;
            return w;
        }
    }
}
