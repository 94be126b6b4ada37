using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using log4net;
using WinComeleo.Components;

namespace WinComeleo
{
    /// <summary>
    /// Sends one order (AuftragsID, confirmation to txtEmail/txtTelefax) or a batch (OrdersList) to
    /// the server database CS&lt;Kunde&gt;, into its tables Auftraege and Auftragspositionen. Where
    /// the setting SignatureNeeded asks for it, the customer signs here; the signature is kept in
    /// Auftraege.Signatur, which locks the order in the list. A sent order gets StatusID 2 and the
    /// time of sending as StatusText, and its PDF and data file are saved in the PDF folder.
    /// </summary>
    public class UploadForm : Form
    {
        /// <summary>StatusID of a sent order (a new one has 1).</summary>
        internal const int StatusSent = 2;
        private static readonly ILog Log = LogManager.GetLogger(typeof(UploadForm));

        public TextBox txtEmail = new TextBox();
        public TextBox txtTelefax = new TextBox();
        private Label lblOrders = new Label();
        private SignatureControl signature = new SignatureControl();
        private Button btnClear = new Button();
        private Button btnSend = new Button();
        private Button btnCancel = new Button();

        public int AuftragsID { get; set; }
        public List<int> OrdersList { get; set; }
        /// <summary>The order's signature when it is already signed; null lets the customer sign here.</summary>
        public byte[] SignatureBytes { get; set; }

        public UploadForm()
        {
            lblOrders.Location = new Point(12, 12);
            lblOrders.AutoSize = true;
            int y = 40;
            foreach (Control c in new Control[] { txtEmail, txtTelefax })
            {
                this.Controls.Add(new Label { Text = c == txtEmail ? Orders.LangArr[173] ?? "E-Mail" : Orders.LangArr[175] ?? "Telefax", Location = new Point(12, y + 3), Width = 100 });
                c.Location = new Point(120, y);
                c.Width = 280;
                y += 30;
            }
            // The pad keeps its strokes only at the size of its picture (400 x 184).
            signature.Location = new Point(12, y);
            signature.Size = new Size(400, 184);
            btnClear.Text = PartnerForm.Lang("Löschen", "Clear");
            btnClear.Location = new Point(12, y + 192);
            btnClear.Click += (s, e) => signature.Clear();

            btnSend.Text = PartnerForm.Lang("Senden", "Send");
            btnSend.Location = new Point(256, y + 192);
            btnSend.Click += btnSend_Click;
            btnCancel.Text = PartnerForm.Lang("Abbrechen", "Cancel");
            btnCancel.Location = new Point(337, y + 192);
            btnCancel.DialogResult = DialogResult.Cancel;

            this.Controls.AddRange(new Control[] { lblOrders, txtEmail, txtTelefax, signature, btnClear, btnSend, btnCancel });
            this.AcceptButton = btnSend;
            this.CancelButton = btnCancel;
            this.ClientSize = new Size(424, y + 228);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = PartnerForm.Lang("Aufträge senden", "Send orders");
            this.Load += UploadForm_Load;
        }

        private void UploadForm_Load(object sender, EventArgs e)
        {
            // In a batch each order keeps its own address, so the fields are only shown.
            txtEmail.Enabled = txtTelefax.Enabled = OrdersList == null;
            lblOrders.Text = (Orders.LangArr[325] ?? "Auftrag") + ": " + string.Join(", ", Ids());
            signature.Visible = btnClear.Visible = SignatureNeeded && SignatureBytes == null;
        }

        private List<int> Ids()
        {
            return OrdersList ?? new List<int> { AuftragsID };
        }

        private static bool SignatureNeeded
        {
            get { return (bool)Orders.GetSettingString("SignatureNeeded", Properties.Settings.Default.SignatureNeeded); }
        }

