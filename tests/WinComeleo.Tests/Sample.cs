using System;
using System.Data;
using System.IO;
using DataStandIn;
using NUnit.Framework;

namespace WinComeleo.Tests
{
    /// <summary>
    /// What the tests prepare alike: empty orders in the layout of the orders file, and the sample
    /// server database as a customer's local database.
    /// </summary>
    internal static class Sample
    {
        public static void OpenOrders(string dir)
        {
            Global.DataLocation = dir;
            Orders.Init(dir);
            Orders.AuftragsDataset = new DataSet();
            Orders.AuftragsDataset.ReadXmlSchema(Path.Combine(TestContext.CurrentContext.TestDirectory, "CSDataSetV21.xsd"));
            DataTable extensions = Orders.AuftragserweiterungenDataset.Tables.Add("Auftragserweiterungen");
            extensions.Columns.Add("AuftragsID", typeof(int));
            extensions.Columns.Add("ErweiterungsName");
            extensions.Columns.Add("ErweiterungsWert");
        }

        /// <summary>Builds the local database of the customer in the data folder and returns its file.</summary>
        public static string BuildDatabase(string kunde)
        {
            string mdb = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "winCOMELEO", "winCOMELEO", kunde + ".mdb");
            ServerDatabase.Build(mdb);
            return mdb;
        }

        public static void DeleteDatabase(string mdb)
        {
            Database.Disconnect(false);
            foreach (string file in new[] { mdb, mdb + "-wal", mdb + "-shm" })
                File.Delete(file);
        }
    }
}
