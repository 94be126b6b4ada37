/*
 * Writes DataTable contents to semicolon-separated text files in a folder the user picks, with
 * Windows Forms messages and a tray balloon around the work. The public Generate methods check
 * their input and build a timestamped file name with GetTodayDate and GetTodayTime. They then ask
 * for a folder, show the NotifyIcon, call a private writer and report the outcome. ExportReport
 * handles the fixed Customers and Lager kinds, where Customers may follow the column order in
 * Orders.CurrentCustomerGridColumns; ExportFlexibleReport handles exports described by a
 * SettingsExport row, whose stored header and query define the output. Both writers emit a title
 * line, a blank line, a header line and one line per row.
 */
namespace WinComeleo
{
    using System;
    using System.Data;
    using System.Diagnostics;
    using System.IO;
    using System.Threading;
    using System.Windows.Forms;

    public class Export
    {
        /// <summary>
        /// Selects which header and row layout ExportReport uses, and which file prefix and
        /// progress text GenerateCsvReport sets.
        /// </summary>
        public enum ReportKind
        {
            Customers,
            Lager
        }

        /// <summary>
        /// Returns false only when the table has no columns, in which case no lines are written;
        /// otherwise it returns true after writing and closing the file. Every line is built by
        /// appending each value plus a semicolon and then cutting the last character, so columns A
        /// and B give "A;B;" and then "A;B".
        /// </summary>
        private static bool ExportReport(string filename, DataTable tbl, ReportKind kind)
        {
            bool returnvalue = true;
            StreamWriter wr = File.CreateText(filename);

            string headerrow = string.Empty;
            string datarow = string.Empty;
            int i;

            if (tbl.Columns.Count == 0)
                return false;

            // First write the header row to csv
            wr.WriteLine(kind.ToString());
            // The enum name, for example Lager, becomes the title line, and this blank line
            // separates it from the header.
            wr.WriteLine();

            switch (kind)
            {
                case ReportKind.Lager:
                    foreach (DataColumn col in tbl.Columns)
                    {
                        headerrow = headerrow + col.ColumnName + ";";
                    }
                    break;

                case ReportKind.Customers:
                    // With no grid column list set, the header lists every table column in table
                    // order; otherwise it follows the list's order, matching the data rows built
                    // below from the same list.
                    if (Orders.CurrentCustomerGridColumns == null)
                    {
                        foreach (DataColumn col in tbl.Columns)
                        {
                            headerrow = headerrow + col.ColumnName + ";";
                        }
                    }
                    else
                    {
                        for (i = 0; i < Orders.CurrentCustomerGridColumns.Length; i++)
                        {
                            // Appends the string form of the DataColumn found by this entry.
                            headerrow += tbl.Columns[Orders.CurrentCustomerGridColumns[i]] + ";";
                        }
                    }
                    break;
            }
            
            // Drops the trailing semicolon, which needs at least one name to have been appended
            // above.
            headerrow = headerrow.Substring(0, headerrow.Length - 1);
            wr.WriteLine(headerrow);

            // Then write the data rows to csv
            switch (kind)
            {
                case ReportKind.Lager:

                    foreach (DataRow row in tbl.Rows)
                    {
                        datarow = string.Empty;
                        foreach (DataColumn col in tbl.Columns)
                        {
                            // Each value is concatenated through its default string form, so a
                            // DBNull value becomes an empty field.
                            datarow = datarow + row[col.ColumnName] + ";";
                        }
                        datarow = datarow.Substring(0, datarow.Length - 1);
                        wr.WriteLine(datarow);
                    }

                    break;

                case ReportKind.Customers:

                    if (Orders.CurrentCustomerGridColumns == null)
                    {
                        foreach (DataRow row in tbl.Rows)
                        {
                            datarow = string.Empty;

                            foreach (DataColumn col in tbl.Columns)
                            {
                                datarow = datarow + row[col.ColumnName] + ";";
                            }

                            datarow = datarow.Substring(0, datarow.Length - 1);
                            wr.WriteLine(datarow);
                        }
                    }
                    else
                    {
                        // Reads each row by the same grid column entries as the header, so fields
                        // appear in the header's order and columns outside the list are left out.
                        foreach (DataRow row in tbl.Rows)
                        {
                            datarow = string.Empty;

                            for (i = 0; i < Orders.CurrentCustomerGridColumns.Length; i++)
                            {
                                datarow += row[Orders.CurrentCustomerGridColumns[i]] + ";";
                            }

                            datarow = datarow.Substring(0, datarow.Length - 1);
                            wr.WriteLine(datarow);
                        }
                    }

                    break;
            }

            // Closing flushes the buffered text, so the file is complete only after this call.
            wr.Close();

            return returnvalue;
        }

