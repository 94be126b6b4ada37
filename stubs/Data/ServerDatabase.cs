// Stand-in for the SQL Server database CS<Kunde>, which can't be had here: a SQLite file <folder>/<catalog>.sqlite
// built from ServerDatabase.sql (schema and sample). Run `mono DataStandIn.exe <file.sqlite>` to build one.
using System;
using System.Configuration;
using System.IO;
using Mono.Data.Sqlite;

namespace DataStandIn
{
    public static class ServerDatabase
    {
        /// <summary>The folder of the server database files: appSettings key ServerDatabaseFolder of the running
        /// program, else the environment variable SERVER_DATABASE_FOLDER, else winCOMELEO/ServerDatabase in the user's
        /// application data (~/.config under Mono), the folder start.sh uses.</summary>
        public static string Folder
        {
            get
            {
                string folder = ConfigurationManager.AppSettings["ServerDatabaseFolder"];
                if (string.IsNullOrEmpty(folder)) folder = Environment.GetEnvironmentVariable("SERVER_DATABASE_FOLDER");
                if (string.IsNullOrEmpty(folder))
                    folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO", "ServerDatabase");
                return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder);
            }
        }

        /// <summary>Writes a new server database with the schema and sample data to the file.</summary>
        public static void Build(string file)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
            foreach (string old in new[] { file, file + "-wal", file + "-shm" })
                if (File.Exists(old)) File.Delete(old);
            string sql;
            using (StreamReader r = new StreamReader(typeof(ServerDatabase).Assembly.GetManifestResourceStream("ServerDatabase.sql")))
                sql = r.ReadToEnd();
            using (SqliteConnection c = new SqliteConnection("Data Source=" + file))
            {
                c.Open();
                using (SqliteCommand cmd = new SqliteCommand(sql, c))
                    cmd.ExecuteNonQuery();
            }
        }

        static int Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.Error.WriteLine("usage: mono DataStandIn.exe <folder>/<catalog>.sqlite   (e.g. ServerDatabase/CSCOMELEO.sqlite)");
                return 2;
            }
            Build(args[0]);
            return 0;
        }
    }
}