        private void btnSend_Click(object sender, EventArgs e)
        {
            string drawn = signature.Visible && signature.Lines.Count > 0 ? signature.SignatureString : null;
            string refused = null;
            try
            {
                foreach (int id in Ids())
                {
                    refused = OrdersList == null ? Send(id, txtEmail.Text.Trim(), txtTelefax.Text.Trim(), drawn) : Send(id, null, null, drawn);
                    if (refused != null)
                        break;
                }
            }
            catch (Exception ex)
            {
                refused = ex.Message;
            }
            finally
            {
                Orders.WriteOrdersFile();
            }

            if (refused != null)
            {
                MessageBox.Show(refused, Orders.LangArr[85] ?? "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Sends the order with its positions (an order needs at least one) and marks it sent. email and telefax replace the
        /// order's addresses when given; signatur signs an unsigned order. Returns why the order was
        /// refused (nothing sent), else null. Server errors are thrown, and the order stays unsent.
        /// </summary>
        internal static string Send(int auftragsID, string email, string telefax, string signatur)
        {
            DataRow order = Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + auftragsID)[0];
            DataSet sent = Orders.AuftragsDataset.Clone();
            DataRow header = sent.Tables["Auftraege"].Rows.Add(order.ItemArray);
            foreach (DataRow position in Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = " + auftragsID))
                sent.Tables["Auftragspositionen"].ImportRow(position);

            if (sent.Tables["Auftragspositionen"].Rows.Count == 0)
                return PartnerForm.Lang("Der Auftrag " + auftragsID + " hat keine Positionen.", "Order " + auftragsID + " has no positions.");
            if (email != null)
                header["KundeEmail"] = email;
            if (telefax != null)
                header["KundeTelefax"] = telefax;
            if (String.IsNullOrEmpty(header["Signatur"].ToString()) && !String.IsNullOrEmpty(signatur))
                header["Signatur"] = signatur;
            if (SignatureNeeded && String.IsNullOrEmpty(header["Signatur"].ToString()))
                return PartnerForm.Lang("Der Auftrag " + auftragsID + " muss zuerst unterschrieben werden.", "Order " + auftragsID + " must be signed first.");

            // The registry settings MengeWertPruefung and MWPruefungFuerAuftragsartID turn on the
            // minimum quantity per order (checkAuftragsMenge tells the user itself).
            string artCheck = Orders.Settings.GetSetting(Orders.ProgamSettings.MWPruefungFuerAuftragsartID);
            if (Orders.Settings.GetSetting(Orders.ProgamSettings.MengeWertPruefung).Equals("True", StringComparison.OrdinalIgnoreCase)
                && (artCheck.Length == 0 || artCheck == header["AuftragsartID"].ToString())
                && !Orders.checkAuftragsMenge(sent))
                return PartnerForm.Lang("Der Auftrag " + auftragsID + " erreicht die Mindestmenge nicht.", "Order " + auftragsID + " is below the minimum quantity.");

            string strConn = "Data Source=tcp:" + Orders.ServerAddress + "," + Orders.ServerPort +
                ";Initial Catalog=CS" + Orders.Kunde + ";" +
                "Persist Security Info=True;User ID=" + Orders.strDBUsername + ";Password='" + Orders.strDBPassword + "'";
            using (SqlConnection connection = new SqlConnection(strConn))
            {
                connection.Open();
                Dictionary<string, object> extra = new Dictionary<string, object>();
                extra["Signaturdaten"] = header["Signatur"].ToString().Length > 0 ? (object)SignatureData.GetEncodedBytes(header["Signatur"].ToString()) : DBNull.Value;
                extra["Uebertragungsdatum"] = DateTime.Now;
                Insert(connection, "Auftraege", header, extra);

                // The positions name their order by the sender's BenutzerID and AuftragsID.
                extra = new Dictionary<string, object> { { "BenutzerID", header["BenutzerID"] } };
                foreach (DataRow position in sent.Tables["Auftragspositionen"].Rows)
                    Insert(connection, "Auftragspositionen", position, extra);
            }

            order["KundeEmail"] = header["KundeEmail"];
            order["KundeTelefax"] = header["KundeTelefax"];
            order["Signatur"] = header["Signatur"];
            order["StatusID"] = StatusSent;
            order["StatusText"] = PartnerForm.Lang("Gesendet ", "Sent ") + DateTime.Now.ToString("dd.MM.yyyy HH:mm");
            // The sent order is kept as its PDF and as a file of its data in the PDF folder. It is
            // sent even where its PDF can't be made.
            try
            {
                Orders.SaveLocalPDF(auftragsID);
            }
            catch (Exception ex)
            {
                Log.Error("Fehler beim Speichern des PDF zu Auftrag " + auftragsID + ": " + ex.Message, ex);
            }
            Orders.SaveSendOrdersFile(Orders.Kunde, auftragsID, sent);
            return null;
        }

        /// <summary>
        /// Inserts the row into the server table, with the columns both have, plus the extra values
        /// of the columns the server table has.
        /// </summary>
        private static void Insert(SqlConnection connection, string table, DataRow row, Dictionary<string, object> extra)
        {
            DataTable server = new DataTable();
            new SqlDataAdapter("SELECT * FROM " + table + " WHERE 1 = 0", connection).Fill(server);

            SqlCommand insert = new SqlCommand("", connection);
            List<string> columns = new List<string>();
            List<string> parameters = new List<string>();
            foreach (DataColumn column in server.Columns)
            {
                object value;
                if (extra.ContainsKey(column.ColumnName))
                    value = extra[column.ColumnName];
                else if (row.Table.Columns.Contains(column.ColumnName))
                    value = row[column.ColumnName];
                else
                    continue;
                parameters.Add("@p" + columns.Count);
                insert.Parameters.AddWithValue(parameters[columns.Count], value ?? DBNull.Value);
                columns.Add(column.ColumnName);
            }
            insert.CommandText = "INSERT INTO " + table + " (" + string.Join(", ", columns) + ") VALUES (" + string.Join(", ", parameters) + ")";
            insert.ExecuteNonQuery();
        }
    }
}
