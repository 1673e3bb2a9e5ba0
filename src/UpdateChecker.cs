/*
 * Asks a remote check endpoint for the latest version of this application, compares it with the
 * running product version, and offers to start an updater beside the executable when the remote
 * version is newer. A web failure ends the check early, with a message unless suppress_failure is
 * set. Any later failure in parsing or comparing goes to the outer catch and is always shown.
 * suppress_success silences only the up-to-date message. The status, update and updater dialogs
 * show regardless of either flag. The web client lives in a static field that each call replaces.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Newtonsoft.Json.Linq;
using System.Net;

namespace StorURL
{
    public static class UpdateChecker
    {
        private static string CheckDomain = "updates.software-vendor.example";
        /// <summary>
        /// The request appends "?application=" and appID, so with appID "1" the query ends in
        /// "?application=1".
        /// </summary>
        private static string CheckURL = "http://" + CheckDomain + "/check.php";
        private static string appID = "1";
        private static TOWebClient wc;

        public static void CheckForUpdates(bool suppress_success, bool suppress_failure)
        {
            // resp stays empty only when the download throws, and that path returns before any
            // parsing.
            string resp = "";
            wc = new TOWebClient();
            wc.Timeout = 2000;
            try
            {
                resp = wc.DownloadString(CheckURL + "?application=" + appID);
            }
            catch (WebException we)
            {
                // A name resolution failure gets its own wording about the internet connection.
                // Every other status is reported by its enum name.
                if (we.Status == WebExceptionStatus.NameResolutionFailure)
                {
                    if (!suppress_failure) { MessageBox.Show("Unable to resolve " + CheckDomain + " to check for updates. Your internet connection may not be available.", "Unable to check for updates", MessageBoxButtons.OK, MessageBoxIcon.Information); }
                }
                else
                {
                    if (!suppress_failure) { MessageBox.Show("Unable to check for updates, error was: " + we.Status.ToString(), "Unable to check for updates", MessageBoxButtons.OK, MessageBoxIcon.Information); }
                }
                // Returns after any web failure, shown or not, so the parser never sees the empty
                // response.
                return;
            }

            // One hidden owner keeps the dialogs below on top; it is released when the check ends.
            using (Form owner = new Form() { TopMost = true })
            try
            {
                //parse json
                JObject json = JObject.Parse(resp);
                // A status of "invalid" shows the server's message, titled with the status, and
                // ends the check without comparing versions.
                if (json["status"] != null && json["status"].ToString() == "invalid")
                {
                    MessageBox.Show(owner, json["message"].ToString(), json["status"].ToString(), MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // If "latest_version" is absent this stays empty, and splitting it yields one
                // empty part, so Convert throws and the outer catch reports it.
                string latest_version = "";

                if (json["latest_version"] != null) { latest_version = json["latest_version"].ToString(); }

                string[] local_version_array;
                // Both versions need at least four dot-separated integer parts. Fewer parts or
                // non-numeric parts throw into the catch below.
                local_version_array = Application.ProductVersion.Split('.');
                int local_first = Convert.ToInt32(local_version_array[0]);
                int local_second = Convert.ToInt32(local_version_array[1]);
                int local_third = Convert.ToInt32(local_version_array[2]);
                int local_fourth = Convert.ToInt32(local_version_array[3]);

                string[] remote_version_array;
                remote_version_array = latest_version.Split('.');
                int remote_first = Convert.ToInt32(remote_version_array[0]);
                int remote_second = Convert.ToInt32(remote_version_array[1]);
                int remote_third = Convert.ToInt32(remote_version_array[2]);
                int remote_fourth = Convert.ToInt32(remote_version_array[3]);

                if (local_first < remote_first || (local_first == remote_first && local_second < remote_second) || (local_first == remote_first && local_second == remote_second && local_third < remote_third) || (local_first == remote_first && local_second == remote_second && local_third == remote_third && local_fourth < remote_fourth))
                {
                    if (MessageBox.Show(owner, "A new version of StorURL is available." + Environment.NewLine + Environment.NewLine + Application.ProductVersion + " to " + latest_version + Environment.NewLine + Environment.NewLine + "Would you like to launch the updater now?", "New version available", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                    {
                        // The updater is looked for only in the directory of the running
                        // executable.
                        string updater_path = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Updater.exe");
                        if (File.Exists(updater_path))
                        {
                            Process process = new Process();
                            process.StartInfo.FileName = updater_path;
                            process.StartInfo.UseShellExecute = true;
                            process.StartInfo.Arguments = appID;
                            // With shell execute, the "runas" verb asks Windows to start the
                            // updater elevated.
                            process.StartInfo.Verb = "runas";
                            process.Start();

                            // The application exits as soon as the updater process has been
                            // started.
                            Application.Exit();
                        }
                        else { MessageBox.Show(owner, "The updater is not available. Please visit our website to download the latest version manually.", "Updater not available", MessageBoxButtons.OK, MessageBoxIcon.Information); }
                    }
                }
                else
                {
                    // Reached when the local version equals or exceeds the remote one.
                    if (!suppress_success) { MessageBox.Show(owner, "You are running the latest version of StorURL: " + Application.ProductVersion + ".", "Latest Version", MessageBoxButtons.OK, MessageBoxIcon.Information); }
                }
            }
            catch (Exception ex)
            {
                // Shown even when suppress_failure is set, because that flag guards only the web
                // errors above.
                MessageBox.Show(owner, "Unable to check for updates but I don't know why! :( The message is as follows:" + Environment.NewLine + ex.Message + Environment.NewLine + Environment.NewLine + "Please report this to LantaVia Software.", "Unable to check for updates", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }
    }
}
