/*
 * A borderless, topmost startup window centred on the screen. It shows the program title and a
 * bottom line that the loading code can rewrite with UpdateLoadingText.
 */
using System.Drawing;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// The window shown while the program starts, with a line saying what is being loaded.
    /// </summary>
    public class SplashScreen : Form
    {
        private System.ComponentModel.IContainer components;

        public SplashScreen()
        {
            InitializeComponent();
        }

        public void UpdateLoadingText(string text)
        {
            // Setting the same text again is skipped. Refresh repaints the label at once, so the
            // new text shows even while startup work keeps the thread busy.
            if (lLoading.Text != text)
            {
                lLoading.Text = text;
                lLoading.Refresh();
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
            this.lTitle = new System.Windows.Forms.Label();
            this.lLoading = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // lTitle
            // 
            this.lTitle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lTitle.Font = new System.Drawing.Font("Segoe UI", 24F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lTitle.ForeColor = System.Drawing.Color.White;
            this.lTitle.Image = global::StorURL.Properties.Resources.globelarge;
            this.lTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lTitle.Name = "lTitle";
            this.lTitle.Text = "StorURL";
            this.lTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lLoading
            // 
            this.lLoading.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.lLoading.ForeColor = System.Drawing.Color.White;
            this.lLoading.Name = "lLoading";
            this.lLoading.Padding = new System.Windows.Forms.Padding(6, 0, 0, 0);
            this.lLoading.Size = new System.Drawing.Size(400, 30);
            this.lLoading.Text = "Loading...";
            this.lLoading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // SplashScreen
            // 
            this.BackColor = System.Drawing.Color.FromArgb(0, 0, 120);
            this.ClientSize = new System.Drawing.Size(400, 180);
            this.Controls.Add(this.lTitle);
            this.Controls.Add(this.lLoading);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "SplashScreen";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "StorURL";
            this.TopMost = true;
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label lTitle;
        private System.Windows.Forms.Label lLoading;
    }
}
