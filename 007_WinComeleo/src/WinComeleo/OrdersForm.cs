/*
 * Shows the positions of one order in a list and finds articles to add to it. The three filter
 * boxes cascade: filter 1 refills filter 2 and empties filter 3, filter 2 refills filter 3 and
 * lists articles, and filter 3 lists articles; the search box lists articles by the chosen kind.
 * Adding, changing, deleting and pasting positions work on the rows of Orders.AuftragsDataset,
 * then Save writes the orders file and LoadPositions rebuilds the list and its totals from those
 * rows. The order's properties (AuftragsID, AuftragsArt, dates, discount) are read on Load, so the
 * caller sets them before the form is shown. Global.OffeneFenster, Global.decKopfRabatt and
 * GlobalClipboard are shared with the rest of the program.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using WinComeleo.Components;
using WinComeleo.Utils;

namespace WinComeleo
{
    /// <summary>
    /// The positions of one order (lstPositionen, one ArtikelsListItem per row of
    /// Auftragspositionen) and the article picker above them: the three search filters of the local
    /// database (Database.GetFilter1-3), a search by article group, article, description or barcode,
    /// and the articles found (gridArtikel). An article opens PositionForm for a new position, a
    /// position opens it for a change, and several selected positions open MultiSelectedPositionForm
    /// first. Every change goes into Orders.AuftragsDataset and the orders file.
    /// </summary>
    public class OrdersForm : Form
    {
        /// <summary>
        /// Read-only. No code in this class writes its text, so whatever it shows is set from
        /// outside.
        /// </summary>
        public TextBox textBox1 = new TextBox();
        /// <summary>Set when the order list opened this window for a search (F3): the search box gets the focus.</summary>
        public bool _bSearchCall;

        /// <summary>
        /// Each filter box offers only the values of its query, and the chosen texts of the boxes
        /// before it narrow the next query.
        /// </summary>
        internal ComboBox cbFilter1 = new ComboBox();
        internal ComboBox cbFilter2 = new ComboBox();
        internal ComboBox cbFilter3 = new ComboBox();
        /// <summary>
        /// Its SelectedIndex is passed as the kind to FindArticles, so the items added below must
        /// stay in the order group, article, description, barcode.
        /// </summary>
        internal ComboBox cbSearchKind = new ComboBox();
        /// <summary>
        /// Keys it passes on go to gridArtikel (PassControl), which is how Return in the search box
        /// adds the current article.
        /// </summary>
        internal SearchTextBox txtSearch = new SearchTextBox();
        /// <summary>
        /// Bound to the first table of the last search. Its columns are fixed by DataPropertyName,
        /// so a result without one of those columns leaves that column empty.
        /// </summary>
        internal DataGridView gridArtikel = new DataGridView();
        internal WCArtikelsListBox lstPositionen = new WCArtikelsListBox();
        private Button btnAdd = new Button();
        private Panel panSearch = new Panel();
        private Panel panTotals = new Panel();
        private Label lblGesamt = new Label();
        private TreeView tvTotals = new TreeView();
        /// <summary>
        /// Per-size totals of a tree node. Hidden until a third-level node is clicked and the
        /// ShowTotalPerSize setting is on.
        /// </summary>
        private DataGridView grSizes = new DataGridView();
        private StatusStrip statusStrip1 = new StatusStrip();
        private ToolStripStatusLabel lblStatus = new ToolStripStatusLabel();

        /// <summary>
        /// The key of every Select on Auftraege and Auftragspositionen in this form. New and pasted
        /// positions are given it as well.
        /// </summary>
        public int AuftragsID { get; set; }
        public string KundeWaehrung { get; set; } = "";
        public int KundenID { get; set; }
        /// <summary>
        /// TerminAb and TerminBis fill in the delivery dates of a new position whose article has
        /// none, and they narrow every article query.
        /// </summary>
        public DateTime TerminAb { get; set; } = DateTime.Today;
        public DateTime TerminBis { get; set; } = DateTime.Today;
        public string KopfterminText { get; set; } = "";
        public string Kopftermin { get; set; } = "";
        /// <summary>
        /// Header discount in percent. Load and every Activated copy it into Global.decKopfRabatt,
        /// and ShowTotals applies it to the total value.
        /// </summary>
        public decimal OrderRabatt { get; set; }
        public int AuftragsartID { get; set; }
        public AuftragsArt AuftragsArt { get; set; }
        public int ProduktbereichID { get; set; }
        public string ProduktbereichText { get; set; } = "";

        /// <summary>
        /// existingOrders is handed to the position list only. The constructor builds the layout
        /// and wires every event, and none of it queries data until Load.
        /// </summary>
        public OrdersForm(bool existingOrders)
        {
            textBox1.ReadOnly = true;
            textBox1.SetBounds(8, 8, 420, 20);
            cbFilter1.SetBounds(8, 36, 200, 21);
            cbFilter2.SetBounds(216, 36, 200, 21);
            cbFilter3.SetBounds(424, 36, 200, 21);
            cbSearchKind.SetBounds(8, 64, 150, 21);
            txtSearch.SetBounds(166, 64, 250, 20);
            btnAdd.SetBounds(424, 63, 120, 23);
            // DropDownList allows only values from the list, so the Text of a filter box is always
            // a value that Fill put there, or empty.
            foreach (ComboBox box in new[] { cbFilter1, cbFilter2, cbFilter3, cbSearchKind })
                box.DropDownStyle = ComboBoxStyle.DropDownList;
            cbSearchKind.Items.AddRange(new object[] { PartnerForm.Lang("Artikelgruppe", "Article group"), PartnerForm.Lang("Artikel", "Article"),
                PartnerForm.Lang("Bezeichnung", "Description"), "Barcode" });
            // Index 0 makes searching by article group the default.
            cbSearchKind.SelectedIndex = 0;
            btnAdd.Text = PartnerForm.Lang("Übernehmen", "Add");
            panSearch.Controls.AddRange(new Control[] { textBox1, cbFilter1, cbFilter2, cbFilter3, cbSearchKind, txtSearch, btnAdd });
            panSearch.Dock = DockStyle.Top;
            panSearch.Height = 94;

            gridArtikel.Dock = DockStyle.Top;
            gridArtikel.Height = 200;
            gridArtikel.ReadOnly = true;
            gridArtikel.AllowUserToAddRows = false;
            gridArtikel.AllowUserToDeleteRows = false;
            gridArtikel.MultiSelect = false;
            gridArtikel.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            gridArtikel.AutoGenerateColumns = false;
            foreach (string column in new[] { "Artikel", "Bezeichnung1", "Farbnummer", "Farbe", "LfzText", "VKPreis" })
                gridArtikel.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = column, HeaderText = column, Name = column });
            txtSearch.PassControl = gridArtikel;

            lstPositionen.Dock = DockStyle.Fill;
            lstPositionen.ExistingOrders = existingOrders;
            // Insert, insert-position, delete and modify are all switched on for the list.
            lstPositionen.CanInsert = lstPositionen.CanInsertPos = lstPositionen.CanDelete = lstPositionen.CanModify = true;
            lstPositionen.AllowMultiSelect = true;

            lblGesamt.Dock = DockStyle.Top;
            lblGesamt.Height = 60;
            tvTotals.Dock = DockStyle.Fill;
            grSizes.Dock = DockStyle.Bottom;
            grSizes.Height = 90;
            grSizes.Visible = false;
            grSizes.ReadOnly = true;
            grSizes.AllowUserToAddRows = false;
            panTotals.Controls.AddRange(new Control[] { tvTotals, grSizes, lblGesamt });
            panTotals.Dock = DockStyle.Right;
            panTotals.Width = 260;
            statusStrip1.Items.Add(lblStatus);

            // Docking runs from the last control added to the first, so the list fills what is left.
            this.Controls.AddRange(new Control[] { lstPositionen, gridArtikel, panSearch, panTotals, statusStrip1 });
            this.ClientSize = new Size(980, 600);

            // Filter 3 is emptied because its values depend on filter 2, which is refilled here
            // and has no selection yet.
            cbFilter1.SelectedIndexChanged += (s, e) => { Fill(cbFilter2, Database.GetFilter2(FilterProduktbereichID, AuftragsArt, cbFilter1.Text, KopfterminText, TerminAb, TerminBis, AuftragsID)); cbFilter3.Items.Clear(); };
            // A choice in filter 2 refills filter 3 and also lists the articles that match the
            // first two filters, so a third filter is not needed before adding.
            cbFilter2.SelectedIndexChanged += (s, e) =>
            {
                Fill(cbFilter3, Database.GetFilter3(FilterProduktbereichID, AuftragsArt, cbFilter1.Text, cbFilter2.Text, KopfterminText, TerminAb, TerminBis, AuftragsID));
                ShowArticles(Database.GetArtikelBy2Filtern(ProduktbereichID, AuftragsArt, cbFilter1.Text, cbFilter2.Text, KopfterminText, Kopftermin, TerminAb, TerminBis, AuftragsID));
            };
            cbFilter3.SelectedIndexChanged += (s, e) => ShowArticles(Database.GetArtikelBy3Filtern(ProduktbereichID, AuftragsArt, cbFilter1.Text, cbFilter2.Text, cbFilter3.Text, KopfterminText, Kopftermin, TerminAb, TerminBis, AuftragsID));
            // Each change of text runs a new query. A blank text leaves the grid showing the last
            // result.
            txtSearch.TextChanged += (s, e) => { if (txtSearch.Text.Trim().Length > 0) ShowArticles(FindArticles(cbSearchKind.SelectedIndex, txtSearch.Text.Trim())); };
            // RowIndex is -1 for the header row, so a double-click on the header adds nothing.
            gridArtikel.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0) AddCurrentArticle(); };
            // Return typed in the search box reaches the grid too (SearchTextBox.PassControl).
            gridArtikel.KeyDown += (s, e) => { if (e.KeyCode == Keys.Return) { e.Handled = true; AddCurrentArticle(); } };
            btnAdd.Click += (s, e) => AddCurrentArticle();
            tvTotals.NodeMouseClick += tvTotals_NodeMouseClick;

            // Selecting a row and modifying a row both open the change dialog for all selected
            // positions.
            lstPositionen.DoSelectRow += (s, e) => ChangeSelectedPositions();
            lstPositionen.DoModifyRow += (s, e) => ChangeSelectedPositions();
            lstPositionen.DoInsertRow += (s, e) => AddCurrentArticle();
            // Insert-position in the list sends the focus to the search box, where the next
            // article is looked for.
            lstPositionen.DoInsertPosRow += (s, e) => txtSearch.Focus();
            lstPositionen.DoDeleteRow += (s, e) => DeleteSelectedPositions();
            lstPositionen.DoEditDelete += (s, e) => DeleteSelectedPositions();
            // The clipboard gets a new list, so a later change of the selection does not change
            // it. The items in it are the same objects as in the list.
            lstPositionen.DoEditCopy += (s, e) => GlobalClipboard.SelectedItems = new List<ArtikelsListItem>(lstPositionen.SelectedItems);
            // If the delete question is answered with No, the positions stay in this order but are
            // still on the clipboard.
            lstPositionen.DoEditCut += (s, e) => { GlobalClipboard.SelectedItems = new List<ArtikelsListItem>(lstPositionen.SelectedItems); DeleteSelectedPositions(); };
            lstPositionen.DoEditPaste += (s, e) => PastePositions(GlobalClipboard.SelectedItems);
            lstPositionen.DoEditSelectAll += (s, e) => SelectAllPositions();
            lstPositionen.HidelblGesamt += (s, e) => lblGesamt.Visible = !lblGesamt.Visible;
            // A click on a size box adds a piece to the item (ArtikelsListBox.OnMouseUp, after the
            // MouseUp event), so the position is saved once that has run.
            lstPositionen.MouseUp += (s, e) => BeginInvoke((MethodInvoker)SaveSizeClick);
            lstPositionen.Enter += lstPositionen_Enter;
            // Leaving the list switches every main menu item off for it, and lstPositionen_Enter
            // switches the relevant ones on again.
            lstPositionen.Leave += (s, e) => { foreach (MenuItems item in Enum.GetValues(typeof(MenuItems))) GlobalUtils.SetMainMenuState(lstPositionen, item, false); };

            this.Load += OrdersForm_Load;
            // An empty order, or a window opened for a search, starts in the search box; otherwise
            // the focus goes to the positions.
            this.Shown += (s, e) => { if (_bSearchCall || lstPositionen.Count() == 0) txtSearch.Focus(); else lstPositionen.Focus(); };
            // The header discount of the active order is the one the "KR" discount logic uses.
            this.Activated += (s, e) => Global.decKopfRabatt = OrderRabatt;
            // Pairs with the increment in OrdersForm_Load.
            this.FormClosed += (s, e) => Global.OffeneFenster--;
        }

        /// <summary>GetFilter1-3 read the product area only where an order holds one product area.</summary>
        private int FilterProduktbereichID
        {
            // Gives -1 when the EinProdBerProAuftrag setting is off. The article queries
            // themselves take ProduktbereichID directly, without this switch.
            get { return Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag) ? ProduktbereichID : -1; }
        }

        private void OrdersForm_Load(object sender, EventArgs e)
        {
            // Counted here and decremented in FormClosed.
            Global.OffeneFenster++;
            Global.decKopfRabatt = OrderRabatt;
            // The customer discount table is loaded on first use; AddArticle reads discounts
            // through Orders.getKundenRabattList.
            if (Orders.KundenRabattTable == null)
                Orders.initKundenRabattTable();
            // Images of the positions are looked for in a folder named after Orders.Kunde under
            // Orders.Location.
            lstPositionen.ImageFolder = Orders.Location + "\\" + Orders.Kunde;
            lstPositionen.KundenID = KundenID;
            // With no AuftragsArt, the status line starts with an empty order type text.
            lblStatus.Text = (AuftragsArt == null ? "" : AuftragsArt.AuftragsArtText) + "  " + ProduktbereichText + "  "
                + TerminAb.ToShortDateString() + " - " + TerminBis.ToShortDateString() + "  " + KopfterminText;
            // Only filter 1 is filled here. Filters 2 and 3 are filled as the boxes before them
            // are chosen.
            Fill(cbFilter1, Database.GetFilter1(FilterProduktbereichID, AuftragsArt, KopfterminText, TerminAb, TerminBis, AuftragsID));
            LoadPositions();
            // Called after LoadPositions, so the totals panel is handled with the positions
            // already in the list.
            Orders.HandleTotalShowing(lstPositionen, ref panTotals);
        }

        /// <summary>
        /// A null array empties the box. Empty strings are skipped, so {"", "A"} gives the single
        /// entry "A".
        /// </summary>
        private static void Fill(ComboBox box, string[] values)
        {
            box.Items.Clear();
            foreach (string value in values ?? new string[0])
            {
                if (value.Length > 0)
                    box.Items.Add(value);
            }
        }

        private void ShowArticles(DataSet articles)
        {
            // A null result or a data set without tables clears the grid.
            gridArtikel.DataSource = articles != null && articles.Tables.Count > 0 ? articles.Tables[0] : null;
        }

        /// <summary>Articles by group (kind 0), article number (1), description (2) or barcode (3).</summary>
        internal DataSet FindArticles(int kind, string text)
        {
            // Any kind outside 0 to 2, including -1 when nothing is selected, searches by barcode.
            switch (kind)
            {
                case 0:
                    return Database.GetArtikelByArtikelgruppe(AuftragsArt, text, ProduktbereichID, KopfterminText, Kopftermin, TerminAb, TerminBis, KundenID, AuftragsID);
                case 1:
                    // Only this kind builds its own condition. Quotes are doubled and the text is
                    // matched as a prefix, so AB'1 becomes Artikel.Artikel LIKE 'AB''1%'.
                    return Database.GetArtikelByArtikelID(AuftragsArt, "Artikel.Artikel LIKE '" + text.Replace("'", "''") + "%'", ProduktbereichID, KopfterminText, Kopftermin, TerminAb, TerminBis, KundenID, AuftragsID);
                case 2:
                    return Database.GetArtikelByBezeichnung1(AuftragsArt, text, ProduktbereichID, KopfterminText, Kopftermin, TerminAb, TerminBis, AuftragsID);
                default:
                    // The barcode query gets only the order type and the text, without the order's
                    // area, dates or customer.
                    return Database.GetArticlesFromBarcode(AuftragsArt, text);
            }
        }

        private void AddCurrentArticle()
        {
            // With no current article, the focus goes back to the search box so a search can be
            // typed.
            if (gridArtikel.CurrentRow == null)
            {
                txtSearch.Focus();
                return;
            }
            // The grid is bound to a DataTable, so each bound item is a DataRowView.
            AddArticle(((DataRowView)gridArtikel.CurrentRow.DataBoundItem).Row);
            // The focus moves to the list whether the dialog was confirmed or cancelled.
            lstPositionen.Focus();
        }

        /// <summary>The positions of the order, in the order they were entered.</summary>
        internal void LoadPositions()
        {
            // The selected index is kept across the rebuild. If the list is shorter afterwards,
            // for example after a delete, nothing is selected.
            int selected = lstPositionen.SelectedIndex;
            lstPositionen.Clear();
            // Select filters by the order and sorts by AuftragspositionID, the auto-numbered key,
            // which gives the order of entry.
            foreach (DataRow row in Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragsID = " + AuftragsID, "AuftragspositionID"))
                lstPositionen.Add(ItemFromRow(row));
            if (selected >= 0 && selected < lstPositionen.Count())
                lstPositionen.SelectedIndex = selected;
            // Totals are recomputed after every rebuild, so every path through Save updates them.
            ShowTotals();
        }

        /// <summary>
        /// The list item of a position row, with the columns ArtikelsListItem.importData leaves out
        /// (exportDataAll writes them back).
        /// </summary>
        internal ArtikelsListItem ItemFromRow(DataRow row)
        {
            // The item takes the row's delivery dates, the order's TerminAb and the customer
            // currency, with a null currency passed as "".
            ArtikelsListItem item = new ArtikelsListItem(row, false, Convert.ToDateTime(row["LfzAb"]), Convert.ToDateTime(row["LfzBis"]), TerminAb, KundeWaehrung ?? "");
            item.AuftragsID = AuftragsID;
            // Null number columns become 0 in the item.
            item.ProduktbereichID = row.IsNull("ProduktbereichID") ? 0 : Convert.ToInt32(row["ProduktbereichID"]);
            item.ProduktbereichText = row["ProduktbereichText"].ToString();
            item.LagerID = row.IsNull("LagerID") ? 0 : Convert.ToInt32(row["LagerID"]);
            item.LagerText = row["LagerText"].ToString();
            item.Bild3 = row["Bild03"].ToString();
            item.LfzID = row.IsNull("LfzID") ? 0 : Convert.ToInt32(row["LfzID"]);
            // A null planned date falls back to the item's own delivery date.
            item.SollLfzAb = row.IsNull("SollLfzAb") ? item.LfzAb : Convert.ToDateTime(row["SollLfzAb"]);
            item.SollLfzBis = row.IsNull("SollLfzBis") ? item.LfzBis : Convert.ToDateTime(row["SollLfzBis"]);
            // PositionForm takes this as the earliest delivery date.
            item.TerminAusVerfuegbarkeit = row.IsNull("TerminAusVerfuegbarkeit") ? item.LfzAb : Convert.ToDateTime(row["TerminAusVerfuegbarkeit"]);
            item.AuftragspositionText01 = row["AuftragspositionText01"].ToString();
            item.AuftragspositionText02 = row["AuftragspositionText02"].ToString();
            item.AuftragspositionText03 = row["AuftragspositionText03"].ToString();
            item.AuftragspositionText04 = row["AuftragspositionText04"].ToString();
            item.AuftragspositionText05 = row["AuftragspositionText05"].ToString();
            return item;
        }

        private DataRow PositionRow(ArtikelsListItem item)
        {
            // The item's row must still be in the table. A missing row leaves Select empty, and
            // the [0] index then throws.
            return Orders.AuftragsDataset.Tables["Auftragspositionen"].Select("AuftragspositionID = " + item.AuftragspositionID)[0];
        }

        /// <summary>
        /// Only the settings that every caller needs are set here. ChangeSelectedPositions adds the
        /// multi-select flags.
        /// </summary>
        private PositionForm NewPositionForm(ArtikelsListItem item, Orders.FormModes mode)
        {
            PositionForm form = new PositionForm();
            form.myItem = item;
            form.FormMode = mode;
            form.KundenID = KundenID;
            form.AuftragsartID = AuftragsartID;
            form.AuftragsArt = AuftragsArt;
            return form;
        }

        /// <summary>
        /// A new position from an article row: the article's columns, the prices of the customer's
        /// price list (Orders.GetPrices) and the customer's position discounts; then PositionForm.
        /// Returns the saved row, or null when the form was cancelled.
        /// </summary>
        internal DataRow AddArticle(DataRow article)
        {
            DataTable positions = Orders.AuftragsDataset.Tables["Auftragspositionen"];
            DataRow row = positions.NewRow();
            // Same-named, non-null article columns are copied. Other int and decimal columns get 0
            // and the rest stay DBNull. Read-only and auto-increment columns are skipped, and the
            // key is numbered when the row is added.
            foreach (DataColumn column in positions.Columns)
            {
                if (column.ReadOnly || column.AutoIncrement)
                    continue;
                if (article.Table.Columns.Contains(column.ColumnName) && !article.IsNull(column.ColumnName))
                    row[column] = article[column.ColumnName];
                else if (column.DataType == typeof(int) || column.DataType == typeof(decimal))
                    row[column] = 0;
            }
            // The order key is set after the copy, so an AuftragsID column of the article cannot
            // override it.
            row["AuftragsID"] = AuftragsID;
            // A position's EKPreis is one price for all sizes (PositionForm); the sizes take theirs from the price list.
            row["EKPreis"] = 0m;
            // An article without delivery dates is delivered within the order's own period.
            if (row.IsNull("LfzAb")) row["LfzAb"] = TerminAb;
            if (row.IsNull("LfzBis")) row["LfzBis"] = TerminBis;
            // The planned dates and the availability date start out equal to the delivery dates.
            row["SollLfzAb"] = row["TerminAusVerfuegbarkeit"] = row["LfzAb"];
            row["SollLfzBis"] = row["LfzBis"];
            // A position without an assortment counts as a single assortment.
            if (row["Sortiment"].ToString().Length == 0)
                row["AnzahlSortimente"] = 1;
            // Article texts 01 to 05 become the position texts with the same number, where the
            // article has them.
            for (int i = 1; i <= 5; i++)
            {
                if (article.Table.Columns.Contains("ArtikelText0" + i))
                    row["AuftragspositionText0" + i] = article["ArtikelText0" + i];
            }
            // ProduktbereichID is read from the row, so an article without that column falls back
            // to the 0 set in the copy loop.
            Rabatt[] discounts = Orders.getKundenRabattList(KundenID, AuftragsartID, Convert.ToInt32(row["ProduktbereichID"]));
            // At most five discounts are taken. With seven, Rabatt1 to Rabatt5 hold the first
            // five; a null list leaves the discount columns as the copy loop set them.
            for (int i = 0; discounts != null && i < discounts.Length && i < 5; i++)
            {
                row["Rabatt" + (i + 1) + "Type"] = discounts[i].Type;
                row["Rabatt" + (i + 1) + "Text"] = discounts[i].Text;
                row["Rabatt" + (i + 1) + "Value"] = discounts[i].Value;
            }
            // Added before the item reads it, so its total columns are computed.
            positions.Rows.Add(row);

            ArtikelsListItem item = ItemFromRow(row);
            // Only the first price row is read. PR01 to PR19 are copied where that row has the
            // column and a value.
            DataSet prices = Orders.GetPrices(item, AuftragsArt, AuftragsID);
            if (prices != null && prices.Tables.Count > 0 && prices.Tables[0].Rows.Count > 0)
            {
                for (int i = 1; i <= 19; i++)
                {
                    string column = "PR" + i.ToString("00");
                    if (prices.Tables[0].Columns.Contains(column) && !prices.Tables[0].Rows[0].IsNull(column))
                        row[column] = prices.Tables[0].Rows[0][column];
                }
                // The item is read again from the row so that it carries the new prices. Without a
                // price row it keeps the values read before.
                item.importData(row);
            }

            using (PositionForm form = NewPositionForm(item, Orders.FormModes.opmNew))
            {
                if (form.ShowDialog(this) != DialogResult.OK)
                {
                    // Delete on a row that was only added removes it from the table entirely. The
                    // file is not written, and the reload takes the position out of the list.
                    row.Delete();
                    LoadPositions();
                    return null;
                }
            }
            // Only after OK are the item's values written into the row and the file saved.
            item.exportDataAll(row);
            Save();
            return row;
        }

        /// <summary>
        /// One selected position opens PositionForm. Several open MultiSelectedPositionForm, which
        /// asks whether date and discount are to change, then PositionForm for the first of them;
        /// what was chosen to change is then taken over by all of them.
        /// </summary>
        internal void ChangeSelectedPositions()
        {
            // A copy, because the reload in Save rebuilds the list and its selection.
            List<ArtikelsListItem> items = new List<ArtikelsListItem>(lstPositionen.SelectedItems);
            if (items.Count == 0)
                return;
            // With one position, both date and discount are taken from the dialog.
            bool changeDate = true;
            bool changeDiscount = true;
            if (items.Count > 1)
            {
                using (MultiSelectedPositionForm choice = new MultiSelectedPositionForm())
                {
                    // Cancelling the choice leaves every position unchanged.
                    if (choice.ShowDialog(this) != DialogResult.OK)
                        return;
                    changeDate = choice.ChangeDate;
                    changeDiscount = choice.ChangeDiscount;
                }
            }

            // PositionForm edits the first item. The loop below then copies that item's values to
            // the others.
            ArtikelsListItem first = items[0];
            using (PositionForm form = NewPositionForm(first, Orders.FormModes.ExistingOrders))
            {
                form.MultiSelected = items.Count > 1;
                form.ChangeDate = changeDate;
                form.ChangeRabatt = changeDiscount;
                if (form.ShowDialog(this) != DialogResult.OK)
                {
                    // The reload rebuilds the items from the rows, so changes the dialog made to
                    // the item are dropped.
                    LoadPositions();
                    return;
                }
            }
            // The first item is in the list too. TakeDiscount leaves its own discounts as they are
            // because each one is compared with itself.
            foreach (ArtikelsListItem item in items)
            {
                if (changeDate)
                {
                    item.LfzAb = first.LfzAb;
                    item.LfzBis = first.LfzBis;
                    item.LfzKW = first.LfzKW;
                    item.LfzText = first.LfzText;
                }
                if (changeDiscount)
                {
                    item.Rabatt1 = TakeDiscount(item.Rabatt1, first.Rabatt1);
                    item.Rabatt2 = TakeDiscount(item.Rabatt2, first.Rabatt2);
                    item.Rabatt3 = TakeDiscount(item.Rabatt3, first.Rabatt3);
                    item.Rabatt4 = TakeDiscount(item.Rabatt4, first.Rabatt4);
                    item.Rabatt5 = TakeDiscount(item.Rabatt5, first.Rabatt5);
                    // The total percentage is recomputed from the five discounts that may have
                    // changed.
                    item.berechneGesamtPositionsrabattInProzent();
                }
                // Each item is written back into its own row before the single save.
                item.exportDataAll(PositionRow(item));
            }
            Save();
        }

        /// <summary>
        /// A null choice keeps the item's own discount. A null own discount gets a copy of the
        /// chosen one. Otherwise only the value is taken over, so an own 3 % keeps its type and
        /// text and becomes 5 % when 5 % was chosen.
        /// </summary>
        private static Rabatt TakeDiscount(Rabatt own, Rabatt chosen)
        {
            if (chosen == null || own == chosen)
                return own;
            if (own == null)
                return new Rabatt(chosen.Type, chosen.Text, chosen.Value);
            own.Value = chosen.Value;
            return own;
        }

        private void DeleteSelectedPositions()
        {
            // Nothing happens with no selection or when the question is answered with No.
            if (lstPositionen.SelectedCount > 0 && GlobalUtils.YesNoMessage(PartnerForm.Lang("Markierte Positionen löschen?", "Delete the selected positions?")))
                DeletePositions(new List<ArtikelsListItem>(lstPositionen.SelectedItems));
        }

        internal void DeletePositions(List<ArtikelsListItem> items)
        {
            // Delete only marks the rows. Save writes the file and reloads the list without them.
            foreach (ArtikelsListItem item in items)
                PositionRow(item).Delete();
            Save();
        }

        /// <summary>Copied positions (of this or another order) become new positions of this order.</summary>
        internal void PastePositions(List<ArtikelsListItem> items)
        {
            DataTable positions = Orders.AuftragsDataset.Tables["Auftragspositionen"];
            foreach (ArtikelsListItem item in items)
            {
                // Each item gets a new row. Its AuftragsID is changed first, which also changes
                // the object held on the clipboard.
                DataRow row = positions.NewRow();
                item.AuftragsID = AuftragsID;
                item.exportDataAll(row);
                positions.Rows.Add(row);
            }
            // The file is written even when the list is empty.
            Save();
        }

        internal void SelectAllPositions()
        {
            // The indices and the items are parallel collections, so both are cleared and refilled
            // in the same order before the repaint.
            lstPositionen.SelectedItemIndices.Clear();
            lstPositionen.SelectedItems.Clear();
            for (int i = 0; i < lstPositionen.Count(); i++)
            {
                lstPositionen.SelectedItemIndices.Add(i);
                lstPositionen.SelectedItems.Add(lstPositionen[i]);
            }
            lstPositionen.Invalidate();
        }

        /// <summary>The order statistic of the selected positions (Datei > Drucken while this window is active).</summary>
        internal void PrintSelectedPositions()
        {
            // Clone copies the structure only. The header of this order and the selected positions
            // are imported into it, so the print contains just those positions.
            DataSet selected = Orders.AuftragsDataset.Clone();
            selected.Tables["Auftraege"].ImportRow(Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + AuftragsID)[0]);
            foreach (ArtikelsListItem item in lstPositionen.SelectedItems)
                selected.Tables["Auftragspositionen"].ImportRow(PositionRow(item));
            Orders.PrintOrderPositionDetails(AuftragsID, selected);
        }

        private void SaveSizeClick()
        {
            // GroessenClick comes from the list and marks a click on a size box. Other mouse-ups
            // save nothing.
            if (lstPositionen.GroessenClick && lstPositionen.SelectedItem != null)
            {
                lstPositionen.SelectedItem.exportDataAll(PositionRow(lstPositionen.SelectedItem));
                // The file is written and the totals are recomputed without a reload, so the list
                // and its selection stay as they are.
                Orders.WriteOrdersFile();
                ShowTotals();
            }
        }

        /// <summary>
        /// Every change except a size click ends here, with the file written before the list is
        /// rebuilt from the dataset.
        /// </summary>
        private void Save()
        {
            Orders.WriteOrdersFile();
            LoadPositions();
        }

        private void lstPositionen_Enter(object sender, EventArgs e)
        {
            // Makes this order the target of the main Print menu.
            Orders.SelectedPrintID = AuftragsID;
            GlobalUtils.SetMainFileMenuState(lstPositionen, MenuItems.Print, true);
            foreach (MenuItems item in new[] { MenuItems.Cut, MenuItems.Copy, MenuItems.Delete, MenuItems.SelectAll })
                GlobalUtils.SetMainMenuState(lstPositionen, item, true);
            // Paste is enabled only when the clipboard holds positions.
            GlobalUtils.SetMainMenuState(lstPositionen, MenuItems.Paste, GlobalClipboard.SelectedItems.Count > 0);
        }

        /// <summary>
        /// Pieces and value (after position discounts, then the header discount, as in the order
        /// list) and the tree of the positions by the three filter columns of the settings.
        /// </summary>
        private void ShowTotals()
        {
            // Pieces and value are summed over all positions, including those that the tree leaves
            // out.
            int pieces = 0;
            decimal value = 0;
            tvTotals.Nodes.Clear();
            grSizes.Visible = false;
            // The tree levels are properties of the list items; a column name that is none leaves the tree empty.
            List<PropertyInfo> levels = new List<PropertyInfo>();
            // Each level is a setting holding a property name of ArtikelsListItem, read with its
            // default from Properties.Settings. GetProperty gives null for an unknown name.
            foreach (string name in new[] { "FilterColumn1Name", "FilterColumn2Name", "FilterColumn3Name" })
                levels.Add(typeof(ArtikelsListItem).GetProperty(Orders.GetSettingString(name, Properties.Settings.Default[name]).ToString()));
            for (int i = 0; i < lstPositionen.Count(); i++)
            {
                pieces += lstPositionen[i].TotalMenge;
                value += lstPositionen[i].TotalWertMitPositionsrabatt;
                // Only positions with pieces go into the tree.
                if (!lstPositionen.ItemHasPieces(i) || levels.Contains(null))
                    continue;
                TreeNodeCollection nodes = tvTotals.Nodes;
                foreach (PropertyInfo level in levels)
                {
                    // Each position adds a path of three nodes, keyed and labelled by its property
                    // values. Values (A, X, 1) and (A, Y, 2) give one root A with children X and
                    // Y.
                    string key = Convert.ToString(level.GetValue(lstPositionen[i], null));
                    TreeNode node = nodes[key] ?? nodes.Add(key, key);
                    node.Tag = key;
                    nodes = node.Nodes;
                }
            }
            // The word for pieces comes from LangArr[610], with "pcs" when it is null. A value of
            // 200 with a header discount of 10 % shows 180.00.
            lblGesamt.Text = pieces + " " + (Orders.LangArr[610] ?? "pcs") + "\n" + value.ToString("n2") + " " + KundeWaehrung
                + "\n" + OrderRabatt.ToString("n2") + " %: " + (value * (1 - OrderRabatt / 100)).ToString("n2") + " " + KundeWaehrung;
        }

        private void tvTotals_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // Level 2 is the third, deepest level of the tree. Any other node, or the setting off,
            // hides the size grid.
            grSizes.Visible = e.Node.Level == 2 && (bool)Orders.GetSettingString("ShowTotalPerSize", Properties.Settings.Default.ShowTotalPerSize);
            if (grSizes.Visible)
            {
                grSizes.DataSource = Orders.ShowTotalPerSize(lstPositionen, e.Node);
                // The grid's layout is set again after each new data source.
                Orders.SetTotalPerSizeGrid(ref grSizes);
            }
        }
    }
}
