/*
 * A borderless, topmost window whose handle and button are laid out in code; its look is set
 * through the Button* properties. The button hands clicks and drags on to subscribers. The handle
 * moves the window through dragOffset, which is set on mouse down and used on each move.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// The small floating window with one button: a click opens the bookmark menu under it, a link
    /// dropped on it is passed on, and the handle at its left moves it.
    /// </summary>
    public class FloatingToolbar : Form
    {
        private System.ComponentModel.IContainer components;
        private Point dragOffset;

        public delegate void ButtonClickHandler(object sender, EventArgs e);
        public event ButtonClickHandler InnerButtonClick;
        public event DragEventHandler InnerButtonDragEnter;
        public event DragEventHandler InnerButtonDragDrop;

        public ContextMenuStrip BookmarkMenu;

        public FloatingToolbar()
        {
            InitializeComponent();
        }

        public Color ButtonColor
        {
            get { return bBookmarks.BackColor; }
            set { bBookmarks.BackColor = value; }
        }

        public Color ButtonTextColor
        {
            get { return bBookmarks.ForeColor; }
            set { bBookmarks.ForeColor = value; }
        }

        public Font ButtonFont
        {
            get { return bBookmarks.Font; }
            set { bBookmarks.Font = value; }
        }

        public string ButtonText
        {
            get { return bBookmarks.Text; }
            set { bBookmarks.Text = value; }
        }

        private void bBookmarks_Click(object sender, EventArgs e)
        {
            // Subscribers run before BookmarkMenu is read, so they can fill or replace the menu
            // before it shows.
            if (InnerButtonClick != null) { InnerButtonClick(this, e); }
            if (BookmarkMenu != null)
            {
                // (0, Height) is the button's bottom-left corner, so the menu opens right under
                // it.
                BookmarkMenu.Show(bBookmarks, new Point(0, bBookmarks.Height));
            }
        }

        private void bBookmarks_DragEnter(object sender, DragEventArgs e)
        {
            // The toolbar sets no Effect itself. Unless a subscriber sets one, it stays None and
            // no DragDrop follows.
            if (InnerButtonDragEnter != null) { InnerButtonDragEnter(this, e); }
        }

        private void bBookmarks_DragDrop(object sender, DragEventArgs e)
        {
            if (InnerButtonDragDrop != null) { InnerButtonDragDrop(this, e); }
        }

        private void handle_MouseDown(object sender, MouseEventArgs e)
        {
            // The point is in handle coordinates. With the handle at the form's left edge and no
            // border, it is also the grab point in the window.
            dragOffset = e.Location;
        }

        private void handle_MouseMove(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
            {
                Point p = Control.MousePosition;
                // Keeps the grabbed point under the cursor: grabbed at (3, 5) with the cursor at
                // (400, 300), the window goes to (397, 295).
                Location = new Point(p.X - dragOffset.X, p.Y - dragOffset.Y);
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
            this.handle = new StorURL.ToolbarHandle();
            this.bBookmarks = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // handle
            // 
            this.handle.Dock = System.Windows.Forms.DockStyle.Left;
            this.handle.Name = "handle";
            this.handle.MouseDown += new System.Windows.Forms.MouseEventHandler(this.handle_MouseDown);
            this.handle.MouseMove += new System.Windows.Forms.MouseEventHandler(this.handle_MouseMove);
            // 
            // bBookmarks
            // 
            this.bBookmarks.AllowDrop = true;
            this.bBookmarks.Dock = System.Windows.Forms.DockStyle.Fill;
            this.bBookmarks.FlatAppearance.BorderSize = 0;
            this.bBookmarks.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.bBookmarks.Font = new System.Drawing.Font("Segoe UI", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.bBookmarks.Name = "bBookmarks";
            this.bBookmarks.Text = "StorURL";
            this.bBookmarks.Click += new System.EventHandler(this.bBookmarks_Click);
            this.bBookmarks.DragEnter += new System.Windows.Forms.DragEventHandler(this.bBookmarks_DragEnter);
            this.bBookmarks.DragDrop += new System.Windows.Forms.DragEventHandler(this.bBookmarks_DragDrop);
            // 
            // FloatingToolbar
            // 
            this.AllowDrop = true;
            this.ClientSize = new System.Drawing.Size(75, 22);
            this.Controls.Add(this.bBookmarks);
            this.Controls.Add(this.handle);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MinimumSize = new System.Drawing.Size(20, 10);
            this.Name = "FloatingToolbar";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "StorURL Toolbar";
            this.TopMost = true;
            this.ResumeLayout(false);
        }

        private StorURL.ToolbarHandle handle;
        private System.Windows.Forms.Button bBookmarks;
    }
}
