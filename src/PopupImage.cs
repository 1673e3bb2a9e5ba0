/*
 * AdjustLocation must run after PB has its image, as it sizes the form from it; StartPosition is
 * Manual, so the form appears wherever that method places it.
 */
using System.Drawing;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// Shows an image of the help page at full size over the help browser (PDiddy); a click on it
    /// closes it.
    /// </summary>
    public class PopupImage : Form
    {
        private System.ComponentModel.IContainer components;

        public Form PDiddy;
        public PictureBox PB;

        public PopupImage()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Sizes the window to the image, no larger than the screen, centred on the help browser.
        /// </summary>
        public void AdjustLocation()
        {
            // Uses the screen under the help browser, or under this form when PDiddy is null.
            Rectangle area = Screen.FromControl(PDiddy ?? this).WorkingArea;
            if (PB.Image != null)
            {
                ClientSize = new Size(System.Math.Min(PB.Image.Width, area.Width), System.Math.Min(PB.Image.Height, area.Height));
            }
            Rectangle parent = (PDiddy != null) ? PDiddy.Bounds : area;
            // Centres on the parent, then clamps into the area, with the left edge winning if the
            // form is wider; a parent at 100 of width 1000 and a form 800 wide give left 200.
            int left = parent.Left + (parent.Width - Width) / 2;
            int top = parent.Top + (parent.Height - Height) / 2;
            Location = new Point(System.Math.Max(area.Left, System.Math.Min(left, area.Right - Width)), System.Math.Max(area.Top, System.Math.Min(top, area.Bottom - Height)));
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
            this.PB = new System.Windows.Forms.PictureBox();
            this.SuspendLayout();
            // 
            // PB
            // 
            this.PB.Cursor = System.Windows.Forms.Cursors.Hand;
            this.PB.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PB.Name = "PB";
            this.PB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.PB.WaitOnLoad = true;
            // 
            // PopupImage
            // 
            this.ClientSize = new System.Drawing.Size(640, 480);
            this.Controls.Add(this.PB);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "PopupImage";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "StorURL Help - click the image to close it";
            this.ResumeLayout(false);
        }
    }
}
