/*
 * Lets the user pick a customer from the local customer table, narrowed by a search text. As a
 * plain picker it only closes with OK on the current row. With NewOrder set, OK creates an order
 * from that row, opens the header dialog Kunde for it, and removes the order again when that
 * dialog is cancelled. The static helpers build the search filter, read customer columns that may
 * be missing, and choose German or English texts for the other forms as well.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace WinComeleo
{
    /// <summary>
    /// The customers of the local database (Orders.CurrentCustomers, table Kunden), with a search
    /// box. Each row is a customer with one delivery and one invoice address. With NewOrder set, the
    /// chosen row becomes a new order (Orders.AddNewOrder), whose header is then edited in Kunde.
    /// </summary>
    public class PartnerForm : Form
    {
        internal TextBox txtSearch = new TextBox();
        internal DataGridView gridCustomers = new DataGridView();
        private Button btnOK = new Button();
        private Button btnCancel = new Button();
        /// <summary>
        /// A view over the customer table, so sorting and the search filter never change the table
        /// itself.
        /// </summary>
        private DataView customers;

        public bool NewOrder { get; set; }

        public PartnerForm()
        {
            this.ClientSize = new Size(784, 462);
            // Customers are loaded on first use. If they are still null afterwards, an empty table
            // is used, so the form opens with an empty grid.
            if (Orders.CurrentCustomers == null)
                Orders.GetCustomers();
            customers = new DataView(Orders.CurrentCustomers ?? new DataTable());
            // Sorted by Suchname only where the local database has that column.
            if (customers.Table.Columns.Contains("Suchname"))
                customers.Sort = "Suchname";

            txtSearch.Location = new Point(12, 12);
            txtSearch.Width = 300;
            // Each change of text replaces the filter. An empty filter shows all rows.
            txtSearch.TextChanged += (s, e) => customers.RowFilter = SearchFilter(customers.Table, txtSearch.Text);

            gridCustomers.Location = new Point(12, 40);
            gridCustomers.Size = new Size(760, 380);
            gridCustomers.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            gridCustomers.ReadOnly = true;
            gridCustomers.AllowUserToAddRows = false;
            gridCustomers.AllowUserToDeleteRows = false;
            gridCustomers.MultiSelect = false;
            gridCustomers.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            gridCustomers.DataSource = customers;
            // A double-click on a row counts as OK. The header row (index -1) is ignored.
            gridCustomers.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0) btnOK.PerformClick(); };

            btnOK.Text = "OK";
            btnOK.Location = new Point(616, 430);
            btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnOK.Click += btnOK_Click;
            btnCancel.Text = Lang("Abbrechen", "Cancel");
            btnCancel.Location = new Point(697, 430);
            btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            // This DialogResult closes the form as Cancel without any code here.
            btnCancel.DialogResult = DialogResult.Cancel;

            this.Controls.AddRange(new Control[] { txtSearch, gridCustomers, btnOK, btnCancel });
            this.AcceptButton = btnOK;
            this.CancelButton = btnCancel;
            this.StartPosition = FormStartPosition.CenterParent;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // Without a current row, OK does nothing and the form stays open.
            if (gridCustomers.CurrentRow == null)
                return;

            // Without NewOrder, the form just closes with OK and the row stays current in
            // gridCustomers.
            if (NewOrder)
            {
                int auftragsID = CreateOrder(((DataRowView)gridCustomers.CurrentRow.DataBoundItem).Row);
                using (Kunde header = new Kunde(auftragsID, false))
                {
                    // A cancelled header takes its new order away again.
                    if (header.ShowDialog(this) != DialogResult.OK)
                    {
                        // The header row and its extension rows are removed outright, not marked
                        // deleted, and then the file is written without them.
                        Orders.AuftragsDataset.Tables["Auftraege"].Rows.Remove(Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + auftragsID)[0]);
                        foreach (DataRow extension in Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].Select("AuftragsID = " + auftragsID))
                            extension.Table.Rows.Remove(extension);
                        Orders.WriteOrdersFile();
                    }
                }
            }
            // OK is returned even when the new header was cancelled.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// A new order for the customer row: header from the row (Orders.AddNewOrder), saved to the
        /// orders file. Returns its AuftragsID.
        /// </summary>
        internal static int CreateOrder(DataRow customer)
        {
            // Columns the local database lacks are passed as "" or 0. VersandartID is cut to an
            // int.
            int auftragsID = Orders.AddNewOrder(Convert.ToInt32(customer["KundenID"]),
                Column(customer, "Preisliste"), Column(customer, "Waehrung"), Number(customer, "Rabatt"),
                Column(customer, "Name1"), Column(customer, "Name2"), Column(customer, "Name3"),
                Column(customer, "Strasse"), Column(customer, "PLZ"), Column(customer, "Ort"),
                Column(customer, "Laendercode"), Column(customer, "Land"), Column(customer, "Telefon"),
                Column(customer, "Mobil"), Column(customer, "Telefax"), Column(customer, "Email"),
                Column(customer, "UstID"), Column(customer, "Zahlungsbedingung1"),
                Column(customer, "Zahlungsbedingung2"), Column(customer, "Zahlungsbedingung3"),
                Column(customer, "Bemerkung"),
                Column(customer, "RechnungName1"), Column(customer, "RechnungName2"), Column(customer, "RechnungStrasse"),
                Column(customer, "RechnungPLZ"), Column(customer, "RechnungOrt"), Column(customer, "RechnungLand"),
                Column(customer, "RechnungBemerkung"),
                Column(customer, "LieferName1"), Column(customer, "LieferName2"), Column(customer, "LieferStrasse"),
                Column(customer, "LieferPLZ"), Column(customer, "LieferOrt"), Column(customer, "LieferLand"),
                Column(customer, "LieferBemerkung"),
                (int)Number(customer, "VersandartID"), Column(customer, "KundenText01"));
            // The order is written to the file before its AuftragsID is returned to the header
            // dialog.
            Orders.WriteOrdersFile();
            return auftragsID;
        }

        /// <summary>The rows whose KundenID, Suchname, Name1 or Ort contain the text.</summary>
        internal static string SearchFilter(DataTable table, string text)
        {
            // Quotes are doubled, and the characters RowFilter treats as wildcards or brackets are
            // removed. For example, O'Neil* becomes O''Neil.
            text = text.Trim().Replace("'", "''").Replace("*", "").Replace("%", "").Replace("[", "").Replace("]", "");
            if (text.Length == 0)
                return "";
            // KundenID is converted to text so that digits typed in the search box match part of
            // the number.
            string filter = "Convert(KundenID, 'System.String') LIKE '%" + text + "%'";
            foreach (string column in new[] { "Suchname", "Name1", "Ort" })
            {
                // Columns that are missing from the table are left out of the filter.
                if (table.Columns.Contains(column))
                    filter += " OR " + column + " LIKE '%" + text + "%'";
            }
            return filter;
        }

        /// <summary>German or English, as the other built-in texts choose by Orders.LangArrLang.</summary>
        internal static string Lang(string german, string english)
        {
            // Any value other than "GE", including null, gives the English text.
            return "GE".Equals(Orders.LangArrLang) ? german : english;
        }

        /// <summary>A customer column as text; "" when the local database has no such column.</summary>
        internal static string Column(DataRow row, string column)
        {
            // A DBNull value gives "" as well, because its ToString is empty.
            return row.Table.Columns.Contains(column) ? row[column].ToString() : "";
        }

        private static decimal Number(DataRow row, string column)
        {
            // A missing column or a DBNull value gives 0.
            return row.Table.Columns.Contains(column) && row[column] != DBNull.Value ? Convert.ToDecimal(row[column]) : 0;
        }
    }
}
