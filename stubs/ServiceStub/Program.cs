// Stands in for the two outside services the StorURL programs call at fixed addresses:
// - the update service, http://updates.software-vendor.example/check.php?application=ID (UpdateChecker.cs,
//   the VB program's CheckUpdatesInvoke): {"latest_version": "a.b.c.d"} for an id in versions.txt,
//   {"status": "invalid", "message": "..."} for any other id.
// - StorURL Online, https://suonline.example/sync.php (the VB program's ImportSUOnline and mnuExportSUOnline;
//   http:// for the C# Import > StorURL Online > From Website): a form POST with username, password and fromdesktop
//   answers the account's stored bookmarks, one row a bookmark: title TAB url TAB description (line breaks
//   written as "[][]") TAB online category, each row ending in "\n". A POST that also holds the form field
//   "bookmarks" with rows in that form (the export) stores them for the account in place of the old ones
//   and answers "OK " and their count. Wrong credentials answer "ERR " and the reason.
// Usage: mono ServiceStub.exe PORT [DATA_FOLDER]
// It listens on 127.0.0.1:PORT as the programs' HTTP proxy (http_proxy=http://127.0.0.1:PORT), so the full
// URL arrives in the request line. An https address arrives as CONNECT host:443: the stand-in answers it, then
// speaks TLS itself with the certificate in suonline.pfx (beside ServiceStub.exe), which Mono trusts once
// `cert-sync --user suonline.pem` has added it to the user's store. DATA_FOLDER (by default the folder of
// ServiceStub.exe) holds versions.txt, accounts.txt (user name TAB password) and bookmarks/<user name>.txt, all
// read again on every request.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;

namespace ServiceStub
{
    class Program
    {
        static string dataFolder;

        static void Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("Usage: mono ServiceStub.exe PORT [DATA_FOLDER]");
                Environment.Exit(2);
            }
            dataFolder = Path.GetFullPath(args.Length > 1 ? args[1] : AppDomain.CurrentDomain.BaseDirectory);
            TcpListener listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
            listener.Start();
            Console.WriteLine("Listening on 127.0.0.1:" + args[0] + ", data in " + dataFolder);
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                ThreadPool.QueueUserWorkItem(delegate { Serve(client); });
            }
        }

        // Reads one request (request line, headers, form body) and writes one answer, then closes. A CONNECT
        // is answered, and the request that follows inside TLS is served.
        static void Serve(TcpClient client)
        {
            using (client)
            using (Stream plain = client.GetStream())
            {
                Stream stream = plain;
                string scheme = "http://";
                try
                {
                    StreamReader reader = new StreamReader(stream, Encoding.ASCII);
                    string[] requestLine;
                    Dictionary<string, string> headers;
                    while (true)
                    {
                        requestLine = (reader.ReadLine() ?? "").Split(' ');
                        if (requestLine.Length < 3) return;
                        headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                        string line;
                        while (!string.IsNullOrEmpty(line = reader.ReadLine()))
                        {
                            int colon = line.IndexOf(':');
                            if (colon > 0) headers[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
                        }
                        if (requestLine[0] != "CONNECT") break;
                        Write(stream, Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established\r\n\r\n"));
                        SslStream tls = new SslStream(plain);
                        tls.AuthenticateAsServer(new X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "suonline.pfx"), ""));
                        stream = tls;
                        scheme = "https://";
                        reader = new StreamReader(stream, Encoding.ASCII);
                    }
                    string body = "";
                    if (headers.ContainsKey("Content-Length"))
                    {
                        if (headers.ContainsKey("Expect")) Write(stream, Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue\r\n\r\n"));
                        char[] buffer = new char[int.Parse(headers["Content-Length"])];
                        int read = 0;
                        while (read < buffer.Length)
                        {
                            int n = reader.Read(buffer, read, buffer.Length - read);
                            if (n == 0) break;
                            read += n;
                        }
                        body = new string(buffer, 0, read);
                    }

                    string target = requestLine[1];
                    Uri url = new Uri(target.StartsWith("/") ? scheme + (headers.ContainsKey("Host") ? headers["Host"] : "localhost") + target : target);
                    int status = 200;
                    string contentType = "text/plain", answer;
                    if (url.Host == "updates.software-vendor.example" && url.AbsolutePath == "/check.php")
                    {
                        contentType = "application/json";
                        answer = Check(ParseForm(url.Query.TrimStart('?')));
                    }
                    else if (url.Host == "suonline.example" && url.AbsolutePath == "/sync.php")
                        answer = Sync(ParseForm(body));
                    else
                    {
                        status = 404;
                        answer = "Not found: " + url;
                    }
                    Console.WriteLine(requestLine[0] + " " + url + " -> " + status);

                    byte[] content = Encoding.UTF8.GetBytes(answer);
                    Write(stream, Encoding.ASCII.GetBytes("HTTP/1.1 " + status + (status == 200 ? " OK" : " Not Found") + "\r\nContent-Type: " + contentType + "; charset=utf-8\r\nContent-Length: " + content.Length + "\r\nConnection: close\r\n\r\n"));
                    Write(stream, content);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine(ex.Message);
                }
            }
        }

        // check.php: the latest version of the application id, from versions.txt ("id = version" lines).
        static string Check(Dictionary<string, string> query)
        {
            string id;
            query.TryGetValue("application", out id);
            foreach (string[] entry in ReadEntries("versions.txt", '='))
            {
                if (entry.Length == 2 && entry[0].Trim() == id)
                    return "{\"latest_version\": \"" + entry[1].Trim() + "\"}";
            }
            return "{\"status\": \"invalid\", \"message\": \"Unknown application id: " + (id ?? "").Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"}";
        }

        // sync.php: checks the account in accounts.txt, then stores the posted rows or answers the stored ones.
        static string Sync(Dictionary<string, string> form)
        {
            string user, password, rows;
            form.TryGetValue("username", out user);
            form.TryGetValue("password", out password);
            bool known = false;
            foreach (string[] entry in ReadEntries("accounts.txt", '\t'))
            {
                if (entry.Length == 2 && entry[0] == user && entry[1] == password) known = true;
            }
            if (!known) return "ERR The user name or password is wrong.";

            string file = Path.Combine(Path.Combine(dataFolder, "bookmarks"), user + ".txt");
            if (form.TryGetValue("bookmarks", out rows))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                File.WriteAllText(file, rows);
                return "OK " + rows.Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries).Length;
            }
            return File.Exists(file) ? File.ReadAllText(file) : "";
        }

        // The lines of a data file split at the separator, leaving out blank lines and "#" comments.
        static List<string[]> ReadEntries(string name, char separator)
        {
            List<string[]> entries = new List<string[]>();
            foreach (string line in File.ReadAllLines(Path.Combine(dataFolder, name)))
            {
                if (line.Trim().Length > 0 && !line.StartsWith("#")) entries.Add(line.Split(new[] { separator }, 2));
            }
            return entries;
        }

        // Decodes a query string or an application/x-www-form-urlencoded body.
        static Dictionary<string, string> ParseForm(string text)
        {
            Dictionary<string, string> values = new Dictionary<string, string>();
            foreach (string pair in text.Split('&'))
            {
                if (pair.Length == 0) continue;
                int eq = pair.IndexOf('=');
                string key = WebUtility.UrlDecode(eq < 0 ? pair : pair.Substring(0, eq));
                values[key] = eq < 0 ? "" : WebUtility.UrlDecode(pair.Substring(eq + 1));
            }
            return values;
        }

        static void Write(Stream stream, byte[] bytes)
        {
            stream.Write(bytes, 0, bytes.Length);
        }
    }
}
