/*
 * Keeps a list of recently opened database paths, newest first, with no repeats and no more than
 * Constants.MAX_RECENT_DATABASES entries. AddFile reorders and trims the list.
 */
using System;
using System.Collections.Generic;

namespace StorURL
{
    /// <summary>
    /// The recently opened database files, newest first, kept in recent.xml by XmlSerializer.
    /// </summary>
    [Serializable]
    public class RecentDatabases
    {
        public List<string> RecentList;

        public RecentDatabases()
        {
            RecentList = new List<string>();
        }

        public void AddFile(string filename)
        {
            // Removing any earlier copy before inserting at the front keeps each path listed once.
            // For example, re-adding the third entry moves it to the top and the count stays the
            // same.
            RecentList.Remove(filename);
            RecentList.Insert(0, filename);
            if (RecentList.Count > Constants.MAX_RECENT_DATABASES)
            {
                RecentList.RemoveRange(Constants.MAX_RECENT_DATABASES, RecentList.Count - Constants.MAX_RECENT_DATABASES);
            }
        }

        public void Clear()
        {
            RecentList.Clear();
        }
    }
}
