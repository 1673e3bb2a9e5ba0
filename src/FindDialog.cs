/*
 * Collects a search text and the choice of fields to search. Each property is a control's own
 * value, so the caller sets them before showing the dialog and reads them after OK. Find closes
 * the dialog only when the text isn't blank.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// Edit > Find: the search text and which fields to search; the main form keeps the choices.
    /// </summary>
    public class FindDialog : Form
    {
        public FindDialog()
        {
            InitializeComponent();
        }

        public string SearchQuery { get { return tbQuery.Text; } set { tbQuery.Text = value; } }
        public bool SearchTitle { get { return cbTitle.Checked; } set { cbTitle.Checked = value; } }
        public bool SearchURL { get { return cbURL.Checked; } set { cbURL.Checked = value; } }
        public bool SearchDesc { get { return cbDesc.Checked; } set { cbDesc.Checked = value; } }
        public bool SearchTags { get { return cbTags.Checked; } set { cbTags.Checked = value; } }
        public bool SearchCase { get { return cbCase.Checked; } set { cbCase.Checked = value; } }
        public bool IncludeCategories { get { return cbCats.Checked; } set { cbCats.Checked = value; } }

        private void bFind_Click(object sender, EventArgs e)
        {
            // Enter comes here too, since Find is the AcceptButton. Returning without a
            // DialogResult keeps the dialog open.
            if (SearchQuery.Trim() == string.Empty)
            {
                MessageBox.Show(this, "Type the text to search for.", "Nothing to find", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// The check boxes sit 28 pixels apart from y = 48. Six boxes leave y at 216, which puts
        /// the buttons at 224 and the client height at 266; adding a box moves both down.
        /// </summary>
        private void InitializeComponent()
        {
            this.lQuery = new Label();
            this.tbQuery = new TextBox();
            this.cbTitle = new CheckBox();
            this.cbURL = new CheckBox();
            this.cbDesc = new CheckBox();
            this.cbTags = new CheckBox();
            this.cbCase = new CheckBox();
            this.cbCats = new CheckBox();
            this.bFind = new Button();
            this.bCancel = new Button();

            this.lQuery.AutoSize = true;
            this.lQuery.Location = new Point(12, 15);
            this.lQuery.Text = "Find what:";
            this.tbQuery.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            this.tbQuery.Location = new Point(100, 12);
            this.tbQuery.Size = new Size(290, 25);
            int y = 48;
            foreach (CheckBox cb in new CheckBox[] { cbTitle, cbURL, cbDesc, cbTags, cbCase, cbCats })
            {
                cb.AutoSize = true;
                cb.Location = new Point(100, y);
                y += 28;
            }
            this.cbTitle.Text = "Site name";
            this.cbURL.Text = "URL";
            this.cbDesc.Text = "Description";
            this.cbTags.Text = "Tags";
            this.cbCase.Text = "Match case";
            this.cbCats.Text = "Include categories";
            this.bFind.Location = new Point(204, y + 8);
            this.bFind.Size = new Size(90, 30);
            this.bFind.Text = "Find";
            this.bFind.Click += new EventHandler(this.bFind_Click);
            this.bCancel.DialogResult = DialogResult.Cancel;
            this.bCancel.Location = new Point(300, y + 8);
            this.bCancel.Size = new Size(90, 30);
            this.bCancel.Text = "Cancel";

            this.AcceptButton = this.bFind;
            this.CancelButton = this.bCancel;
            this.ClientSize = new Size(404, y + 50);
            this.Controls.AddRange(new Control[] { lQuery, tbQuery, cbTitle, cbURL, cbDesc, cbTags, cbCase, cbCats, bFind, bCancel });
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Find";
        }

        private Label lQuery;
        private TextBox tbQuery;
        private CheckBox cbTitle;
        private CheckBox cbURL;
        private CheckBox cbDesc;
        private CheckBox cbTags;
        private CheckBox cbCase;
        private CheckBox cbCats;
        private Button bFind;
        private Button bCancel;
    }
}
