/*
 * Lets the categories and urls tables be edited as raw rows. The constructor loads each table
 * through LoadTable into a DataTable bound to a grid and keeps that table's adapter. Edits and
 * deletions stay in the DataTables until Save commits the pending edit and has each adapter write
 * its changed rows. Closing the window any other way discards them. Saved is set only on the Save
 * path.
 */
using System;
using System.Data;
using System.Data.SQLite;
using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// Shows the categories and urls tables of the open database in grids; Save writes the edited
    /// and deleted rows back to them.
    /// </summary>
    public class DatabaseEditor : Form
    {
        private System.ComponentModel.IContainer components;
        private SQLiteConnection connection;
        private SQLiteDataAdapter categoriesAdapter;
        private SQLiteDataAdapter urlsAdapter;
        private DataTable categories = new DataTable("categories");
        private DataTable urls = new DataTable("urls");

        public bool Saved;

        public DatabaseEditor(SQLiteConnection conn)
        {
            InitializeComponent();
            connection = conn;
            categoriesAdapter = LoadTable("categories", categories, dgvCategories);
            urlsAdapter = LoadTable("urls", urls, dgvURLs);
        }

        private SQLiteDataAdapter LoadTable(string table, DataTable data, DataGridView grid)
        {
            // The builder is not stored. It attaches to the adapter and makes the insert, update
            // and delete commands from this select when Update runs.
            SQLiteDataAdapter adapter = new SQLiteDataAdapter("select * from " + table, connection);
            SQLiteCommandBuilder builder = new SQLiteCommandBuilder(adapter);
            // Rows are found again by their id alone, so the icon columns take no part in it.
            builder.ConflictOption = ConflictOption.OverwriteChanges;
            adapter.Fill(data);
            // The handler is hooked before DataSource is set, so it sees the columns the grid
            // generates from the table; hooked afterwards, it would miss them.
            grid.ColumnAdded += new DataGridViewColumnEventHandler(grid_ColumnAdded);
            grid.DataSource = data;
            return adapter;
        }

        private void grid_ColumnAdded(object sender, DataGridViewColumnEventArgs e)
        {
            // The icons are pictures; the grids leave them out.
            if (e.Column.ValueType == typeof(byte[])) { e.Column.Visible = false; }
        }

        private void bSave_Click(object sender, EventArgs e)
        {
            // The row being edited is handed to its table first.
            dgvCategories.EndEdit();
            dgvURLs.EndEdit();
            BindingContext[categories].EndCurrentEdit();
            BindingContext[urls].EndCurrentEdit();
            // Each adapter writes only the rows whose state changed: added, modified or deleted.
            // If Update throws, Saved stays false and the window stays open.
            categoriesAdapter.Update(categories);
            urlsAdapter.Update(urls);
            Saved = true;
            Close();
        }

        private void bCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void grid_DataError(object sender, DataGridViewDataErrorEventArgs e)
        {
            // A cell value that can't be converted to its column's type comes here instead of to
            // the grid's default error dialog.
            MessageBox.Show(this, e.Exception.Message, "Invalid value", MessageBoxButtons.OK, MessageBoxIcon.Warning);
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
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.bSave = new System.Windows.Forms.ToolStripButton();
            this.bCancel = new System.Windows.Forms.ToolStripButton();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tpCategories = new System.Windows.Forms.TabPage();
            this.tpURLs = new System.Windows.Forms.TabPage();
            this.dgvCategories = new System.Windows.Forms.DataGridView();
            this.dgvURLs = new System.Windows.Forms.DataGridView();
            this.SuspendLayout();
            // 
            // toolStrip1
            // 
            this.toolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden;
            this.toolStrip1.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.bSave,
            this.bCancel});
            this.toolStrip1.Name = "toolStrip1";
            // 
            // bSave
            // 
            this.bSave.Image = global::StorURL.Properties.Resources.document_save_32;
            this.bSave.Name = "bSave";
            this.bSave.Text = "Save Changes";
            this.bSave.ToolTipText = "Write the changes to the database and close this window";
            this.bSave.Click += new System.EventHandler(this.bSave_Click);
            // 
            // bCancel
            // 
            this.bCancel.Image = global::StorURL.Properties.Resources.delete;
            this.bCancel.Name = "bCancel";
            this.bCancel.Text = "Cancel Changes";
            this.bCancel.ToolTipText = "Close this window without saving";
            this.bCancel.Click += new System.EventHandler(this.bCancel_Click);
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tpCategories);
            this.tabControl1.Controls.Add(this.tpURLs);
            this.tabControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabControl1.Name = "tabControl1";
            // 
            // tpCategories
            // 
            this.tpCategories.Controls.Add(this.dgvCategories);
            this.tpCategories.Name = "tpCategories";
            this.tpCategories.Text = "Categories";
            // 
            // tpURLs
            // 
            this.tpURLs.Controls.Add(this.dgvURLs);
            this.tpURLs.Name = "tpURLs";
            this.tpURLs.Text = "Bookmarks";
            // 
            // dgvCategories
            // 
            this.dgvCategories.AllowUserToAddRows = false;
            this.dgvCategories.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvCategories.Name = "dgvCategories";
            this.dgvCategories.DataError += new System.Windows.Forms.DataGridViewDataErrorEventHandler(this.grid_DataError);
            // 
            // dgvURLs
            // 
            this.dgvURLs.AllowUserToAddRows = false;
            this.dgvURLs.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvURLs.Name = "dgvURLs";
            this.dgvURLs.DataError += new System.Windows.Forms.DataGridViewDataErrorEventHandler(this.grid_DataError);
            // 
            // DatabaseEditor
            // 
            this.ClientSize = new System.Drawing.Size(900, 560);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.toolStrip1);
            this.Font = new System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Name = "DatabaseEditor";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "StorURL Database Editor";
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripButton bSave;
        private System.Windows.Forms.ToolStripButton bCancel;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tpCategories;
        private System.Windows.Forms.TabPage tpURLs;
        private System.Windows.Forms.DataGridView dgvCategories;
        private System.Windows.Forms.DataGridView dgvURLs;
    }
}