        /// <summary>
        /// Unlike ExportReport, the header comes in as one prepared string rather than from the
        /// columns, and its field count is not checked against the query's columns. Returns false
        /// only for a table without columns.
        /// </summary>
        private static bool ExportFlexibleReport(string filename, DataTable tbl, string exportName, string header)
        {
            bool returnvalue = true;
            StreamWriter wr = File.CreateText(filename);
            string headerrow = string.Empty;
            string datarow = string.Empty;

            if (tbl.Columns.Count == 0)
            {
                return false;
            }

            // First write the header row to csv
            wr.WriteLine(exportName.ToString());
            wr.WriteLine();
            headerrow = header;
            // The last character is dropped whatever it is, so a stored header of "Id;Name;" is
            // written as "Id;Name".
            headerrow = headerrow.Substring(0, headerrow.Length - 1);
            wr.WriteLine(headerrow);

            // Then write the data rows to csv
            foreach (DataRow row in tbl.Rows)
            {
                datarow = string.Empty;
                // Every column of the query result is written, in the order the query returns
                // them.
                foreach (DataColumn col in tbl.Columns)
                {
                    datarow = datarow + row[col.ColumnName] + ";";
                }
                datarow = datarow.Substring(0, datarow.Length - 1);
                wr.WriteLine(datarow);
            }

            wr.Close();
            return returnvalue;
        }
        /// <summary>
        /// Joins year, month and day with separator, padding month and day to two digits: month 3
        /// becomes "03" while 11 stays "11", and with an empty separator the parts run together as
        /// yyyyMMdd.
        /// </summary>
        public static string GetTodayDate(string separator)
        {
            DateTime now = DateTime.Now;

            string returnvalue = now.Year.ToString() + separator + ((now.Month.ToString().Length == 1) ? ("0" + now.Month.ToString()) : now.Month.ToString()) + separator + 
                                ((now.Day.ToString().Length == 1) ? ("0" + now.Day.ToString()) : now.Day.ToString());

            return returnvalue;
        }

        /// <summary>
        /// Uses the same padding for the 24-hour Hour value, minutes and seconds: 9, 5 and 7 with
        /// ":" give "09:05:07".
        /// </summary>
        public static string GetTodayTime(string separator)
        {
            DateTime now = DateTime.Now;

            string returnvalue = ((now.Hour.ToString().Length == 1) ? ("0" + now.Hour.ToString()) : now.Hour.ToString()) + separator + ((now.Minute.ToString().Length == 1) ? ("0" + now.Minute.ToString()) : now.Minute.ToString()) +
                                 separator + ((now.Second.ToString().Length == 1) ? ("0" + now.Second.ToString()) : now.Second.ToString());

            return returnvalue;
        }

