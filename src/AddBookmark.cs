/*
 * Edits a bookmark's fields in a resizable dialog that is laid out in code. Its properties read
 * and write the controls themselves, so a caller fills them before ShowDialog and reads them back
 * after OK. OK closes the dialog only when a name and a URL are given, and Cancel closes it
 * through its DialogResult. Text dropped on the form or on its field table replaces the URL when
 * it starts with "http". AutoFill then fills the fields that are still empty from the page.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// The bookmark properties dialog, for a new bookmark and for editing one.
    /// </summary>
    public class AddBookmark : Form
    {
        public AddBookmark()
        {
            InitializeComponent();
        }

        /// <summary>
        /// A size that was never saved (0) gives the smallest size.
        /// </summary>
        protected override void OnLoad(EventArgs e)
        {
            // A saved 0 x 0 becomes 420 x 360, while 600 x 400 is kept.
            Size = new Size(Math.Max(Width, MinimumSize.Width), Math.Max(Height, MinimumSize.Height));
            base.OnLoad(e);
        }

        public string BookmarkName { get { return tbName.Text; } set { tbName.Text = value; } }
        public string BookmarkURL { get { return tbURL.Text; } set { tbURL.Text = value; } }
        public string BookmarkDescription { get { return tbDescription.Text; } set { tbDescription.Text = value; } }
        public string BookmarkTags { get { return tbTags.Text; } set { tbTags.Text = value; } }
        public string BookmarkUsername { get { return tbUsername.Text; } set { tbUsername.Text = value; } }
        public string BookmarkPassword { get { return tbPassword.Text; } set { tbPassword.Text = value; } }
        public bool BookmarkStarred { get { return cbStarred.Checked; } set { cbStarred.Checked = value; } }
        public Image BookmarkIcon { get { return pbIcon.Image; } set { pbIcon.Image = value; } }

        /// <summary>
        /// Fills the empty name, description and tags from the page at the URL.
        /// </summary>
        public void AutoFill()
        {
            // The page is fetched on the UI thread, hence the wait cursor. A failed fetch gives
            // empty details, so nothing changes. Only fields that are exactly empty are filled, so
            // a field holding a space counts as filled.
            Cursor = Cursors.WaitCursor;
            DocumentDetails details = DocumentDetails.GetDetails(BookmarkURL);
            if (BookmarkName == string.Empty) { BookmarkName = details.Title; }
            if (BookmarkDescription == string.Empty) { BookmarkDescription = details.Description; }
            if (BookmarkTags == string.Empty) { BookmarkTags = details.Keywords; }
            Cursor = Cursors.Default;
        }

        private void bOK_Click(object sender, EventArgs e)
        {
            // The values are trimmed, so a name of spaces counts as missing. Returning without a
            // DialogResult keeps the dialog open. Enter comes here too, since OK is the
            // AcceptButton.
            if (BookmarkName.Trim() == string.Empty || BookmarkURL.Trim() == string.Empty)
            {
                MessageBox.Show(this, "A bookmark needs a name and a URL.", "Missing details", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            DialogResult = DialogResult.OK;
        }

        private void AddBookmark_DragEnter(object sender, DragEventArgs e)
        {
            // Other data leaves the effect at None, so no drop follows.
            if (e.Data.GetDataPresent(DataFormats.Text)) { e.Effect = DragDropEffects.Copy; }
        }

        /// <summary>
        /// A link dropped on the dialog becomes its URL, and the details are filled from the page.
        /// </summary>
        private void AddBookmark_DragDrop(object sender, DragEventArgs e)
        {
            string url = e.Data.GetData(DataFormats.Text).ToString();
            // Covers http and https links; any other text is ignored and the fields stay as they
            // are.
            if (!url.StartsWith("http")) { return; }
            BookmarkURL = url;
            AutoFill();
        }

        /// <summary>
        /// The fields cover the form, so they take the drops that the caller allows on it.
        /// </summary>
        public override bool AllowDrop
        {
            get { return base.AllowDrop; }
            // DragEnter and DragDrop are wired on the form and on tlpFields, so the two are made
            // to allow drops together.
            set { base.AllowDrop = tlpFields.AllowDrop = value; }
        }

        /// <summary>
        /// Each call fills both columns of one row, label then control, and adds that row's style,
        /// so the order of calls is the order of rows. Only the description row takes a percent
        /// height and absorbs extra height; the other rows fit their content.
        /// </summary>
        private void AddRow(string text, Control control)
        {
            Label label = new Label();
            label.Text = text;
            label.AutoSize = true;
            label.Anchor = AnchorStyles.Left;
            control.Dock = DockStyle.Fill;
            tlpFields.Controls.Add(label);
            tlpFields.Controls.Add(control);
            tlpFields.RowStyles.Add(new RowStyle(control == tbDescription ? SizeType.Percent : SizeType.AutoSize, 100F));
        }

        private void InitializeComponent()
        {
            this.tlpFields = new TableLayoutPanel();
            this.tbName = new TextBox();
            this.tbURL = new TextBox();
            this.tbTags = new TextBox();
            this.tbUsername = new TextBox();
            this.tbPassword = new TextBox();
            this.cbStarred = new CheckBox();
            this.tbDescription = new TextBox();
            this.pButtons = new Panel();
            this.pbIcon = new PictureBox();
            this.bOK = new Button();
            this.bCancel = new Button();

            this.tlpFields.Dock = DockStyle.Fill;
            this.tlpFields.ColumnCount = 2;
            this.tlpFields.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            this.tlpFields.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.tlpFields.Padding = new Padding(6);
            this.tbPassword.UseSystemPasswordChar = true;
            this.cbStarred.Text = "Starred";
            this.tbDescription.Multiline = true;
            this.tbDescription.ScrollBars = ScrollBars.Vertical;
            AddRow("Name:", this.tbName);
            AddRow("URL:", this.tbURL);
            AddRow("Tags:", this.tbTags);
            AddRow("Username:", this.tbUsername);
            AddRow("Password:", this.tbPassword);
            AddRow("", this.cbStarred);
            AddRow("Description:", this.tbDescription);

            this.pbIcon.Location = new Point(10, 10);
            this.pbIcon.Size = new Size(16, 16);
            this.pbIcon.SizeMode = PictureBoxSizeMode.Zoom;
            this.bOK.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.bOK.Location = new Point(246, 6);
            this.bOK.Size = new Size(90, 30);
            this.bOK.Text = "OK";
            this.bOK.Click += new EventHandler(this.bOK_Click);
            this.bCancel.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.bCancel.DialogResult = DialogResult.Cancel;
            this.bCancel.Location = new Point(342, 6);
            this.bCancel.Size = new Size(90, 30);
            this.bCancel.Text = "Cancel";
            this.pButtons.Size = new Size(440, 42);
            this.pButtons.Controls.AddRange(new Control[] { this.pbIcon, this.bOK, this.bCancel });
            this.pButtons.Dock = DockStyle.Bottom;

            this.AcceptButton = this.bOK;
            this.CancelButton = this.bCancel;
            this.ClientSize = new Size(440, 360);
            this.Controls.Add(this.tlpFields);
            this.Controls.Add(this.pButtons);
            this.MinimizeBox = false;
            this.MaximizeBox = false;
            this.MinimumSize = new Size(420, 360);
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Bookmark Properties";
            this.DragEnter += new DragEventHandler(this.AddBookmark_DragEnter);
            this.DragDrop += new DragEventHandler(this.AddBookmark_DragDrop);
            this.tlpFields.DragEnter += new DragEventHandler(this.AddBookmark_DragEnter);
            this.tlpFields.DragDrop += new DragEventHandler(this.AddBookmark_DragDrop);
        }

        private TableLayoutPanel tlpFields;
        private TextBox tbName;
        private TextBox tbURL;
        private TextBox tbTags;
        private TextBox tbUsername;
        private TextBox tbPassword;
        private CheckBox cbStarred;
        private TextBox tbDescription;
        private Panel pButtons;
        private PictureBox pbIcon;
        private Button bOK;
        private Button bCancel;
    }
}
