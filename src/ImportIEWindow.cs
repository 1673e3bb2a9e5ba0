/*
 * Asks for a folder, typed into a text box or picked with a folder browser. OK and Cancel close
 * the dialog through their DialogResult alone, so FolderPath comes back as typed, whether or not
 * the folder exists.
 */
using System;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// Asks for the folder to import from: FolderPath holds the typed or browsed folder when OK
    /// closes the dialog.
    /// </summary>
    public class ImportIEWindow : Form
    {
        private System.ComponentModel.IContainer components;

        public ImportIEWindow()
        {
            InitializeComponent();
        }

        public string FolderPath
        {
            get { return tbFolderPath.Text; }
            set { tbFolderPath.Text = value; }
        }

        private void bBrowse_Click(object sender, EventArgs e)
        {
            FolderBrowserDialog fbd = new FolderBrowserDialog();
            // The browser opens at the typed folder; cancelling it leaves the text as it was.
            fbd.SelectedPath = FolderPath;
            if (fbd.ShowDialog(this) == DialogResult.OK)
            {
                FolderPath = fbd.SelectedPath;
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
            this.lDescription = new System.Windows.Forms.Label();
            this.tbFolderPath = new System.Windows.Forms.TextBox();
            this.bBrowse = new System.Windows.Forms.Button();
            this.bOK = new System.Windows.Forms.Button();
            this.bCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lDescription
            // 
            this.lDescription.Location = new System.Drawing.Point(12, 12);
            this.lDescription.Name = "lDescription";
            this.lDescription.Size = new System.Drawing.Size(420, 40);
            this.lDescription.Text = "Choose the folder to import. Each subfolder becomes a category.";
            // 
            // tbFolderPath
            // 
            this.tbFolderPath.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.tbFolderPath.Location = new System.Drawing.Point(12, 58);
            this.tbFolderPath.Name = "tbFolderPath";
            this.tbFolderPath.Size = new System.Drawing.Size(378, 25);
            this.tbFolderPath.TabIndex = 0;
            // 
            // bBrowse
            // 
            this.bBrowse.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bBrowse.Location = new System.Drawing.Point(396, 57);
            this.bBrowse.Name = "bBrowse";
            this.bBrowse.Size = new System.Drawing.Size(36, 27);
            this.bBrowse.TabIndex = 1;
            this.bBrowse.Text = "...";
            this.bBrowse.Click += new System.EventHandler(this.bBrowse_Click);
            // 
            // bOK
            // 
            this.bOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.bOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.bOK.Location = new System.Drawing.Point(276, 100);
            this.bOK.Name = "bOK";
            this.bOK.Size = new System.Drawing.Size(75, 28);
            this.bOK.TabIndex = 2;
            this.bOK.Text = "&OK";
            // 
            // bCancel
            // 
            this.bCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.bCancel.Location = new System.Drawing.Point(357, 100);
            this.bCancel.Name = "bCancel";
            this.bCancel.Size = new System.Drawing.Size(75, 28);
            this.bCancel.TabIndex = 3;
            this.bCancel.Text = "&Cancel";
            // 
            // ImportIEWindow
            // 
            this.AcceptButton = this.bOK;
            this.CancelButton = this.bCancel;
            this.ClientSize = new System.Drawing.Size(444, 140);
            this.Controls.Add(this.lDescription);
            this.Controls.Add(this.tbFolderPath);
            this.Controls.Add(this.bBrowse);
            this.Controls.Add(this.bOK);
            this.Controls.Add(this.bCancel);
            this.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ImportIEWindow";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Import Internet Explorer Favorites";
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Label lDescription;
        private System.Windows.Forms.TextBox tbFolderPath;
        private System.Windows.Forms.Button bBrowse;
        private System.Windows.Forms.Button bOK;
        private System.Windows.Forms.Button bCancel;
    }
}
