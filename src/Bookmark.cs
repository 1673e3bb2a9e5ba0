using System;
using System.Data.SQLite;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace StorURL
{
    /// <summary>
    /// One row of the urls table (or of search_results, which holds the same columns).
    /// </summary>
    public class Bookmark
    {
        public long ID;
        public string Category;
        public string Name;
        public string URL;
        public string Description;
        public string Tags;
        public string Username;
        public string Password;
        public string DefaultBrowser;
        public string BrowserParameters;
        public int Status;
        public int Starred;
        public DateTime AddDate;
        public DateTime ScanDate;
        public Image FavIcon;

        public Bookmark()
        {
        }

        public Bookmark(SQLiteDataReader reader)
        {
            ID = Convert.ToInt64(reader["id"]);
            Category = reader["parent"].ToString();
            Name = reader["name"].ToString();
            URL = reader["url"].ToString();
            Description = reader["description"].ToString();
            Tags = reader["tags"].ToString();
            Username = reader["username"].ToString();
            Password = reader["password"].ToString();
            DefaultBrowser = reader["default_browser"].ToString();
            BrowserParameters = reader["browser_parameters"].ToString();
            int.TryParse(reader["status"].ToString(), out Status);
            int.TryParse(reader["starred"].ToString(), out Starred);
            DateTime.TryParse(reader["date_added"].ToString(), out AddDate);
            DateTime.TryParse(reader["scandate"].ToString(), out ScanDate);

            byte[] icon = reader["favicon"] as byte[];
            if (icon != null && icon.Length > 0)
            {
                try
                {
                    FavIcon = Image.FromStream(new MemoryStream(icon));
                }
                catch (ArgumentException) { }
            }
        }

        /// <summary>
        /// The image as PNG bytes for the favicon columns; no image gives null, stored as NULL.
        /// </summary>
        public static byte[] ImageToByte(Image img)
        {
            if (img == null) { return null; }
            using (MemoryStream ms = new MemoryStream())
            {
                new Bitmap(img).Save(ms, ImageFormat.Png);
                return ms.ToArray();
            }
        }

        /// <summary>
        /// The URL: the floating tree view's link nodes hold a bookmark in their Tag, and it opens
        /// Tag.ToString() in the browser.
        /// </summary>
        public override string ToString()
        {
            return URL;
        }
    }
}
