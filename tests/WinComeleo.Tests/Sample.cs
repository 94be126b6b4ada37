using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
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

    /// <summary>
    /// Works the dialogs the screens' code opens, as a user would: each step waits for the topmost
    /// open form to be of its kind. After 20 s every dialog still open is closed.
    /// </summary>
    internal class Dialogs
    {
        private readonly Queue<KeyValuePair<Func<Form, bool>, Action<Form>>> steps = new Queue<KeyValuePair<Func<Form, bool>, Action<Form>>>();

        public Dialogs Then<T>(Action<T> step) where T : Form
        {
            steps.Enqueue(new KeyValuePair<Func<Form, bool>, Action<Form>>(f => f is T, f => step((T)f)));
            return this;
        }

        /// <summary>A message box, answered with the button of that text.</summary>
        public Dialogs ThenAnswer(string button)
        {
            steps.Enqueue(new KeyValuePair<Func<Form, bool>, Action<Form>>(f => f.GetType().Name.Contains("MessageBox"),
                f => f.Controls.OfType<Button>().First(b => b.Text == button).PerformClick()));
            return this;
        }

        /// <summary>Runs the screen's code while the steps are worked; the form kept is left open.</summary>
        public void Run(Action screen, Form keep)
        {
            int ticks = 0;
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // Between one dialog closing and the next opening no form may be open.
                if (Application.OpenForms.Count == 0)
                    return;
                Form top = Application.OpenForms[Application.OpenForms.Count - 1];
                if (++ticks > 200)
                {
                    timer.Stop();
                    for (int i = Application.OpenForms.Count - 1; i >= 0; i--)
                        if (Application.OpenForms[i] != keep) Application.OpenForms[i].Close();
                }
                else if (steps.Count > 0 && top.Visible && steps.Peek().Key(top))
                {
                    // Run after the tick: a message box opened by the step must not block the timer.
                    Action<Form> step = steps.Dequeue().Value;
                    top.BeginInvoke((MethodInvoker)(() => step(top)));
                }
            };
            timer.Start();
            try { screen(); }
            finally { timer.Stop(); }
            Assert.AreEqual(0, steps.Count, "dialog steps left");
        }
    }
}
