/*
 * Shows the application's local Help/index.html page in an embedded web browser, with Back and
 * Forward buttons that follow the browser's history. Each time a page finishes loading, the links
 * inside the list named "contents" fill a drop-down of sections, and picking one scrolls to the
 * element whose Name attribute matches. Clicks on embedded images, and navigations to URLs
 * containing "Images", open a shared PopupImage dialog. Any other http link is passed to the
 * system shell instead of loading in this window.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace StorURL
{
  public class HelpBrowser : Form
  {
    /// <summary>
    /// One popup is reused for every image and is recreated only when it is null or has been
    /// disposed.
    /// </summary>
    PopupImage pi;

    private System.ComponentModel.IContainer components = null;
    private System.Windows.Forms.WebBrowser wbHelpDoc;
    private System.Windows.Forms.ToolStrip toolStrip1;
    private System.Windows.Forms.ToolStripButton bBack;
    private System.Windows.Forms.ToolStripButton bForward;
    private System.Windows.Forms.ToolStripButton bContents;
    private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
    private System.Windows.Forms.ToolStripComboBox contentsList;
    
    public HelpBrowser()
    {
      InitializeComponent();

      // Both buttons start disabled in InitializeComponent, and these handlers enable them once
      // the browser has history to move through.
      wbHelpDoc.CanGoBackChanged += new EventHandler(wbHelpDoc_CanGoBackChanged);
      wbHelpDoc.CanGoForwardChanged += new EventHandler(wbHelpDoc_CanGoForwardChanged);
    }

    private void wbHelpDoc_CanGoForwardChanged(object sender, EventArgs e)
    {
      bForward.Enabled = wbHelpDoc.CanGoForward;
    }

    private void wbHelpDoc_CanGoBackChanged(object sender, EventArgs e)
    {
      bBack.Enabled = wbHelpDoc.CanGoBack;
    }


    private void HelpBrowser_Load(object sender, EventArgs e)
    {
      // locate help files
      string appdir = Path.GetDirectoryName(Application.ExecutablePath);
      string helpdir = Path.Combine(appdir, "Help");
      string helpfile = Path.Combine(helpdir, "index.html");
      // When the help folder or its index page is absent, inline HTML is shown instead, so the
      // window still opens.
      if (Directory.Exists(helpdir) && File.Exists(helpfile))
        wbHelpDoc.Navigate(helpfile);
      else
        wbHelpDoc.DocumentText =
@"<p>Help files do not seem to available in the application directory.</p><p>Please download the full installer from the <a href=""https://www.example-software.example"" target=""_blank"">Example Software</a> website and reinstall the application.</p>";
    }

    private void bBack_Click(object sender, EventArgs e)
    {
      wbHelpDoc.GoBack();
    }

    private void bForward_Click(object sender, EventArgs e)
    {
      wbHelpDoc.GoForward();
    }

    private void wbHelpDoc_Navigating(object sender, WebBrowserNavigatingEventArgs e)
    {
      // This test runs first, so an http URL containing "Images" opens in the popup rather than
      // the external browser. Cancelling keeps the help page loaded behind the dialog.
      if (e.Url.AbsoluteUri.Contains("Images"))
      {
        e.Cancel = true;
        if (pi == null || pi.IsDisposed) pi = new PopupImage();
        pi.PDiddy = this;
        pi.PB.ImageLocation = e.Url.AbsoluteUri;
        // Removing the handler before adding it keeps handlers from stacking on a reused popup.
        pi.PB.Click -= new EventHandler(pbPopup_Click);
        pi.PB.Click += new EventHandler(pbPopup_Click);
        pi.ShowDialog(this);
      }
      else if (e.Url.AbsoluteUri.StartsWith("http"))
      {
        e.Cancel = true;
        System.Diagnostics.Process.Start(e.Url.AbsoluteUri);
      }
    }

    /// <summary>
    /// Closes the form that hosts the clicked picture box.
    /// </summary>
    private void pbPopup_Click(object sender, EventArgs e)
    {
      ((sender as PictureBox).Parent as Form).Close();
    }

    private void bContents_Click(object sender, EventArgs e)
    {
      JumpToSection("Contents");
    }

    /// <summary>
    /// Scans every element in page order and scrolls to the first one whose Name equals the
    /// section. When nothing matches, the view does not move.
    /// </summary>
    private void JumpToSection(string section)
    {
      foreach (HtmlElement item in wbHelpDoc.Document.Body.All)
      {
        string name = item.GetAttribute("Name");
        if (!string.IsNullOrEmpty(name) && (name == section))
        {
          item.ScrollIntoView(true);
          break;
        }
      }
    }

    private void wbHelpDoc_DocumentCompleted(object sender, WebBrowserDocumentCompletedEventArgs e)
    {
      // Get list of documentation links
      HtmlElement contents = wbHelpDoc.Document.Body.GetElementsByTagName("ul")["contents"];
      // On a page without this list, the drop-down keeps its previous items and no image click
      // handlers are attached.
      if (contents == null) return;
      HtmlElementCollection hlinks = contents.GetElementsByTagName("a");
      NameValueObj nvo = new NameValueObj();
      nvo.Name = nvo.Value = "Contents";
      // add the "Contents" object to the top of the list of documentation links
      contentsList.Items.Clear();
      contentsList.Items.Add(nvo);
      foreach (HtmlElement link in hlinks)
      {
        nvo = new NameValueObj();
        string href = link.GetAttribute("href");
        // For example, "index.html#Getting_Started" gives the value "Getting_Started" and the
        // label "Getting Started". An href without '#' gives -1 + 1 = 0, so the whole href is
        // kept.
        href = href.Substring(href.LastIndexOf('#') + 1);
        nvo.Name = href.Replace('_', ' ');
        nvo.Value = href;
        contentsList.Items.Add(nvo);
      }
      foreach (HtmlElement img in wbHelpDoc.Document.Body.GetElementsByTagName("img"))
      {
        img.Click += new HtmlElementEventHandler(img_Click);
      }
    }

    private void img_Click(object sender, HtmlElementEventArgs e)
    {
      string imgsrc = (sender as HtmlElement).GetAttribute("src");
      // Skips past the 7-character "base64," marker; images that are not embedded as base64 data
      // URIs are left as they are.
      if (imgsrc.IndexOf("base64,") < 0) return;
      string b64 = imgsrc.Substring(imgsrc.IndexOf("base64,") + 7);
      byte[] imgdata = Convert.FromBase64String(b64);
      if (pi == null || pi.IsDisposed) pi = new PopupImage();
      pi.PDiddy = this;
      // Disposes the previous bitmap before it is replaced, so repeated clicks do not hold old
      // images.
      if (pi.PB.Image != null) pi.PB.Image.Dispose();
      pi.PB.Image = Image.FromStream(new MemoryStream(imgdata));
      // consider any image that is smaller than 100 pixels to be ignorable
      if (pi.PB.Image.Width < 100) return;
      pi.PB.Click -= new EventHandler(pbPopup_Click);
      pi.PB.Click += new EventHandler(pbPopup_Click);
      // The popup is positioned before it is shown as a modal dialog owned by this form.
      pi.AdjustLocation();
      pi.ShowDialog(this);
    }

    private void contentsList_SelectedIndexChanged(object sender, EventArgs e)
    {
      NameValueObj nvo = contentsList.SelectedItem as NameValueObj;
      JumpToSection(nvo.Value);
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
    /// Lays out the toolbar along the top, with the browser filling the rest of the window.
    /// </summary>
    private void InitializeComponent()
    {
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(HelpBrowser));
      this.wbHelpDoc = new System.Windows.Forms.WebBrowser();
      this.toolStrip1 = new System.Windows.Forms.ToolStrip();
      this.bBack = new System.Windows.Forms.ToolStripButton();
      this.bForward = new System.Windows.Forms.ToolStripButton();
      this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
      this.bContents = new System.Windows.Forms.ToolStripButton();
      this.contentsList = new System.Windows.Forms.ToolStripComboBox();
      this.toolStrip1.SuspendLayout();
      this.SuspendLayout();
      // 
      // wbHelpDoc
      // 
      this.wbHelpDoc.Dock = System.Windows.Forms.DockStyle.Fill;
      this.wbHelpDoc.IsWebBrowserContextMenuEnabled = false;
      this.wbHelpDoc.Location = new System.Drawing.Point(0, 64);
      this.wbHelpDoc.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
      this.wbHelpDoc.MinimumSize = new System.Drawing.Size(23, 26);
      this.wbHelpDoc.Name = "wbHelpDoc";
      this.wbHelpDoc.ScriptErrorsSuppressed = true;
      this.wbHelpDoc.Size = new System.Drawing.Size(768, 384);
      this.wbHelpDoc.TabIndex = 0;
      this.wbHelpDoc.DocumentCompleted += new System.Windows.Forms.WebBrowserDocumentCompletedEventHandler(this.wbHelpDoc_DocumentCompleted);
      this.wbHelpDoc.Navigating += new System.Windows.Forms.WebBrowserNavigatingEventHandler(this.wbHelpDoc_Navigating);
      // 
      // toolStrip1
      // 
      this.toolStrip1.ImageScalingSize = new System.Drawing.Size(24, 24);
      this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.bBack,
        this.bForward,
        this.toolStripSeparator1,
        this.bContents,
        this.contentsList});
      this.toolStrip1.Location = new System.Drawing.Point(0, 0);
      this.toolStrip1.Name = "toolStrip1";
      this.toolStrip1.Size = new System.Drawing.Size(768, 64);
      this.toolStrip1.TabIndex = 1;
      // 
      // bBack
      // 
      this.bBack.AutoSize = false;
      this.bBack.Enabled = false;
      this.bBack.Image = global::StorURL.Properties.Resources.back_32;
      this.bBack.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.bBack.Name = "bBack";
      this.bBack.Size = new System.Drawing.Size(81, 61);
      this.bBack.Text = "&Back";
      this.bBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.bBack.Click += new System.EventHandler(this.bBack_Click);
      // 
      // bForward
      // 
      this.bForward.AutoSize = false;
      this.bForward.Enabled = false;
      this.bForward.Image = global::StorURL.Properties.Resources.forward_32;
      this.bForward.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.bForward.Name = "bForward";
      this.bForward.Size = new System.Drawing.Size(81, 61);
      this.bForward.Text = "&Forward";
      this.bForward.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.bForward.Click += new System.EventHandler(this.bForward_Click);
      // 
      // toolStripSeparator1
      // 
      this.toolStripSeparator1.Name = "toolStripSeparator1";
      this.toolStripSeparator1.Size = new System.Drawing.Size(6, 64);
      // 
      // bContents
      // 
      this.bContents.AutoSize = false;
      this.bContents.Image = global::StorURL.Properties.Resources.text_32;
      this.bContents.ImageTransparentColor = System.Drawing.Color.Magenta;
      this.bContents.Name = "bContents";
      this.bContents.Size = new System.Drawing.Size(87, 61);
      this.bContents.Text = "Contents";
      this.bContents.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText;
      this.bContents.Click += new System.EventHandler(this.bContents_Click);
      // 
      // contentsList
      // 
      this.contentsList.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right;
      this.contentsList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.contentsList.Name = "contentsList";
      this.contentsList.Size = new System.Drawing.Size(200, 64);
      this.contentsList.SelectedIndexChanged += new System.EventHandler(this.contentsList_SelectedIndexChanged);
      // 
      // HelpBrowser
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(11F, 28F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(768, 448);
      this.Controls.Add(this.wbHelpDoc);
      this.Controls.Add(this.toolStrip1);
      this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
      this.MinimumSize = new System.Drawing.Size(360, 240);
      this.Name = "HelpBrowser";
      this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
      this.Text = "StorURL Help Browser";
      this.Load += new System.EventHandler(this.HelpBrowser_Load);
      this.toolStrip1.ResumeLayout(false);
      this.toolStrip1.PerformLayout();
      this.ResumeLayout(false);
      this.PerformLayout();
    }
  }


  /// <summary>
  /// ToString returns Name, so the drop-down shows the readable label while Value keeps the anchor
  /// that JumpToSection searches for.
  /// </summary>
  public class NameValueObj
  {
    public string Name;
    public string Value;

    public override string ToString() => Name;
  }
}
