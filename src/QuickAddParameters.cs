namespace StorURL
{
    /// <summary>
    /// What the quick add worker needs: the category to add to and the dropped URL.
    /// </summary>
    public class QuickAddParameters
    {
        public long Parent;
        public string URL;

        public QuickAddParameters(long parent, string url)
        {
            Parent = parent;
            URL = url;
        }
    }
}
