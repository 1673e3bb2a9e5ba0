/*
 * Downloads a page, parses it with HtmlAgilityPack and keeps its title and its description and
 * keywords meta tags, with entities decoded and spaces trimmed. Any failure, in the download or in
 * the parsing, is swallowed. A field with nothing found keeps its empty string.
 */
using System;
using System.Text;
using HtmlAgilityPack;

namespace StorURL
{
    /// <summary>
    /// The title, meta description and meta keywords of a web page.
    /// </summary>
    public class DocumentDetails
    {
        public string Title = string.Empty;
        public string Description = string.Empty;
        public string Keywords = string.Empty;

        /// <summary>
        /// Fetches the page and reads its details; a page that can't be fetched gives empty ones.
        /// </summary>
        public static DocumentDetails GetDetails(string url)
        {
            DocumentDetails details = new DocumentDetails();
            try
            {
                TOWebClient client = new TOWebClient();
                client.Encoding = Encoding.UTF8;
                HtmlDocument document = new HtmlDocument();
                document.LoadHtml(client.DownloadString(url));

                HtmlNode title = document.DocumentNode.SelectSingleNode("//title");
                if (title != null) { details.Title = HtmlEntity.DeEntitize(title.InnerText).Trim(); }

                HtmlNodeCollection metas = document.DocumentNode.SelectNodes("//meta");
                if (metas != null)
                {
                    foreach (HtmlNode meta in metas)
                    {
                        string content = HtmlEntity.DeEntitize(meta.GetAttributeValue("content", string.Empty)).Trim();
                        // Names are compared in lower case, so name="Description" also counts. A
                        // meta without a name matches nothing, and when a page repeats one, the
                        // last one wins.
                        switch (meta.GetAttributeValue("name", string.Empty).ToLower())
                        {
                            case "description": details.Description = content; break;
                            case "keywords": details.Keywords = content; break;
                        }
                    }
                }
            }
            catch (Exception) { }
            // Fields read before a failure are kept, so a page that breaks after its title still
            // gives that title.
            return details;
        }
    }
}