        public static void GenerateCsvReport(ReportKind kind, DataTable tabledata, NotifyIcon notifier)
        {
            bool success = true;

            // An empty table stops the export before any file name, dialog or notification is
            // made.
            if (tabledata.Rows.Count == 0)
            {
                MessageBox.Show(Orders.LangArr[714], Orders.LangArr[713], MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            // With empty separators the stamp is yyyyMMdd_HHmmss, and the kind's prefix is put in
            // front of it below.
            string filename = GetTodayDate("") + "_" + GetTodayTime("") + ".csv";

            switch (kind)
            {
                case ReportKind.Customers:
                    filename = "Customers_" + filename;
                    // Falls back to built-in English text when the Orders.LangArr entry is empty;
                    // the same text goes to both the tooltip and the balloon.
                    if (!string.IsNullOrEmpty(Orders.LangArr[715]))
                        notifier.BalloonTipText = notifier.Text = Orders.LangArr[715];
                    else
                        notifier.BalloonTipText = notifier.Text = "Customers report generation is in progress ...";
                    break;

                case ReportKind.Lager:
                    filename = "StockArticles_" + filename;
                    if (!string.IsNullOrEmpty(Orders.LangArr[716]))
                        notifier.BalloonTipText = notifier.Text = Orders.LangArr[716];
                    else
                        notifier.BalloonTipText = notifier.Text = "Stock report generation is in progress ...";
                    break;
            }

            FolderBrowserDialog saveTo = new FolderBrowserDialog();

            // Cancelling or closing the dialog ends the export with a message and no file.
            if (saveTo.ShowDialog() != DialogResult.OK)
            {
                MessageBox.Show(Orders.LangArr[717], Orders.LangArr[713], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            // Adds a backslash only when the chosen path lacks one, so a drive root such as C:\
            // does not get a doubled separator.
            if (!saveTo.SelectedPath.EndsWith("\\"))
            {
                filename = saveTo.SelectedPath + "\\" + filename;
            }
            else
            {
                filename = saveTo.SelectedPath + filename;
            }

            notifier.Visible = true;
            notifier.ShowBalloonTip(100);
            // DoEvents lets pending window messages, such as drawing the balloon, be handled
            // before Thread.Sleep blocks this thread for two seconds.
            Application.DoEvents();

            Thread.Sleep(2000);
            
            try
            {
                bool result = ExportReport(filename, tabledata, kind);
                // A false result shows its own message and then also the general failure message
                // below.
                if (result == false)
                {
                    MessageBox.Show(Orders.LangArr[719], Orders.LangArr[718], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    success = false;
                }
            }
            catch
            {
                success = false;
            }

            // The icon is hidden on every path that reaches here, whether the export succeeded or
            // failed.
            notifier.Visible = false;

            if (success == false)
            {
                MessageBox.Show(Orders.LangArr[721], Orders.LangArr[718], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            if (MessageBox.Show(Orders.LangArr[722], Orders.LangArr[720], MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
            {
                // The full path is passed to Process.Start only after the user answers Yes.
                Process.Start(filename);
            }
        }

        public static void GenerateFlexibleExportReport(string _sender, NotifyIcon notifier)
        {
            bool success = true;
            int exportId;
            // _sender must parse as an integer export ID, which is then placed into the query as a
            // number.
            if (!int.TryParse(_sender, out exportId))
            {
                MessageBox.Show(Orders.LangArr[714], Orders.LangArr[713], MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            DataTable exportSettingsdt = new DataTable();
            exportSettingsdt = Database.Execute("SELECT * FROM SettingsExport WHERE ExportID = " + exportId.ToString());

            // A missing SettingsExport row ends the export with the same message as an empty
            // table.
            if (exportSettingsdt.Rows.Count == 0)
            {
                MessageBox.Show(Orders.LangArr[714], Orders.LangArr[713], MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            // ExportNameID is an index into Orders.LangArr, and the header column is picked by
            // language: if LangArrLang were "EN", the column read would be HeaderEN.
            string exportName = Orders.LangArr[Convert.ToInt32(exportSettingsdt.Rows[0]["ExportNameID"])];
            string headerLang = "Header" + Orders.LangArrLang;
            string header = exportSettingsdt.Rows[0][headerLang.ToString()].ToString();

            // ExportType supplies the extension, so the name looks like Name_yyyyMMdd_HHmmss.type.
            string filename = exportName + "_" + GetTodayDate("") + "_" + GetTodayTime("") + "." + exportSettingsdt.Rows[0]["ExportType"];

            // The progress text uses Orders.LangArr[715] when it is present, else a fallback built
            // from the export name.
            if (!string.IsNullOrEmpty(Orders.LangArr[715]))
                notifier.BalloonTipText = notifier.Text = Orders.LangArr[715];
            else
                notifier.BalloonTipText = notifier.Text = exportName + " report generation is in progress ...";

            FolderBrowserDialog saveTo = new FolderBrowserDialog();

            if (saveTo.ShowDialog() != DialogResult.OK)
            {
                MessageBox.Show(Orders.LangArr[717], Orders.LangArr[713], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            if (!saveTo.SelectedPath.EndsWith("\\"))
            {
                filename = saveTo.SelectedPath + "\\" + filename;
            }
            else
            {
                filename = saveTo.SelectedPath + filename;
            }

            notifier.Visible = true;
            notifier.ShowBalloonTip(100);
            Application.DoEvents();

            Thread.Sleep(2000);

            try
            {
                // Runs the query stored in the settings row's SelectStatement and reuses the
                // variable for its result; a failing query is caught below just like a failing
                // write.
                exportSettingsdt = Database.Execute(exportSettingsdt.Rows[0]["SelectStatement"].ToString());
                bool result = ExportFlexibleReport(filename, exportSettingsdt, exportName, header);
                if (result == false)
                {
                    MessageBox.Show(Orders.LangArr[719], Orders.LangArr[718], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    success = false;
                }
            }
            catch
            {
                success = false;
            }

            notifier.Visible = false;

            if (success == false)
            {
                MessageBox.Show(Orders.LangArr[721], Orders.LangArr[718], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            // Same closing prompt as GenerateCsvReport: the file is opened only on Yes.
            if (MessageBox.Show(Orders.LangArr[722], Orders.LangArr[720], MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
            {
                Process.Start(filename);
            }
        }
    }
}
