using System.Windows.Forms;

namespace StorURL
{
    /// <summary>
    /// The URL label of the Site Information pane: it shows the selected bookmark's URL as a link,
    /// and a click opens that bookmark in its browser.
    /// </summary>
    public class SiteURL : LinkLabel
    {
        public StorURLSettings AppSettings { get; set; }
        public Bookmark Mark { get; set; }

        public string URLText
        {
            get { return Text; }
            set { Text = value; }
        }

        public SiteURL()
        {
            UseMnemonic = false;
            LinkBehavior = LinkBehavior.HoverUnderline;
        }

        protected override void OnLinkClicked(LinkLabelLinkClickedEventArgs e)
        {
            base.OnLinkClicked(e);
            if (Mark == null || e.Button != MouseButtons.Left) { return; }
            if (AppSettings != null)
            {
                StorURLFunctions.LaunchBrowser(Mark, AppSettings);
            }
            else
            {
                StorURLFunctions.LaunchBrowser(Mark);
            }
        }
    }
}
