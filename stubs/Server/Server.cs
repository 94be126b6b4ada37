// Stand-in for the order server's web services, which can't be had here: AuthService.asmx (ticket),
// MDBzipService.asmx (zipped local database), ImageService.asmx and the OfflineReport files (images and
// report files), and winComeleoVersions.svc (program update). One HttpListener on 127.0.0.1 answers the
// SOAP 1.1 requests the program's proxies send, from the server database (the data stand-in's SQLite file
// CS<Kunde>.sqlite, see stubs/Data) and from folders of sample files and update files.
// Start: mono Server.exe [port] [database folder] [files folder] [updates folder]; the database folder defaults to
// the data stand-in's folder (ServerDatabase.Folder).
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Threading;
using System.Xml;
using System.Xml.Linq;
using Mono.Data.Sqlite;

namespace WinComeleoServer
{
    public static class Program
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Tns = "http://tempuri.org/";
        static readonly XNamespace Dc = "http://schemas.datacontract.org/2004/07/cswincomversions";
        static readonly XNamespace Arr = "http://schemas.microsoft.com/2003/10/Serialization/Arrays";
        static string dataFolder, filesFolder, updatesFolder, zipFolder;

        public static void Main(string[] args)
        {
            string port = args.Length > 0 ? args[0] : "8085";
            dataFolder = Path.GetFullPath(args.Length > 1 ? args[1] : DataStandIn.ServerDatabase.Folder);
            filesFolder = Path.GetFullPath(args.Length > 2 ? args[2] : "files");
            updatesFolder = Path.GetFullPath(args.Length > 3 ? args[3] : "updates");
            zipFolder = Path.Combine(Path.GetTempPath(), "WinComeleoServer" + port);
            Directory.CreateDirectory(zipFolder);
            HttpListener listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("WinComeleo stand-in server on http://127.0.0.1:" + port + "/");
            while (true)
            {
                HttpListenerContext ctx = listener.GetContext();
                ThreadPool.QueueUserWorkItem(_ => Handle(ctx));
            }
        }

