/*
 * Edits one row of Orders.AuftragsDataset's "Auftraege" table, which the constructor finds by
 * order ID and which Save writes back into directly. The constructor fills and lays out the
 * controls from that row, the order types and the customer's address rows. OK and "send" both run
 * SaveAndClose. SaveAndClose calls Save, which first validates the discount and dates, then writes
 * the fields and the chosen addresses through Orders and rewrites the orders file. Only on success
 * does it set UploadOrder and close with DialogResult.OK.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using WinComeleo.Utils;

namespace WinComeleo
{
    /// <summary>
    /// The header of one order: customer order number, delivery dates, order type, header discount,
    /// remark, and the delivery and invoice address among the customer's addresses. Opened from the
    /// order list (modify, with "send" offered afterwards) and for a new order from PartnerForm.
    /// </summary>
    public class Kunde : Form
    {
        /// <summary>
        /// The live row from the shared dataset, not a copy; Save changes it in place.
        /// </summary>
        private readonly DataRow order;
        /// <summary>
        /// Same order as the items of both address combo boxes, so a SelectedIndex maps straight to
        /// a row.
        /// </summary>
        private readonly List<DataRow> addresses = new List<DataRow>();
        /// <summary>
        /// Same order as cboAuftragsart's items, so Save turns SelectedIndex back into an
        /// AuftragsArt.
        /// </summary>
        private readonly List<AuftragsArt> arten = new List<AuftragsArt>();
        private Label lblCustomer = new Label();
        internal TextBox txtKundenauftrag = new TextBox();
        internal DateTimePicker dtpTerminAb = new DateTimePicker();
        internal DateTimePicker dtpTerminBis = new DateTimePicker();
        internal ComboBox cboAuftragsart = new ComboBox();
        internal TextBox txtRabatt = new TextBox();
        internal TextBox txtBemerkung = new TextBox();
        internal ComboBox cboLieferadresse = new ComboBox();
        internal ComboBox cboRechnungsadresse = new ComboBox();
        private Button btnOK = new Button();
        private Button btnSend = new Button();
        private Button btnCancel = new Button();
        private string kundeWaehrung = "";

        /// <summary>
        /// Setting it refreshes the customer label. Save does not write it to the order.
        /// </summary>
        public string KundeWaehrung
        {
            get { return kundeWaehrung; }
            set { kundeWaehrung = value; lblCustomer.Text = CustomerText(); }
        }

        /// <summary>Set when the header was saved with "send": the caller opens UploadForm.</summary>
        public bool UploadOrder { get; private set; }

        /// <summary>
        /// isModify only decides whether the "send" button is shown.
        /// </summary>
        public Kunde(int auftragsID, bool isModify)
        {
            // The ID must exist in the table; otherwise indexing the empty Select result throws.
            order = Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + auftragsID)[0];
            kundeWaehrung = order["KundeWaehrung"].ToString();

            lblCustomer.Text = CustomerText();
            lblCustomer.AutoSize = true;
            txtKundenauftrag.Text = order["Kundenauftrag"].ToString();
            dtpTerminAb.Format = dtpTerminBis.Format = DateTimePickerFormat.Short;
            // An empty date shows as today, and Save then stores it.
            dtpTerminAb.Value = order["TerminAb"] != DBNull.Value ? (DateTime)order["TerminAb"] : DateTime.Today;
            dtpTerminBis.Value = order["TerminBis"] != DBNull.Value ? (DateTime)order["TerminBis"] : DateTime.Today;

            // The order type decides articles and prices, so it can change only while the order
            // has no positions.
            cboAuftragsart.DropDownStyle = ComboBoxStyle.DropDownList;
            // If no type matches the stored ID, the selection stays -1 and Save keeps the order's
            // type.
            foreach (AuftragsArt art in Orders.AuftragsArten.Values)
            {
                arten.Add(art);
                cboAuftragsart.Items.Add(art.AuftragsartTextNLS ?? art.AuftragsArtText);
                if (order["AuftragsartID"] != DBNull.Value && art.AuftragsArtID == Convert.ToInt32(order["AuftragsartID"]))
                    cboAuftragsart.SelectedIndex = arten.Count - 1;
            }
            // Save also checks Enabled, so a disabled box never overwrites the stored type.
            cboAuftragsart.Enabled = Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = " + auftragsID).Length == 0;

            // "0.##" shows 10 as "10" and 12.5 as "12.5".
            txtRabatt.Text = order["Rabatt"] != DBNull.Value ? Convert.ToDecimal(order["Rabatt"]).ToString("0.##") : "0";
            txtBemerkung.Text = order["Bemerkung"].ToString();
            txtBemerkung.Multiline = true;

            // The addresses to choose from are the customer's rows in the local database.
            cboLieferadresse.DropDownStyle = cboRechnungsadresse.DropDownStyle = ComboBoxStyle.DropDownList;
            // Customers are loaded on first use. If they are still null afterwards, both address
            // boxes stay empty.
            if (Orders.CurrentCustomers == null)
                Orders.GetCustomers();
            if (Orders.CurrentCustomers != null)
                addresses.AddRange(Orders.CurrentCustomers.Select("KundenID = " + Convert.ToInt32(order["KundenID"])));
            foreach (DataRow address in addresses)
            {
                cboLieferadresse.Items.Add(Address(address, "Liefer"));
                cboRechnungsadresse.Items.Add(Address(address, "Rechnung"));
            }
            // The current address is found by comparing its formatted text with the candidates. No
            // match leaves -1, and Save then keeps that address. With identical texts, IndexOf
            // picks the first.
            cboLieferadresse.SelectedIndex = cboLieferadresse.Items.IndexOf(Address(order, "Liefer"));
            cboRechnungsadresse.SelectedIndex = cboRechnungsadresse.Items.IndexOf(Address(order, "Rechnung"));

            // Each AddRow adds 30 before placing a control, so the eight rows sit at y 42 to 252.
            // Adding 70 for the 60-high remark box puts the buttons at 322, which makes the client
            // area 358 high.
            int y = 12;
            this.Controls.Add(lblCustomer);
            lblCustomer.Location = new Point(12, y);
            AddRow(ref y, Orders.LangArr[324] ?? "Kundenauftrag", txtKundenauftrag);
            AddRow(ref y, PartnerForm.Lang("Termin ab", "Date from"), dtpTerminAb);
            AddRow(ref y, PartnerForm.Lang("Termin bis", "Date to"), dtpTerminBis);
            AddRow(ref y, PartnerForm.Lang("Auftragsart", "Order type"), cboAuftragsart);
            AddRow(ref y, PartnerForm.Lang("Rabatt %", "Discount %"), txtRabatt);
            AddRow(ref y, Orders.LangArr[176] ?? "Lieferadresse", cboLieferadresse);
            AddRow(ref y, Orders.LangArr[182] ?? "Rechnungsadresse", cboRechnungsadresse);
            AddRow(ref y, Orders.LangArr[148] ?? "Bemerkung", txtBemerkung);
            txtBemerkung.Height = 60;
            y += 70;

            btnOK.Text = "OK";
            // btnOK has no DialogResult of its own, so a refused Save leaves the dialog open.
            btnOK.Click += (s, e) => SaveAndClose(false);
            btnSend.Text = PartnerForm.Lang("OK + Senden", "OK + Send");
            btnSend.Width = 100;
            btnSend.Visible = isModify;
            btnSend.Click += (s, e) => SaveAndClose(true);
            btnCancel.Text = PartnerForm.Lang("Abbrechen", "Cancel");
            // Cancel closes without calling Save, so the row is left unchanged.
            btnCancel.DialogResult = DialogResult.Cancel;
            btnSend.Location = new Point(220, y);
            btnOK.Location = new Point(330, y);
            btnCancel.Location = new Point(410, y);
            this.Controls.AddRange(new Control[] { btnOK, btnSend, btnCancel });

            this.AcceptButton = btnOK;
            this.CancelButton = btnCancel;
            this.ClientSize = new Size(500, y + 36);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = (Orders.LangArr[325] ?? "Auftrag") + " " + auftragsID;
        }

        /// <summary>
        /// The label sits 3 lower to line up with the control's text. The control spans x 170 to
        /// 480 inside the 500-wide client area.
        /// </summary>
        private void AddRow(ref int y, string caption, Control control)
        {
            y += 30;
            Label label = new Label { Text = caption, Location = new Point(12, y + 3), Width = 150 };
            control.Location = new Point(170, y);
            control.Width = 310;
            this.Controls.Add(label);
            this.Controls.Add(control);
        }

        private string CustomerText()
        {
            return order["KundenID"] + "  " + order["KundeName1"] + ", " + order["KundeOrt"] + "  (" + kundeWaehrung + ")";
        }

        /// <summary>
        /// Prefix "Liefer" or "Rechnung" picks the column set. Only name 1, street, zip and city go
        /// into the text, so addresses that differ only in other columns look the same.
        /// </summary>
        private static string Address(DataRow row, string prefix)
        {
            return PartnerForm.Column(row, prefix + "Name1") + ", " + PartnerForm.Column(row, prefix + "Strasse") + ", "
                + PartnerForm.Column(row, prefix + "PLZ") + " " + PartnerForm.Column(row, prefix + "Ort");
        }

        /// <summary>
        /// UploadOrder is set before closing, so the caller can read it after ShowDialog returns.
        /// </summary>
        private void SaveAndClose(bool upload)
        {
            string error = Save();
            if (error != null)
            {
                MessageBox.Show(error, Orders.LangArr[85] ?? "Hinweis", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            UploadOrder = upload;
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Writes the fields into the order and saves the orders file. Returns the reason when a
        /// field is refused (nothing is changed then), else null.
        /// </summary>
        internal string Save()
        {
            decimal rabatt;
            // The discount must parse and lie between 0 and 100 inclusive, so "150", "-1" and
            // "abc" are refused.
            if (!decimal.TryParse(txtRabatt.Text, out rabatt) || rabatt < 0 || rabatt > 100)
                return PartnerForm.Lang("Der Rabatt muss zwischen 0 und 100 % liegen.", "The discount must be between 0 and 100 %.");
            // Only dates are compared, so equal dates are allowed.
            if (dtpTerminBis.Value.Date < dtpTerminAb.Value.Date)
                return PartnerForm.Lang("Der Termin bis liegt vor dem Termin ab.", "The delivery date to is before the date from.");

            order["Kundenauftrag"] = txtKundenauftrag.Text;
            // .Date drops the time part that the picker carries.
            order["TerminAb"] = dtpTerminAb.Value.Date;
            order["TerminBis"] = dtpTerminBis.Value.Date;
            order["Rabatt"] = rabatt;
            order["Bemerkung"] = txtBemerkung.Text;
            if (cboAuftragsart.Enabled && cboAuftragsart.SelectedIndex >= 0)
            {
                AuftragsArt art = arten[cboAuftragsart.SelectedIndex];
                order["AuftragsartID"] = art.AuftragsArtID;
                order["AuftragsartText"] = art.AuftragsartTextNLS ?? art.AuftragsArtText;
            }

            int auftragsID = Convert.ToInt32(order["AuftragsID"]);
            // The chosen row's Liefer columns go to Orders.SelectDeliveryAddress, and its Rechnung
            // columns go to Orders.SelectShippingAddress. With no selection, the address is left
            // as it is.
            if (cboLieferadresse.SelectedIndex >= 0)
            {
                DataRow a = addresses[cboLieferadresse.SelectedIndex];
                Orders.SelectDeliveryAddress(auftragsID, PartnerForm.Column(a, "LieferName1"), PartnerForm.Column(a, "LieferName2"),
                    PartnerForm.Column(a, "LieferStrasse"), PartnerForm.Column(a, "LieferPLZ"), PartnerForm.Column(a, "LieferOrt"),
                    PartnerForm.Column(a, "LieferLand"), PartnerForm.Column(a, "LieferBemerkung"));
            }
            if (cboRechnungsadresse.SelectedIndex >= 0)
            {
                DataRow a = addresses[cboRechnungsadresse.SelectedIndex];
                Orders.SelectShippingAddress(auftragsID, PartnerForm.Column(a, "RechnungName1"), PartnerForm.Column(a, "RechnungName2"),
                    PartnerForm.Column(a, "RechnungStrasse"), PartnerForm.Column(a, "RechnungPLZ"), PartnerForm.Column(a, "RechnungOrt"),
                    PartnerForm.Column(a, "RechnungLand"), PartnerForm.Column(a, "RechnungBemerkung"));
            }
            // Runs after the field and address changes, so the file holds all of them. Returning
            // null then signals success.
            Orders.WriteOrdersFile();
            return null;
        }
    }
}
