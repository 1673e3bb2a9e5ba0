/*
 * A fixed-size form whose properties read and write its controls directly, so they can be set
 * before ShowDialog and read after it; OK and Cancel close it through their DialogResult values,
 * and Enter and Esc press them.
 */
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// Asks for a password: DialogText says what for, ShowPassword shows the typed characters,
    /// and Password holds what was typed when OK closes the dialog.
    /// </summary>
    public class PasswordDialog : Form
    {
        private System.ComponentModel.IContainer components;

        public PasswordDialog()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Inverts UseSystemPasswordChar, which InitializeComponent turns on, so the text starts
        /// masked.
        /// </summary>
        public bool ShowPassword
        {
            get { return !tbPassword.UseSystemPasswordChar; }
            set { tbPassword.UseSystemPasswordChar = !value; }
        }

        public string DialogText
        {
            get { return lDialogText.Text; }
            set { lDialogText.Text = value; }
        }

        /// <summary>
        /// Nothing clears the text on Cancel, so read it only after an OK result.
        /// </summary>
        public string Password
        {
            get { return tbPassword.Text; }
            set { tbPassword.Text = value; }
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
            this.pbKey = new System.Windows.Forms.PictureBox();
            this.lDialogText = new System.Windows.Forms.Label();
            this.tbPassword = new System.Windows.Forms.TextBox();
            this.bOK = new System.Windows.Forms.Button();
            this.bCancel = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // pbKey
            // 
            this.pbKey.Image = global::StorURL.Properties.Resources.key_32;
            this.pbKey.Location = new System.Drawing.Point(12, 12);
            this.pbKey.Name = "pbKey";
            this.pbKey.Size = new System.Drawing.Size(32, 32);
            this.pbKey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            // 
            // lDialogText
            // 
            this.lDialogText.Location = new System.Drawing.Point(54, 12);
            this.lDialogText.Name = "lDialogText";
            this.lDialogText.Size = new System.Drawing.Size(330, 44);
            this.lDialogText.Text = "Type the password:";
            // 
            // tbPassword
            // 
            this.tbPassword.Location = new System.Drawing.Point(54, 60);
            this.tbPassword.Name = "tbPassword";
            this.tbPassword.Size = new System.Drawing.Size(330, 25);
            this.tbPassword.TabIndex = 0;
            this.tbPassword.UseSystemPasswordChar = true;
            // 
            // bOK
            // 
            this.bOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.bOK.Location = new System.Drawing.Point(214, 96);
            this.bOK.Name = "bOK";
            this.bOK.Size = new System.Drawing.Size(82, 30);
            this.bOK.TabIndex = 1;
            this.bOK.Text = "OK";
            // 
            // bCancel
            // 
            this.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.bCancel.Location = new System.Drawing.Point(302, 96);
            this.bCancel.Name = "bCancel";
            this.bCancel.Size = new System.Drawing.Size(82, 30);
            this.bCancel.TabIndex = 2;
            this.bCancel.Text = "Cancel";
            // 
            // PasswordDialog
            // 
            this.AcceptButton = this.bOK;
            this.CancelButton = this.bCancel;
            this.ClientSize = new System.Drawing.Size(396, 138);
            this.Controls.Add(this.pbKey);
            this.Controls.Add(this.lDialogText);
            this.Controls.Add(this.tbPassword);
            this.Controls.Add(this.bOK);
            this.Controls.Add(this.bCancel);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "PasswordDialog";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "StorURL - Password";
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.PictureBox pbKey;
        private System.Windows.Forms.Label lDialogText;
        private System.Windows.Forms.TextBox tbPassword;
        private System.Windows.Forms.Button bOK;
        private System.Windows.Forms.Button bCancel;
    }
}