        static void Handle(HttpListenerContext ctx)
        {
            try
            {
                if (ctx.Request.HttpMethod == "GET")
                    ServeFile(ctx, Uri.UnescapeDataString(ctx.Request.Url.AbsolutePath));
                else
                {
                    XElement op = XDocument.Load(ctx.Request.InputStream).Root.Element(Soap + "Body").Elements().First();
                    Func<string, string> arg = n => (string)op.Elements().FirstOrDefault(e => e.Name.LocalName == n);
                    string host = ctx.Request.Url.Authority;
                    Reply(ctx, 200, new XElement(Tns + (op.Name.LocalName + "Response"), Answer(op.Name.LocalName, arg, host)));
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex);
                Reply(ctx, 500, new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", ex.Message)));
            }
        }

        static object Answer(string op, Func<string, string> arg, string host)
        {
            switch (op)
            {
                case "PruefTicketHolen":
                    {
                        string[] kb = arg("Benutzer").Split('#');
                        object id = Scalar(kb[0], "SELECT BenutzerID FROM {0} WHERE BenutzerName = @n AND BenutzerPasswort = @p", "@n", kb[1], "@p", arg("Passwort"));
                        return id == null ? null : new XElement(Tns + "PruefTicketHolenResult", Guid.NewGuid().ToString("N"));
                    }
                case "CreateMDB":
                    return new XElement(Tns + "CreateMDBResult", "http://" + host + "/CSWSwincomeleodbzip/files/" +
                        CreateMDB(arg("keyPointer").Split('@')[0], int.Parse(arg("BenutzerID")), arg("Passwort"), arg("Query"), int.Parse(arg("VertreterID"))));
                case "GetFileAttributes":
                case "GetFile":
                    {
                        string path = MapPath(filesFolder, arg("DateiPfad"));
                        if (!File.Exists(path))
                            return new XElement(Tns + op + "Result");
                        // The program writes Contents.Length - 1 bytes of GetFile: the file goes with one byte more.
                        return WebDatei(op + "Result", path, op == "GetFile" ? File.ReadAllBytes(path).Concat(new byte[1]).ToArray() : null);
                    }
                case "GetSubFile":
                    {
                        string path = MapPath(Path.Combine(filesFolder, arg("Kunde"), "Bilder"), arg("DateiName"));
                        return WebDatei(op + "Result", path, File.ReadAllBytes(path));
                    }
                case "ListImagesFiles":
                    return new XElement(Tns + "ListImagesFilesResult", Images(arg("Kunde")).Select(f => new XElement(Tns + "string",
                        arg("Kunde") + "\\Bilder\\" + f.Replace('/', '\\'))));
                case "ListAllImagesFiles":
                    {
                        DataSet ds = new DataSet("Bilder");
                        DataTable t = ds.Tables.Add("Bilder");
                        t.Columns.Add("n", typeof(string));
                        t.Columns.Add("t", typeof(DateTime));
                        string root = Path.Combine(filesFolder, arg("Kunde"), "Bilder");
                        foreach (string f in Images(arg("Kunde")).Where(f => f.Contains("/")))
                            t.Rows.Add(f.Replace('/', '\\'), File.GetLastWriteTime(Path.Combine(root, f)));
                        XDocument doc = new XDocument();
                        using (XmlWriter w = doc.CreateWriter())
                        {
                            w.WriteStartElement("ListAllImagesFilesResult", Tns.NamespaceName);
                            ds.WriteXmlSchema(w);
                            ds.WriteXml(w, XmlWriteMode.DiffGram);
                            w.WriteEndElement();
                        }
                        return doc.Root;
                    }
                case "CheckWinComeleoUpdate":
                    {
                        string customerFolder = Path.Combine(updatesFolder, arg("strKundeP"));
                        string baseFolder = Directory.Exists(customerFolder) ? customerFolder : updatesFolder;
                        long current = long.Parse(arg("strVersionIDP"));
                        string newest = Directory.GetDirectories(baseFolder).Select(Path.GetFileName).Where(d => Regex.IsMatch(d, "^[0-9]+$") && long.Parse(d) > current)
                            .OrderBy(long.Parse).LastOrDefault();
                        if (newest == null)
                            return null;
                        string rel = baseFolder == updatesFolder ? newest : arg("strKundeP") + "/" + newest;
                        return new object[] {
                            new XElement(Tns + "CheckWinComeleoUpdateResult", newest),
                            new XElement(Tns + "strArrFilelistP", new XAttribute(XNamespace.Xmlns + "a", Arr.NamespaceName),
                                Directory.GetFiles(Path.Combine(baseFolder, newest)).Select(f => new XElement(Arr + "string", rel + "/" + Path.GetFileName(f)))),
                            new XElement(Tns + "strUpdateFolderP", newest) };
                    }
                case "GetWinComeleoFile":
                    {
                        string path = MapPath(updatesFolder, arg("strFileNameP"));
                        // As with GetFile, the program writes Contents.Length - 1 bytes.
                        return new XElement(Tns + "GetWinComeleoFileResult", new XAttribute(XNamespace.Xmlns + "a", Dc.NamespaceName),
                            new XElement(Dc + "Contents", Convert.ToBase64String(File.ReadAllBytes(path).Concat(new byte[1]).ToArray())),
                            new XElement(Dc + "Name", Path.GetFileName(path)));
                    }
                default:
                    throw new InvalidOperationException("Unknown operation " + op);
            }
        }

        static XElement WebDatei(string element, string path, byte[] contents)
        {
            return new XElement(Tns + element, new XElement(Tns + "Name", Path.GetFileName(path)),
                contents == null ? null : new XElement(Tns + "Contents", Convert.ToBase64String(contents)),
                new XElement(Tns + "LastWriteTime", XmlConvert.ToString(File.GetLastWriteTime(path), XmlDateTimeSerializationMode.Local)));
        }

        static IEnumerable<string> Images(string kunde)
        {
            string root = Path.Combine(filesFolder, kunde, "Bilder");
            if (!Directory.Exists(root))
                return new string[0];
            return Directory.GetFiles(root, "*", SearchOption.AllDirectories).Select(f => f.Substring(root.Length + 1).Replace('\\', '/'));
        }

        // A server path such as E:\KUNDEN\<Kunde>\XML\x.png, or a path relative to the folder, as a file inside the folder.
        static string MapPath(string folder, string path)
        {
            path = path.Replace('\\', '/');
            int k = path.IndexOf("/KUNDEN/", StringComparison.OrdinalIgnoreCase);
            if (k >= 0)
                path = path.Substring(k + 8);
            string full = Path.GetFullPath(Path.Combine(folder, path.TrimStart('/')));
            if (!full.StartsWith(Path.GetFullPath(folder) + Path.DirectorySeparatorChar))
                throw new UnauthorizedAccessException(path);
            return full;
        }

        static void ServeFile(HttpListenerContext ctx, string url)
        {
            string path = null;
            Match m = Regex.Match(url, "^/CS([^/]+)_IMAGES/(.+)$", RegexOptions.IgnoreCase);
            if (m.Success)
                path = MapPath(Path.Combine(filesFolder, m.Groups[1].Value), m.Groups[2].Value);
            else if (url.StartsWith("/CSWSwincomeleodbzip/files/", StringComparison.OrdinalIgnoreCase))
                path = MapPath(zipFolder, url.Substring(27));
            if (path == null || !File.Exists(path))
            {
                ctx.Response.StatusCode = 404;
                ctx.Response.Close();
                return;
            }
            byte[] data = File.ReadAllBytes(path);
            ctx.Response.ContentType = "application/octet-stream";
            ctx.Response.Headers[HttpResponseHeader.LastModified] = File.GetLastWriteTimeUtc(path).ToString("R");
            ctx.Response.ContentLength64 = data.Length;
            ctx.Response.OutputStream.Write(data, 0, data.Length);
            ctx.Response.Close();
        }

        static void Reply(HttpListenerContext ctx, int status, XElement body)
        {
            byte[] data = System.Text.Encoding.UTF8.GetBytes(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap.NamespaceName),
                new XElement(Soap + "Body", body)).ToString(SaveOptions.DisableFormatting));
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.ContentLength64 = data.Length;
            ctx.Response.OutputStream.Write(data, 0, data.Length);
            ctx.Response.Close();
        }

        static SqliteConnection Open(string kunde)
        {
            if (!Regex.IsMatch(kunde, "^[A-Za-z0-9_]+$"))
                throw new ArgumentException("Kunde");
            string file = Path.Combine(dataFolder, "CS" + kunde + ".sqlite");
            if (!File.Exists(file))
                throw new FileNotFoundException("No server database " + file);
            SqliteConnection con = new SqliteConnection("Data Source=" + file);
            con.Open();
            return con;
        }

        // Runs the query on Win_Benutzer, or on Benutzer where the server has no Win_Benutzer (as the program does).
        static object Scalar(string kunde, string sql, params object[] pars)
        {
            using (SqliteConnection con = Open(kunde))
            {
                foreach (string table in new[] { "Win_Benutzer", "Benutzer" })
                {
                    try
                    {
                        SqliteCommand cmd = new SqliteCommand(string.Format(sql, table), con);
                        for (int i = 0; i < pars.Length; i += 2)
                            cmd.Parameters.AddWithValue((string)pars[i], pars[i + 1]);
                        return cmd.ExecuteScalar();
                    }
                    catch (SqliteException)
                    {
                    }
                }
            }
            return null;
        }

        // The tables the program's direct download copies (DownloadForm.MakeDownload), for the chosen representatives:
        // target table, then the sources to try; the first with rows is copied, else the last one (empty), unless
        // the target starts with '?' (copied only when it has rows). W = this user and representative.
        const string W = " WHERE BenutzerID = @B AND VertreterID = @V";
        const string WQ = " WHERE BenutzerID = @B AND ({Q})";
        static readonly string[][] Tables = {
            new[] { "?Verkaufseinheiten", "SELECT * FROM Verkaufseinheiten" },
            new[] { "TextTable", "SELECT * FROM Win_TextTable" + W, "SELECT * FROM TextTable" },
            new[] { "DefaultLanguage", "SELECT * FROM Win_Defaultlanguage" + W, "SELECT * FROM Defaultlanguage" },
            new[] { "Settings", "SELECT * FROM Win_Settings" + W, "SELECT * FROM Sales_Settings" },
            new[] { "?PositionSortOrder", "SELECT * FROM Win_PositionSortOrder" + W, "SELECT * FROM PositionSortOrder" },
            new[] { "?PositionSortSearch", "SELECT * FROM Win_PositionSortSearch" + W, "SELECT * FROM PositionSortSearch" },
            new[] { "LieferKW", "SELECT * FROM Win_LieferKW" + W, "SELECT *, (LieferKW || ' - ' || LieferKWText) AS Display FROM LieferKW" },
            new[] { "KundenTexte", "SELECT * FROM Win_KundenTexte" + W, "SELECT * FROM KundenTexte" },
            new[] { "TAB_Liefertermine", "SELECT * FROM Win_TAB_Liefertermine" + W, "SELECT * FROM TAB_Liefertermine" },
            new[] { "Vertreter", "SELECT * FROM Win_Vertreter" + W + " AND Gewaehlt = 1", "SELECT * FROM ViewVertreter WHERE BenutzerID = @B AND Gewaehlt = 1" },
            new[] { "AuftragsArten", "SELECT * FROM Win_AuftragsArten" + W, "SELECT * FROM AuftragsArten" },
            new[] { "Auftragstexte", "SELECT * FROM Win_Auftragstexte" + W, "SELECT * FROM Auftragstexte" },
            new[] { "Versandarten", "SELECT * FROM Win_Versandarten" + W, "SELECT * FROM Versandarten" },
            new[] { "Kunden", "SELECT * FROM Win_Kunden" + WQ, "SELECT * FROM ViewKunden WHERE BenutzerID = @B" },
            new[] { "Preislisten", "SELECT *{D} FROM Win_Preislisten" + W, "SELECT *{D} FROM Preislisten" },
            new[] { "Laender", "SELECT * FROM Win_Laender" + W, "SELECT * FROM Laender" },
            new[] { "?Win_KundeArtikelPreislisten", "SELECT * FROM Win_KundeArtikelPreislisten" + W },
            new[] { "Rabatte", "SELECT * FROM Win_Rabatte" + W, "SELECT * FROM Rabatte" },
            new[] { "?KundeRabatt", "SELECT * FROM Win_KundeRabatt" + W, "SELECT * FROM KundeRabatt" },
            new[] { "?SettingsExport", "SELECT * FROM Win_SettingsExport" + W, "SELECT * FROM SettingsExport" },
            new[] { "?KundenStatistik", "SELECT * FROM Win_KundenStatistik" + W, "SELECT * FROM KundenStatistik" },
            new[] { "?ProduktbereicheKunden", "SELECT * FROM Win_ProduktbereicheKunden" + W, "SELECT * FROM ProduktbereicheKunden" + W },
            new[] { "Produktbereiche", "SELECT * FROM ViewProduktbereicheArtikel" + WQ },
            new[] { "ArtikelLieferKW", "SELECT * FROM ViewArtikelLieferKWFarbe" + WQ, "SELECT * FROM ViewArtikelLieferKW" + WQ },
            new[] { "LagerProduktbereiche", "SELECT * FROM ViewProduktbereicheLager" + WQ },
            new[] { "ArtikelEAN", "SELECT * FROM Win_ArtikelEAN" + W, "SELECT * FROM ArtikelEAN" },
            new[] { "?Artikel_Groessentexte", "SELECT * FROM Artikel_Groessentexte" },
            new[] { "?PositionsDateSettings", "SELECT * FROM PositionsDateSettings" },
            new[] { "?UebersetzungGroessen", "SELECT * FROM UebersetzungGroessen" + W },
            new[] { "?Win_UebersetzungGroessen", "SELECT * FROM Win_UebersetzungGroessen" + W },
            new[] { "?LaenderMWST", "SELECT * FROM LaenderMWST" },
            new[] { "?KundeLaendercode", "SELECT * FROM KundeLaendercode" },
            new[] { "?Kundenartikelnummer", "SELECT * FROM View_Kundenartikelnummer" },
            new[] { "?DruckArten", "SELECT * FROM DruckArten" },
            new[] { "?DruckSort", "SELECT * FROM DruckSort" },
            new[] { "?Artikel_KundenArtikel", "SELECT * FROM Artikel_KundenArtikel" },
            new[] { "?Artikel_KundenArtikelNummer", "SELECT * FROM Artikel_KundenArtikelNummer" },
        };

        // Builds the local database of the chosen representatives, zips it and answers the zip's file name.
        static string CreateMDB(string kunde, int benutzerID, string passwort, string query, int vertreterID)
        {
            if (Scalar(kunde, "SELECT BenutzerID FROM {0} WHERE BenutzerID = @b AND BenutzerPasswort = @p", "@b", benutzerID, "@p", passwort) == null)
                throw new UnauthorizedAccessException("Login failed");
            // The chosen representatives come as "VertreterID = 3 OR VertreterID = 5": only their numbers are taken.
            string q = string.Join(" OR ", Regex.Matches(query ?? "", @"VertreterID\s*=\s*(\d+)").Cast<Match>().Select(m => "VertreterID = " + int.Parse(m.Groups[1].Value)));
            if (q.Length == 0)
                throw new ArgumentException("No representative chosen");
            string name = "CS" + kunde + "_" + benutzerID + "_" + DateTime.Now.Ticks + ".mdb";
            string file = Path.Combine(zipFolder, name);
            using (SqliteConnection con = Open(kunde))
            {
                foreach (string table in new[] { "Win_BenutzerVertreter", "BenutzerVertreter" })
                    Exec(con, "UPDATE " + table + " SET Gewaehlt = 0 WHERE BenutzerID = @B; UPDATE " + table +
                        " SET Gewaehlt = 1, LetzterDownloadStart = datetime('now', 'localtime') WHERE BenutzerID = @B AND (" + q + ")", benutzerID, vertreterID);
                Exec(con, "ATTACH DATABASE '" + file.Replace("'", "''") + "' AS L", 0, 0);
                string fromDate = kunde == "COMELEO" ? ", datetime(date('now', 'localtime')) AS FromDate" : "";
                foreach (string[] t in Tables)
                    Copy(con, t[0], t.Skip(1).Select(s => s.Replace("{Q}", q).Replace("{D}", fromDate)).ToArray(), benutzerID, vertreterID);
                DataTable arten = new DataTable();
                new SqliteDataAdapter(new SqliteCommand("SELECT * FROM L.AuftragsArten", con)).Fill(arten);
                foreach (DataRow a in arten.Rows)
                {
                    Copy(con, a["ClientArtikelTable"].ToString(), new[] { "SELECT * FROM " + a["ArtikelTabelle"] + WQ.Replace("{Q}", q) }, benutzerID, vertreterID);
                    string where = a["ClientPreislisteTable"].ToString().Contains("Win_") ? WQ.Replace("{Q}", q) : "";
                    Copy(con, a["ClientPreislisteTable"].ToString(), new[] { "SELECT * FROM " + a["PreislistenTabelle"] + "_FromDate" + where,
                        "SELECT * FROM " + a["PreislistenTabelle"] + where }, benutzerID, vertreterID);
                    if (arten.Columns.Contains("ClientPreislisteVKTable") && a["ClientPreislisteVKTable"].ToString().Trim().Length > 0)
                        Copy(con, a["ClientPreislisteVKTable"].ToString(), new[] { "SELECT * FROM " + a["PreislistenVKTabelle"] +
                            (a["ClientPreislisteVKTable"].ToString().Contains("Win_") ? WQ.Replace("{Q}", q) : "") }, benutzerID, vertreterID);
                }
                Exec(con, "DETACH DATABASE L", 0, 0);
            }
            using (ZipArchive zip = ZipFile.Open(file + ".zip", ZipArchiveMode.Create))
                zip.CreateEntryFromFile(file, name);
            File.Delete(file);
            return name + ".zip";
        }

        static void Copy(SqliteConnection con, string target, string[] sources, int benutzerID, int vertreterID)
        {
            bool optional = target.StartsWith("?");
            target = target.TrimStart('?');
            if (!Regex.IsMatch(target, "^[A-Za-z0-9_]+$"))
                throw new ArgumentException(target);
            string chosen = null;
            foreach (string sql in sources)
            {
                try
                {
                    long n = Convert.ToInt64(Command(con, "SELECT COUNT(*) FROM (" + sql + ")", benutzerID, vertreterID).ExecuteScalar());
                    if (n > 0 || (!optional && sql == sources.Last()))
                    {
                        chosen = sql;
                        break;
                    }
                }
                catch (SqliteException)
                {
                }
            }
            if (chosen == null)
                return;
            List<string> columns = new List<string>();
            using (SqliteDataReader r = Command(con, chosen + " LIMIT 0", benutzerID, vertreterID).ExecuteReader())
                for (int i = 0; i < r.FieldCount; i++)
                    columns.Add("[" + r.GetName(i) + "] " + r.GetDataTypeName(i));
            Exec(con, "DROP TABLE IF EXISTS L.[" + target + "]; CREATE TABLE L.[" + target + "] (" + string.Join(", ", columns) + ")", 0, 0);
            Exec(con, "INSERT INTO L.[" + target + "] " + chosen, benutzerID, vertreterID);
        }

        static SqliteCommand Command(SqliteConnection con, string sql, int benutzerID, int vertreterID)
        {
            SqliteCommand cmd = new SqliteCommand(sql, con);
            cmd.Parameters.AddWithValue("@B", benutzerID);
            cmd.Parameters.AddWithValue("@V", vertreterID);
            return cmd;
        }

        static void Exec(SqliteConnection con, string sql, int benutzerID, int vertreterID)
        {
            try
            {
                Command(con, sql, benutzerID, vertreterID).ExecuteNonQuery();
            }
            catch (SqliteException ex)
            {
                if (sql.StartsWith("UPDATE"))
                    return;
                throw new InvalidOperationException(ex.Message + ": " + sql, ex);
            }
        }
    }
}
