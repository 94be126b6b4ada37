/*
 * Lists the orders of the current user and representative from the shared Orders.AuftragsDataset
 * in a grid. For the one selected order it shows piece and value totals, the order discount and a
 * grouped totals tree. The grid's toolbar events open other forms or edit the Auftraege and
 * Auftragspositionen tables and their linked tables, then save through Orders.WriteOrdersFile.
 * Each method in this class sets a table's shared DefaultView RowFilter to the order ID itself
 * before reading it. Selection changes drive CheckRowState, the status text and ShowOrderTotals,
 * which rebuilds mTotals. The three level checkboxes only regroup mTotals into the tree.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Data;
using System.IO;
using WinComeleo.Components;
using WinComeleo.Utils;
using System.Drawing;

namespace WinComeleo
{
    using log4net;
    using System.Reflection;

    public partial class AuftragsForm : Form
    {
        private readonly ArrayList _filters = new ArrayList();
        /// <summary>
        /// Holds the result of Orders.HandleTotalShowing from Load and SizeChanged. When it is
        /// false, ShowOrderTotals returns before recomputing totals or rebuilding the tree.
        /// </summary>
        private bool mShowOrderTotals = true;
        /// <summary>
        /// Set by tvTotals_NodeMouseClick: true after the per-size panel was filled for a clicked
        /// node, false after a click on any other tree level.
        /// </summary>
        private bool _istotalpersizeshown;
        /// <summary>
        /// Totals table from the last CalculateOrderTotals run. The level checkboxes regroup this
        /// same table into the tree without recomputing it, so it reflects the order that was
        /// selected when totals were last shown.
        /// </summary>
        private DataTable mTotals = new DataTable();
        /// <summary>
        /// Last clicked level-2 tree node whose per-size totals were requested.
        /// </summary>
        private TreeNode _selectednode;
        /// <summary>
        /// Becomes true on the first modify action and is passed to every Kunde dialog created
        /// afterwards; nothing in this class sets it back to false.
        /// </summary>
        private bool _ismodify;
        private static readonly log4net.ILog _Log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
        
        /// <summary>
        /// Builds the form as an MDI child of the given parent, rebinds the grid to the shared
        /// order data, translates column headers and selects the first row. MdiParent is assigned
        /// before InitializeComponent, and ActivateForm reads MdiParent.Width right after
        /// construction.
        /// </summary>
        public AuftragsForm(Form MdiParent)
        {
            this.MdiParent = MdiParent;

            InitializeComponent();

            // StartPosition is Manual in the designer, so these coordinates place the form at the
            // parent's top-left corner.
            this.Left = 0;
            this.Top = 0;

            #region Set DataSource
            // Points the binding source at the shared Orders.AuftragsDataset instead of the
            // designer's own CSDataSetV2 instance, so rows changed through Orders are what the
            // grid shows.
            auftraegeBindingSource.DataSource = Orders.AuftragsDataset;
            // Limits the grid to orders whose BenutzerID and VertreterID equal the current Orders
            // values. With 3 and 7 the filter reads "BenutzerID = 3 AND VertreterID = 7". Rows of
            // other users stay in the dataset but are hidden here.
            auftraegeBindingSource.Filter =
                "BenutzerID = " + Orders.BenutzerID.ToString() + " AND VertreterID = " + Orders.VertreterID.ToString();
            // Makes the grid re-read the filtered list; false tells bound controls that only
            // values changed, not the schema.
            auftraegeBindingSource.ResetBindings(false);
            #endregion

            //Set Text
            this.Text = Orders.LangArr[39];
            this.gbTotals.Text = Orders.LangArr[487];
            this.btnPrint.Text = Orders.LangArr[624];

            //Fenster Maximieren oder nicht
            if ((bool)Orders.GetSettingString("FullscreenMode", Properties.Settings.Default.FullscreenMode))
            {
                this.WindowState = FormWindowState.Maximized;
                this.wcDataGridView1.Width = Screen.PrimaryScreen.WorkingArea.Width;
            }

            // Bild Setzen
            Global.managePreviewImages(false);
            Global.managePreviewImages(true);

            //Kolonne Produktbereich sichtbar oder nicht
            wcDataGridView1.Columns["produktbereichTextDataGridViewTextBoxColumn"].Visible = Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.EinProdBerProAuftrag);
            // The product-area column is visible only when the EinProdBerProAuftrag setting is on;
            // its header is translated either way.
            wcDataGridView1.Columns["produktbereichTextDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[110];

            // The order-type text column stays visible but gets an empty header.
            wcDataGridView1.Columns["auftragsartTextDataGridViewTextBoxColumn"].HeaderText = "";

            wcDataGridView1.Columns["kundenIDDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[196];
            wcDataGridView1.Columns["kundeName1DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[161];
            wcDataGridView1.Columns["kundeName2DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[161] + " 2";
            wcDataGridView1.Columns["kundeName3DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[161] + " 3";
            wcDataGridView1.Columns["kundeStrasseDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[169];
            // Splits the language entry on '/' into a postal-code header and a city header, which
            // are reused for the customer, invoice and delivery address columns. A text without
            // '/' leaves one element, and the [1] lookups below then throw.
            String[] strArrTemp = Orders.LangArr[168].Split('/');
            wcDataGridView1.Columns["kundePLZDataGridViewTextBoxColumn"].HeaderText = strArrTemp[0];
            wcDataGridView1.Columns["kundeOrtDataGridViewTextBoxColumn"].HeaderText = strArrTemp[1];
            wcDataGridView1.Columns["kundeLaendercodeDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[167];
            // The country-code column and the country column get the same header text.
            wcDataGridView1.Columns["kundeLandDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[167];
            wcDataGridView1.Columns["kundeTelefonDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[172];
            wcDataGridView1.Columns["kundeMobilDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[174];
            wcDataGridView1.Columns["kundeTelefaxDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[175];
            wcDataGridView1.Columns["kundeEmailDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[173];
            wcDataGridView1.Columns["kundeUstIDDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[171];
            wcDataGridView1.Columns["kundeBemerkungDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[148];

            wcDataGridView1.Columns["rechnungName1DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[182];
            wcDataGridView1.Columns["rechnungName2DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[185];
            wcDataGridView1.Columns["rechnungStrasseDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[187];
            wcDataGridView1.Columns["rechnungPLZDataGridViewTextBoxColumn"].HeaderText = strArrTemp[0];
            wcDataGridView1.Columns["rechnungOrtDataGridViewTextBoxColumn"].HeaderText = strArrTemp[1];
            wcDataGridView1.Columns["rechnungLandDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[184];
            wcDataGridView1.Columns["rechnungBemerkungDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[183];

            wcDataGridView1.Columns["lieferName1DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[176];
            wcDataGridView1.Columns["lieferName2DataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[179];
            wcDataGridView1.Columns["lieferStrasseDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[181];
            wcDataGridView1.Columns["lieferPLZDataGridViewTextBoxColumn"].HeaderText = strArrTemp[0];
            wcDataGridView1.Columns["lieferOrtDataGridViewTextBoxColumn"].HeaderText = strArrTemp[1];
            wcDataGridView1.Columns["lieferLandDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[178];
            wcDataGridView1.Columns["lieferBemerkungDataGridViewTextBoxColumn"].HeaderText = Orders.LangArr[177];

            // Only the first row is selected here. Because NumberOfRows starts at -1, the first
            // Activated event then moves the selection to the last row.
            if (wcDataGridView1.RowCount > 0)
            {
                //1. Zeile Maken
                wcDataGridView1.Rows[0].Selected = true;
            }


        }

        public static MenuActions MenuAction
        {
            get { return MenuActions.Auftrags; }
        }

        /// <summary>
        /// Static entry point that opens a new order list under Program.AppMainForm, 25 pixels
        /// narrower than the main window. Each call creates a further instance.
        /// </summary>
        public static void ActivateForm(Object sender, EventArgs e)
        {
            AuftragsForm NewMDIChild = new AuftragsForm(Program.AppMainForm);
            NewMDIChild.Width = NewMDIChild.MdiParent.Width - 25;
            NewMDIChild.Show();
        }

        //! # deselect all rows and selectthe last in grid
        private void SelectLastAuftrag()
        {
            // Deseleziona tutti: fondamentale per il refresh grafico della selezione
            this.wcDataGridView1.ClearSelection();

            // calcolo riga visibile piu' bassa
            int LastVisualRowIndex = this.wcDataGridView1.Rows.GetLastRow(DataGridViewElementStates.Visible);

            // forzo selezione visibile se presente
            if (LastVisualRowIndex > -1)
            {
                // GetLastRow returns -1 when no row is visible, for example after the last order
                // was deleted, and then nothing is selected. Otherwise the bottom visible row
                // becomes the only selection, which raises SelectionChanged.
                this.wcDataGridView1.Rows[LastVisualRowIndex].Selected = true;
            }
        }

        /// <summary>
        /// Row count seen at the previous activation. The start value -1 makes the first Activated
        /// event always count as growth, so it selects the last order.
        /// </summary>
        private int NumberOfRows = -1;


        /// <summary>
        /// Deletes every selected order together with its positions and linked rows, then saves the
        /// orders file. All selected rows are checked for a signature before anything is deleted,
        /// so one signed order blocks the whole batch.
        /// </summary>
        private void wcDataGridView1_DoDeleteRow(object sender, EventArgs e)
        {
            DataView orderDataView;
            if (wcDataGridView1.SelectedRows.Count == 0)
                return;

            //check signatures
            String signatur = String.Empty;
            foreach (DataGridViewRow orderRow in wcDataGridView1.SelectedRows)
            {
                // Reads the hidden AuftragsID column, then narrows the shared DefaultView to that
                // single order.
                Int32 iTemp = Convert.ToInt32(orderRow.Cells["auftragsIDDataGridViewTextBoxColumn"].Value);
                orderDataView = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
                orderDataView.RowFilter = "AuftragsID = " + iTemp.ToString();
                foreach (DataRowView dr in orderDataView)
                {
                    // With the filter on one ID the loop normally sees a single row. If several
                    // rows matched, the Signatur of the last one would decide.
                    signatur = dr["Signatur"].ToString();
                }

                // Stops at the first selected order with a non-empty signature, so that value
                // survives the loop.
                if (!String.IsNullOrEmpty(signatur))
                    break;
            }

            if (!String.IsNullOrEmpty(signatur))
            {
                MessageBox.Show(Orders.LangArr[764], Orders.LangArr[36], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            // Nothing is removed unless the user confirms with OK.
            if (MessageBox.Show(Orders.LangArr[765], Orders.LangArr[618], MessageBoxButtons.OKCancel) == DialogResult.OK)
            {
                // Under Mono the grid moves its selection onto the next row while a row is
                // removed, a row that is gone when it was the last; the totals follow the
                // selection again once the orders are deleted.
                wcDataGridView1.SelectionChanged -= wcDataGridView1_SelectionChanged;
                foreach (DataGridViewRow orderRow in wcDataGridView1.SelectedRows)
                {
                    Int32 iTemp = Convert.ToInt32(orderRow.Cells["auftragsIDDataGridViewTextBoxColumn"].Value);

                    //Check, if some OrderForm or SizeForm is open
                    foreach (Form mdiChild in Program.AppMainForm.MdiChildren)
                    {
                        // Compares full type names. Only an open OrdersForm whose AuftragsID
                        // equals the order being deleted is closed; order lists and partner forms
                        // stay open.
                        switch ((mdiChild.GetType()).ToString())
                        {
                            case "WinComeleo.AuftragsForm":
                                break;
                            case "WinComeleo.PartnerForm":
                                break;
                            case "WinComeleo.OrdersForm":
                                if (((OrdersForm)mdiChild).AuftragsID == iTemp)
                                    mdiChild.Close();
                                break;
                            default:
                                break;
                        }
                    }

                    // Order header rows go first, then positions. Each table's DefaultView is
                    // filtered again to the same ID before its rows are deleted.
                    orderDataView = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
                    orderDataView.RowFilter = "AuftragsID = " + iTemp.ToString();
                    foreach (DataRowView dr in orderDataView)
                    {
                        // Delete only marks the rows; the AcceptChanges call after the loop
                        // removes them from the tables.
                        dr.Delete();
                    }

                    orderDataView = Orders.AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
                    orderDataView.RowFilter = "AuftragsID = " + iTemp.ToString();
                    foreach (DataRowView dr in orderDataView)
                    {
                        dr.Delete();
                    }

                    // A failure in this block is swallowed so the following cleanups and the next
                    // order still run. This includes Tables returning null when no table of that
                    // name exists.
                    try
                    {
                        orderDataView = Orders.AuftragsDataset.Tables["AuftragZusatzInfo"].DefaultView;
                        orderDataView.RowFilter = "AuftragsID = " + iTemp.ToString();
                        foreach (DataRowView dr in orderDataView)
                        {
                            dr.Delete();
                        }
                    }
                    catch { }

                    try
                    {
                        orderDataView = Orders.AuftragsDataset.Tables["AuftragsKunde"].DefaultView;
                        orderDataView.RowFilter = "AuftragsID = " + iTemp.ToString();
                        foreach (DataRowView dr in orderDataView)
                        {
                            dr.Delete();
                        }
                    }
                    catch { }

                    try
                    {
                        // This table lives in a separate dataset,
                        // Orders.AuftragserweiterungenDataset, not in AuftragsDataset.
                        orderDataView = Orders.AuftragserweiterungenDataset.Tables["Auftragserweiterungen"].DefaultView;
                        orderDataView.RowFilter = "AuftragsID = " + iTemp.ToString();
                        foreach (DataRowView dr in orderDataView)
                        {
                            dr.Delete();
                        }
                    }
                    catch { }

                    //delete ZusatzLieferTermine
                    String fileFullPath = Path.Combine(Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"winCOMELEO\winCOMELEO"), "" + Orders.Kunde + "zusatzLieferTermine.xml");
                    // The additional delivery dates file is in the roaming application data folder
                    // and is named after Orders.Kunde. When it does not exist, only this file step
                    // is skipped for the order; its dataset rows were already deleted above.
                    if (!File.Exists(fileFullPath))
                        continue;
                    DataSet ds = new DataSet("ZusatzLieferTermine");
                    ds.ReadXml(fileFullPath);
                    DataView dv = new DataView(ds.Tables[0]);
                    // Here AuftragsID is compared as a quoted string, unlike the numeric filters
                    // above; order 42 gives AuftragsID='42'.
                    dv.RowFilter = "AuftragsID='" + iTemp + "'";
                    dv.Sort = "AuftragsID";
                    try
                    {
                        if (dv.Count > 0)
                        {
                            foreach (DataRowView drv in dv)
                            {
                                drv.Delete();
                            }
                        }
                        // The file is rewritten with its schema even when no row matched. Any read
                        // or write failure is ignored.
                        ds.Tables[0].WriteXml(fileFullPath, System.Data.XmlWriteMode.WriteSchema);
                    }
                    catch { }
                }
                // Commits all deletions in AuftragsDataset at once, after every selected order is
                // processed and before the orders file is written.
                Orders.AuftragsDataset.AcceptChanges();
                // Reattached before SelectLastAuftrag, so the new selection reaches the handler
                // again; ShowOrderTotals is also called directly afterwards.
                wcDataGridView1.SelectionChanged += wcDataGridView1_SelectionChanged;

                Orders.WriteOrdersFile();
                SelectLastAuftrag();

                ShowOrderTotals();
            }

            // The Print menu state is set on every path past the first check, whether or not the
            // user confirmed.
            GlobalUtils.SetMainFileMenuState(this, MenuItems.Print, !(wcDataGridView1.SelectedRows.Count == 1));
        }

        // inserito
        private void wcDataGridView1_DoCopyRow(object sender, EventArgs e)
        {
            // Copying works only with exactly one selected row; otherwise the clipboard keeps its
            // previous content.
            if (wcDataGridView1.SelectedRows.Count != 1)
                return;

            Int32 iOrderID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells["auftragsIDDataGridViewTextBoxColumn"].Value.ToString());

            DataView dvOrder = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
            // The shared view is filtered to the copied order. ToTable then builds a separate
            // table, so the clipboard rows are unaffected if the dataset rows are later edited or
            // deleted.
            dvOrder.RowFilter = "AuftragsID = " + iOrderID;

            // Deep copy ottenuto tramite query
            GlobalClipboard.OrderItem = dvOrder.ToTable().Rows[0];

            // Positions are captured together with the header; the user decides at paste time
            // whether they are used.
            DataView dvOrderPositions = Orders.AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            dvOrderPositions.RowFilter = "AuftragsID = " + iOrderID;

            // Deep copy ottenuto tramite query
            GlobalClipboard.OrderPositions = dvOrderPositions.ToTable().Rows;
        }

        private void wcDataGridView1_DoPasteRow(object sender, EventArgs e)
        {
            // Requires a prior copy. The clipboard is emptied at the end, so each copy can be
            // pasted once.
            if (GlobalClipboard.OrderItem == null)
                return;

            // Yes pastes the header and its positions; No pastes only the header.
            Boolean bPasteWithOrderPositions = MessageBox.Show(Orders.LangArr[766], Orders.LangArr[618], MessageBoxButtons.YesNo) == DialogResult.Yes;

            // paste della parte Order
            // Aggiungo nuovo record alla tabella Auftraege
            DataRow drOrderCopied = Orders.AuftragsDataset.Tables["Auftraege"].NewRow();
            // riempio tutte le colonne ad eccezione di AuftragsID. 
            for (int i = 0; i < Orders.AuftragsDataset.Tables["Auftraege"].Columns.Count; i++)
            {
                // Skips AuftragsID so the table assigns a new key. Every other column, including
                // Signatur and Rabatt, comes from the copied order, except Auftragsdatum, which is
                // set to the current time.
                if (Orders.AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName != "AuftragsID")
                {
                    if (Orders.AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName == "Auftragsdatum")
                        drOrderCopied[Orders.AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName] = DateTime.Now;
                    else
                        drOrderCopied[Orders.AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName] = GlobalClipboard.OrderItem[Orders.AuftragsDataset.Tables["Auftraege"].Columns[i].ColumnName];
                }
            }
            // aggiungo riga alla tabella
            Orders.AuftragsDataset.Tables["Auftraege"].Rows.Add(drOrderCopied);
            // Committed right away, before the new order's ID is read below.
            Orders.AuftragsDataset.AcceptChanges();

            // paste della parte Order positions se richiesto
            if (bPasteWithOrderPositions)
            {
                // ottengo AuftragsID dal record appena aggiunto
                Int32 iOrderIDCopied = Convert.ToInt32(Orders.AuftragsDataset.Tables["Auftraege"].Rows[Orders.AuftragsDataset.Tables["Auftraege"].Rows.Count - 1]["AuftragsID"]);
                // The new order's ID was read from the last row of Auftraege. This relies on
                // Rows.Add having appended the pasted row at the end.
                foreach (DataRow drOrderPositionToCopy in GlobalClipboard.OrderPositions)
                {
                    // Aggiungo nuovo record alla tabella Auftragspositionen.
                    DataRow drOrderPositionCopied = Orders.AuftragsDataset.Tables["Auftragspositionen"].NewRow();
                    // riempio tutte le colonne ad eccezione di AuftragspositionID.
                    for (int i = 0; i < Orders.AuftragsDataset.Tables["Auftragspositionen"].Columns.Count; i++)
                    {
                        // AuftragspositionID is left for the table to assign. AuftragsID is copied
                        // too, but is overwritten right after with the new order's ID.
                        if (Orders.AuftragsDataset.Tables["Auftragspositionen"].Columns[i].ColumnName != "AuftragspositionID")
                        {
                            drOrderPositionCopied[Orders.AuftragsDataset.Tables["Auftragspositionen"].Columns[i].ColumnName] = drOrderPositionToCopy[Orders.AuftragsDataset.Tables["Auftragspositionen"].Columns[i].ColumnName];
                        }
                    }
                    drOrderPositionCopied["AuftragsID"] = iOrderIDCopied;
                    Orders.AuftragsDataset.Tables["Auftragspositionen"].Rows.Add(drOrderPositionCopied);
                }
                Orders.AuftragsDataset.AcceptChanges();
            }
            // The orders file is written whether or not positions were pasted.
            Orders.WriteOrdersFile();

            //Pulisco variabili globali
            GlobalClipboard.OrderItem = null;
            GlobalClipboard.OrderPositions = null;
        }

        /// <summary>
        /// Opens the partner dialog in new-order mode and waits for it to close. Afterwards it
        /// selects the last grid row, so an order appended by the dialog becomes current, and
        /// refreshes totals.
        /// </summary>
        private void wcDataGridView1_DoInsertRow(object sender, EventArgs e)
        {
            PartnerForm f = new PartnerForm();
            f.Text = Orders.LangArr[607];
            f.NewOrder = true;
            f.ShowDialog();

            wcDataGridView1.ClearSelection();
            if (wcDataGridView1.RowCount > 0)
            {
                //Letzte Order nehmen
                wcDataGridView1.Rows[wcDataGridView1.RowCount - 1].Selected = true;
            }

            ShowOrderTotals();
        }

        /// <summary>
        /// Opens the positions window for the single selected order, or brings an open one forward.
        /// Cells are read by position, which follows the column order of the designer's AddRange: 0
        /// AuftragsID, 8 AuftragsartID, 15 and 16 TerminAb and TerminBis, 32 and 33 product-area ID
        /// and text, 34 KundenID, 36 KundeWaehrung, 38 to 40 customer names, 69 and 70 Kopftermin
        /// and its text. Reordering those columns shifts every index.
        /// </summary>
        private void wcDataGridView1_DoSelectRow(object sender, EventArgs e)
        {
            if (wcDataGridView1.SelectedRows.Count != 1)
                return;

            Int32 iOrderID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value);
            Int32 iProduktbereichsID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[32].Value);
            Int32 iAuftragsartID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[8].Value);
            // AuftragsArten is indexed by the order-type ID taken from the grid.
            AuftragsArt Auftragsart = Orders.AuftragsArten[iAuftragsartID];

            //check signatures
            DataView dvOrder = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
            dvOrder.RowFilter = "AuftragsID = " + iOrderID.ToString();
            // Copied into its own table so the discount can be read from it after the signature
            // loop.
            DataTable dtOrder = dvOrder.ToTable();
            String signatur = String.Empty;
            foreach (DataRowView dr in dvOrder)
            {
                signatur = dr["Signatur"].ToString();
            }

            // A signed order is not opened; the user gets a message instead.
            if (!String.IsNullOrEmpty(signatur))
            {
                MessageBox.Show(Orders.LangArr[767], Orders.LangArr[36], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            // A null discount counts as 0.
            decimal Rabatt = dtOrder.Rows[0]["Rabatt"] != DBNull.Value ? Convert.ToDecimal(dtOrder.Rows[0]["Rabatt"]) : 0;


            String ProdBereich = Convert.ToString(wcDataGridView1.SelectedRows[0].Cells[33].Value);

            //Check, if OrderForm is already open
            bool childOpen = false;

            //alle offenene Fenster einmal anzeigen
            string frmText = Orders.LangArr[608] + iOrderID.ToString() + Orders.LangArr[609];
            // Open windows are found by their title, which is two language texts around the order
            // ID. Every child with that title is brought to the front, and a new window is created
            // only when none matched.
            foreach (Form mdiChild in Program.AppMainForm.MdiChildren)
            {
                if (mdiChild.Text == frmText)
                {
                    childOpen = true;
                    mdiChild.BringToFront();
                }
            }

            //neu Formular anzeigen!
            if (!childOpen)
            {
                OrdersForm NewMDIChild = new OrdersForm(true);
                NewMDIChild.MdiParent = Program.AppMainForm;

                if ((bool)Orders.GetSettingString("FullscreenMode", Properties.Settings.Default.FullscreenMode))
                {
                    NewMDIChild.WindowState = FormWindowState.Maximized;
                }

                //Text!
                NewMDIChild.Text = Orders.LangArr[608] + iOrderID.ToString() + Orders.LangArr[609];
                // This title must stay identical to frmText so later calls can find this window.
                NewMDIChild.AuftragsID = iOrderID;
                NewMDIChild.KundeWaehrung = Convert.ToString(wcDataGridView1.SelectedRows[0].Cells[36].Value);
                NewMDIChild.KundenID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[34].Value);
                NewMDIChild.TerminAb = Convert.ToDateTime(wcDataGridView1.SelectedRows[0].Cells[15].Value);
                NewMDIChild.TerminBis = Convert.ToDateTime(wcDataGridView1.SelectedRows[0].Cells[16].Value);
                NewMDIChild.KopfterminText = wcDataGridView1.SelectedRows[0].Cells[70].Value.ToString();
                NewMDIChild.Kopftermin = wcDataGridView1.SelectedRows[0].Cells[69].Value.ToString();
                NewMDIChild.OrderRabatt = Rabatt;
                NewMDIChild.AuftragsartID = iAuftragsartID;
                NewMDIChild.AuftragsArt = Auftragsart;
                NewMDIChild.ProduktbereichID = iProduktbereichsID;
                NewMDIChild.ProduktbereichText = ProdBereich;
                NewMDIChild.textBox1.Text = wcDataGridView1.SelectedRows[0].Cells[38].Value.ToString()
                    + " " + wcDataGridView1.SelectedRows[0].Cells[39].Value.ToString()
                    + " " + wcDataGridView1.SelectedRows[0].Cells[40].Value.ToString();

                // Callers can mark an open caused by a search by passing ResolveEventArgs named
                // "Search" instead of plain EventArgs. The exact type is compared, so a subclass
                // would not match.
                if (e.GetType() == new System.ResolveEventArgs("").GetType())
                {
                    ResolveEventArgs re = (ResolveEventArgs)e;
                    if (re.Name.Equals("Search", StringComparison.CurrentCultureIgnoreCase))
                    {
                        NewMDIChild._bSearchCall = true;
                    }
                }

                NewMDIChild.Show();
            }
        }

        /// <summary>
        /// Reopens the customer dialog for the selected unsigned order after closing that order's
        /// positions window. If the dialog asks for it, the order goes on to the upload dialog.
        /// </summary>
        private void wcDataGridView1_DoModifyRow(object sender, EventArgs e)
        {
            // Set even when the method returns early below.
            _ismodify = true;

            if (wcDataGridView1.SelectedRows.Count != 1)
                return;

            Int32 iOrderID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value);

            //check signatures
            String signatur = String.Empty;
            DataView orderDataView = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
            orderDataView.RowFilter = "AuftragsID = " + iOrderID.ToString();
            foreach (DataRowView dr in orderDataView)
            {
                signatur = dr["Signatur"].ToString();
            }

            if (!String.IsNullOrEmpty(signatur))
            {
                MessageBox.Show(Orders.LangArr[767], Orders.LangArr[36], MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            //Check, if a ChildForm is open
            string frmText = Orders.LangArr[608] + iOrderID.ToString() + Orders.LangArr[609];

            // Any open positions window for this order is closed before the dialog edits it;
            // windows are matched by the same title pattern as in DoSelectRow.
            foreach (Form mdiChild in Program.AppMainForm.MdiChildren)
            {
                if (mdiChild.Text == frmText)
                    mdiChild.Close();
            }

            //Open Kundenart
            Kunde kundenart = new Kunde(iOrderID, this._ismodify);
            kundenart.KundeWaehrung = Convert.ToString(wcDataGridView1.SelectedRows[0].Cells[36].Value);
            kundenart.ShowDialog();
            // UploadOrder is read from the dialog after ShowDialog returns, and it decides whether
            // the order is sent right away. The dialog is closed explicitly only afterwards.
            if (kundenart.UploadOrder)
            {
                UploadForm upf = new UploadForm { AuftragsID = iOrderID };

                // E-mail and fax are prefilled from grid cells 49 and 48, KundeEmail and
                // KundeTelefax.
                upf.txtEmail.Text = Convert.ToString(wcDataGridView1.SelectedRows[0].Cells[49].Value);
                upf.txtTelefax.Text = Convert.ToString(wcDataGridView1.SelectedRows[0].Cells[48].Value);

                if ((bool)Orders.GetSettingString("SignatureNeeded", Properties.Settings.Default.SignatureNeeded))
                {
                    upf.SignatureBytes = !String.IsNullOrEmpty(signatur) ? SignatureData.GetEncodedBytes(signatur) : null;
                }
                else
                {
                    upf.SignatureBytes = null;
                }

                upf.ShowDialog();
            }
            kundenart.Close();

            ShowOrderTotals();
        }

        private void AuftragsForm_Activated(object sender, EventArgs e)
        {
            // A seguito dell'inserimento nella riga 114 del file Auftragsart e' fondamentale verificare la quantita' di righe presenti
            //questo per assicurarsi di non selezionare accidentalmente la stessa
            if (this.NumberOfRows < this.wcDataGridView1.Rows.Count)
            {
                // Selects the newest order when the grid has more rows than at the previous
                // activation, for example 5 rows after 4. An unchanged or smaller count keeps the
                // current selection.
                this.SelectLastAuftrag();
            }
            this.NumberOfRows = this.wcDataGridView1.Rows.Count;
            // Button states and totals are recomputed every time the form is activated.
            CheckRowState();

            ShowOrderTotals();
        }

        /// <summary>
        /// Sends the selected orders either as one collective upload or through one upload dialog
        /// per order.
        /// </summary>
        private void wcDataGridView1_DoUploadRow(object sender, EventArgs e)
        {
            Boolean doSingleordertransmission = true;

            // The collective path needs both the AllowAuftragsSammeluebertragung setting and more
            // than one selected row. Once it is taken, single uploads are off even if the user
            // cancels, so Cancel sends nothing.
            if ((bool)Orders.GetSettingString("AllowAuftragsSammeluebertragung", Properties.Settings.Default.AllowAuftragsSammeluebertragung) &&
                wcDataGridView1.SelectedRows.Count > 1)
            {
                doSingleordertransmission = false;
                // Falls back to a built-in German text when language entry 3006 is null or empty;
                // the title uses entry 85 the same way.
                String warning = Orders.LangArr[3006] != null && Orders.LangArr[3006].ToString().Length > 0 ? Orders.LangArr[3006] : "Sind Sie sich sicher, dass Sie eine Sammelübertragung für alle ausgewählten Aufträge durchführen möchten?";
                String title = Orders.LangArr[85] != null && Orders.LangArr[85].ToString().Length > 0 ? Orders.LangArr[85] : "Hinweis";
                if (MessageBox.Show(warning, title, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) == DialogResult.OK)
                {
                    Boolean ispossible4order = true;
                    List<Int32> lstOrderIDs4orderblock = new List<Int32>();
                    for (int iteration = 0; iteration < this.wcDataGridView1.SelectedRows.Count; iteration++)
                    {
                        Int32 iOrderID = Convert.ToInt32(wcDataGridView1.SelectedRows[iteration].Cells[0].Value);
                        DataView dvTemp = Orders.AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
                        dvTemp.RowFilter = "AuftragsID = " + iOrderID.ToString();

                        // Every selected order must have at least one position. The first order
                        // without positions shows a message and cancels the whole collective
                        // upload, so nothing is sent.
                        if (dvTemp.Count > 0)
                        {
                            lstOrderIDs4orderblock.Add(iOrderID);
                        }
                        else
                        {
                            ispossible4order = false;
                            MessageBox.Show(Orders.LangArr[3006], Orders.LangArr[85]);
                            break;
                        }
                    }

                    if (ispossible4order && lstOrderIDs4orderblock.Count > 0)
                    {
                        this.doOrderBlocktransmission(lstOrderIDs4orderblock);
                    }
                }
            }

            if (doSingleordertransmission)
            {
                // Rows are visited in SelectedRows order, which need not match their order on
                // screen.
                for (int iteration = 0; iteration < this.wcDataGridView1.SelectedRows.Count; iteration++)
                {
                    Int32 iOrderID = Convert.ToInt32(wcDataGridView1.SelectedRows[iteration].Cells[0].Value);
                    //Daten an Stick übertragen
                    DataView dvTemp = Orders.AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
                    dvTemp.RowFilter = "AuftragsID = " + iOrderID.ToString();

                    // Orders without positions are skipped without a message. Every other order
                    // opens its own modal upload dialog in turn, so three selected orders can mean
                    // three dialogs.
                    if (dvTemp.Count > 0)
                    {
                        String signatur = String.Empty;
                        // The signature is looked up only when SignatureNeeded is on; otherwise
                        // SignatureBytes stays null.
                        if ((bool)Orders.GetSettingString("SignatureNeeded", Properties.Settings.Default.SignatureNeeded))
                        {
                            DataView dvOrder = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
                            dvOrder.RowFilter = "AuftragsID = " + iOrderID.ToString();
                            foreach (DataRowView dr in dvOrder)
                            {
                                signatur = dr["Signatur"].ToString();
                            }
                        }

                        UploadForm uploadFormular = new UploadForm();

                        uploadFormular.AuftragsID = iOrderID;

                        if ((bool)Orders.GetSettingString("SignatureNeeded", Properties.Settings.Default.SignatureNeeded))
                        {
                            uploadFormular.SignatureBytes = !String.IsNullOrEmpty(signatur) ? SignatureData.GetEncodedBytes(signatur) : null;
                        }
                        else
                        {
                            uploadFormular.SignatureBytes = null;
                        }

                        DataView dv = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
                        dv.RowFilter = "AuftragsID = " + iOrderID.ToString();
                        foreach (DataRowView dr in dv)
                        {
                            // Contact data comes from the order row and is trimmed; unlike
                            // DoModifyRow, it is not read from the grid cells.
                            uploadFormular.txtEmail.Text = dr["KundeEmail"].ToString().Trim();
                            uploadFormular.txtTelefax.Text = dr["KundeTelefax"].ToString().Trim();
                        }
                        // ShowDialog blocks, and totals are refreshed after each dialog closes.
                        uploadFormular.ShowDialog();

                        //neu Anzeigen
                        ShowOrderTotals();
                    }
                }
            }
        }

        /// <summary>
        /// Hands all IDs to a single upload dialog. Any exception from the dialog or from the
        /// totals refresh is swallowed.
        /// </summary>
        private void doOrderBlocktransmission(List<int> lstOrderIDs)
        {
            try
            {
                UploadForm upf = new UploadForm();
                upf.OrdersList = lstOrderIDs;
                upf.ShowDialog();

                ShowOrderTotals();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Runs when the current row changes. SelectedPrintID is taken from the row being entered,
        /// e.RowIndex; SelectionChanged sets the same value from the first selected row.
        /// </summary>
        private void wcDataGridView1_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            CheckRowState();

            // With no row or several rows selected, the status text and Print state are left
            // unchanged here.
            if (wcDataGridView1.SelectedRows.Count != 1)
                return;

            toolStripStatusLabel2.Text = setAuftragsToolstripStatus();

            GlobalUtils.SetMainFileMenuState(this, MenuItems.Print, true);
            //Wird benötigt um auf dem Hauptfenster den Button zu aktiveren.
            Orders.SelectedPrintID = Convert.ToInt64(wcDataGridView1.Rows[e.RowIndex].Cells[0].Value);
        }

        /// <summary>
        /// Selecting everything raises SelectionChanged. With several rows selected, totals and
        /// status are not recalculated.
        /// </summary>
        private void wcDataGridView1_DoSelectAllRow(object sender, EventArgs e)
        {
            wcDataGridView1.SelectAll();
        }

        /// <summary>
        /// Sets the main-window buttons and the Print menu item from the selection. With no row or
        /// several rows, Modify and AddNewPos are off, Delete is on when at least one row is
        /// selected, and Upload keeps its previous state. With exactly one row, Upload is on only
        /// when that order has positions.
        /// </summary>
        private void CheckRowState()
        {

            if (wcDataGridView1.SelectedRows.Count != 1)
            {
                GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, false);
                GlobalUtils.SetMainButtonState(this, ToolButtons.AddNewPos, false);

                GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, wcDataGridView1.SelectedRows.Count > 0);
                GlobalUtils.SetMainFileMenuState(this, MenuItems.Print, false);

                return;
            }

            Int32 iOrderID = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value);

            DataView dvOrderPositions = Orders.AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            dvOrderPositions.RowFilter = "AuftragsID = " + iOrderID.ToString();

            GlobalUtils.SetMainButtonState(this, ToolButtons.Upload, dvOrderPositions.Count > 0);
            GlobalUtils.SetMainButtonState(this, ToolButtons.Modify, true);
            GlobalUtils.SetMainButtonState(this, ToolButtons.AddNewPos, true);

            GlobalUtils.SetMainButtonState(this, ToolButtons.Delete, wcDataGridView1.SelectedRows.Count > 0);
            GlobalUtils.SetMainFileMenuState(this, MenuItems.Print, true);
        }


        //Zeigt die Bestell-Summen (alle Positionen) an
        private void ShowOrderTotals()
        {
            // The discount labels follow the ShowRabatt setting and are updated even when totals
            // are disabled below.
            this.labelTotalPriceMitKundenRabatt.Visible = this.lblRabatt.Visible = this.lblRabattAmount.Visible = (bool)Orders.GetSettingString("ShowRabatt", Properties.Settings.Default.ShowRabatt);
            btnPrint.Text = Orders.LangArr[624];

            // When mShowOrderTotals is false, labels and tree keep their last contents.
            if (!this.mShowOrderTotals) return;

            this.ActiveControl = this.wcDataGridView1;

            this.btnPrint.Visible = (bool)Orders.GetSettingString("EnableTotalPrinting", Properties.Settings.Default.EnableTotalPrinting);

            //Die Daten berechnet und sortiert zurückleiern.
            this.mTotals = CalculateOrderTotals();

            // The tree is regrouped from the fresh table using the current level checkboxes.
            Orders.BuildGroups(mTotals, chkFilter1.Checked, chkFilter2.Checked, chkFilter3.Checked, ref this.tvTotals);

            // Any per-size panel from an earlier node click is hidden, since that node belonged to
            // the previous tree.
            this.panColorSizes.Visible = false;
            // Print stays enabled only when BuildGroups produced at least one node.
            this.btnPrint.Enabled = !this.tvTotals.Nodes.Count.Equals(0);
        }

        /// <summary>
        /// Fills the header labels for the selected order and returns a flat table of tree rows
        /// (ID, LevelID, ParentID, NodeText, Filter1 to 3, TotalPieces, TotalValue). The table has
        /// up to three grouping levels, each taken from a column named in the FilterColumn1Name to
        /// FilterColumn3Name settings. With no single selection, or with no positions, it clears
        /// labels and tree and returns an empty table.
        /// </summary>
        private DataTable CalculateOrderTotals()
        {
            DataTable returnTable = new DataTable();

            if (wcDataGridView1.SelectedRows.Count != 1)
            {
                this.lblCustomer.Text = "";
                ClearTree(true);
                return returnTable;
            }

            lblCustomer.Text = wcDataGridView1.SelectedRows[0].Cells[38].Value.ToString();
            Int32 iTotalPieces = 0;
            Double dTotalPrice = 0;

            //Daten holen                          
            string col1 = Orders.GetSettingString("FilterColumn1Name", Properties.Settings.Default.FilterColumn1Name).ToString();
            string col2 = Orders.GetSettingString("FilterColumn2Name", Properties.Settings.Default.FilterColumn2Name).ToString();
            string col3 = Orders.GetSettingString("FilterColumn3Name", Properties.Settings.Default.FilterColumn3Name).ToString();

            DataView dvOrderPositions = Orders.AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            dvOrderPositions.RowFilter = "AuftragsID = " + wcDataGridView1.SelectedRows[0].Cells[0].Value.ToString();
            // The setting values are used as raw Auftragspositionen column names in Sort and in
            // the row filters below, so each must name an existing column.
            dvOrderPositions.Sort = col1 + ", " + col2 + ", " + col3;

            //suche Orders
            DataView dvOrders = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
            dvOrders.RowFilter = "AuftragsID = " + wcDataGridView1.SelectedRows[0].Cells[0].Value.ToString();
            DataTable dtOrders = dvOrders.ToTable();

            //Zeigen, wie hoch der Kundenrabatt ist. 
            Double dRabatt = dtOrders.Rows[0]["Rabatt"] != DBNull.Value ? Convert.ToDouble(dtOrders.Rows[0]["Rabatt"]) : 0;
            // Rabatt is a percentage, and null counts as 0. With n2 formatting, 12.5 shows as
            // "12.50 %" in a culture that uses '.' as the decimal sign.
            this.lblRabatt.Text = String.Format("{0:n2}", dRabatt) + " %";

            //Keine OrderPositionen gefunden:
            if (dvOrderPositions.ToTable().Rows.Count == 0)
            {
                // With no positions, a non-zero discount percentage stays visible; ClearTree
                // resets only a zero discount.
                ClearTree(dRabatt == 0);
                return returnTable;
            }

            foreach (DataRow dr in dvOrderPositions.ToTable().Rows)
            {
                iTotalPieces += Convert.ToInt32(dr["TotalMenge"]);
                // Pieces sum TotalMenge; the value sums TotalWertMitPositionsrabatt, the amount
                // after position discounts.
                dTotalPrice += Convert.ToDouble(dr["TotalWertMitPositionsrabatt"]);
            }

            this.lblTotalPieces.Text = iTotalPieces.ToString() + " " + (Orders.LangArr[610] == null ? "pcs" : Orders.LangArr[610]);
            this.lblTotalPrice.Text = dTotalPrice.ToString("n2") + " " + dtOrders.Rows[0]["KundeWaehrung"].ToString();

            //Rabatt
            this.lblRabattAmount.Text = String.Format("{0:n2}", (dTotalPrice * (dRabatt / 100))) + " " + dtOrders.Rows[0]["KundeWaehrung"].ToString();
            // The order discount applies on top of that sum: 1,000.00 at 10 % gives 100.00
            // discount and 900.00 payable, each followed by the customer's currency code.
            this.labelTotalPriceMitKundenRabatt.Text = String.Format("{0:n2}", dTotalPrice * (1 - dRabatt / 100)) + " " + dtOrders.Rows[0]["KundeWaehrung"].ToString();

            //! # Now, try to read all ordered items
            iTotalPieces = 0;
            // The counters are reset because BuildFilteredTable writes each group's totals into
            // them by reference.
            dTotalPrice = 0;

            DataTable dtTemp2;
            DataTable dtTemp3;

            DataTable mergedTotalsDataTable = new DataTable();
            mergedTotalsDataTable.Columns.Add("ID", typeof(Int32));
            // ID is an auto-increment key starting at 1. ParentID links each row to the ID of its
            // group row.
            mergedTotalsDataTable.Columns["ID"].AutoIncrement = true;
            mergedTotalsDataTable.Columns["ID"].AutoIncrementSeed = 1;
            mergedTotalsDataTable.Columns["ID"].AutoIncrementStep = 1;
            mergedTotalsDataTable.Columns.Add("LevelID", typeof(Int32));
            mergedTotalsDataTable.Columns.Add("ParentID", typeof(Int32));
            mergedTotalsDataTable.Columns.Add("NodeText", typeof(String));
            mergedTotalsDataTable.Columns.Add("Filter1", typeof(String));
            mergedTotalsDataTable.Columns.Add("Filter2", typeof(String));
            mergedTotalsDataTable.Columns.Add("Filter3", typeof(String));
            mergedTotalsDataTable.Columns.Add("TotalPieces", typeof(Int32));
            mergedTotalsDataTable.Columns.Add("TotalValue", typeof(Double));

            Int32 currlevel = 0;
            String currowString = "AuftragsID = " + wcDataGridView1.SelectedRows[0].Cells[0].Value.ToString();

            //! # ## build level 1
            DataTable rowFilterTable = Orders.BuildFilteredTable(currlevel, null, currowString, col1 + ", " + col2 + ", " + col3, null, null, null, col1, ref iTotalPieces, ref dTotalPrice);

            // Builds the table depth first: each level-1 row is imported, then its level-2 rows,
            // each followed by its level-3 rows, so children always come after their parent.
            for (var level1 = 0; level1 < rowFilterTable.Rows.Count; level1++)
            {
                mergedTotalsDataTable.ImportRow(rowFilterTable.Rows[level1]);

                //! # ## build level 2
                Int32 currlevel1 = 1;
                // The row just imported is the last one in the merged table, so its ID becomes the
                // parent of the next level.
                object ParentID1 = mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["ID"];
                // Filter values go inside single quotes with embedded quotes doubled, so a value
                // 10'5 becomes '10''5' in the DataView expression.
                String currowString1 = "AuftragsID = " + wcDataGridView1.SelectedRows[0].Cells[0].Value.ToString() + " and " + col1 + " = '" + rowFilterTable.Rows[level1]["Filter1"].ToString().Replace("'", "''") + "'";
                dtTemp2 = Orders.BuildFilteredTable(currlevel1, ParentID1, currowString1, col1 + ", " + col2 + ", " + col3, rowFilterTable.Rows[level1]["Filter1"], null, null, col2, ref iTotalPieces, ref dTotalPrice);

                // BuildFilteredTable left this group's totals in the ref counters. They are
                // written into the level-1 row, which is still the last row because the level-2
                // rows are imported only afterwards.
                mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["TotalPieces"] = iTotalPieces;
                mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["TotalValue"] = dTotalPrice;

                for (var level2 = 0; level2 < dtTemp2.Rows.Count; level2++)
                {
                    mergedTotalsDataTable.ImportRow(dtTemp2.Rows[level2]);

                    //! # ## build level 3
                    Int32 currlevel2 = 2;
                    object ParentID2 = mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["ID"];
                    String currowString2 = "AuftragsID = " + wcDataGridView1.SelectedRows[0].Cells[0].Value.ToString() + " and " + col1 + " = '" + rowFilterTable.Rows[level1]["Filter1"].ToString().Replace("'", "''") + "' and " + col2 + " = '" + dtTemp2.Rows[level2]["Filter2"].ToString().Replace("'", "''") + "'";
                    dtTemp3 = Orders.BuildFilteredTable(currlevel2, ParentID2, currowString2, col1 + ", " + col2 + ", " + col3, rowFilterTable.Rows[level1]["Filter1"], dtTemp2.Rows[level2]["Filter2"], null, col3, ref iTotalPieces, ref dTotalPrice);

                    //! # ## calc level 2 totals somehow...
                    mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["TotalPieces"] = iTotalPieces;
                    mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["TotalValue"] = dTotalPrice;

                    for (var level3 = 0; level3 < dtTemp3.Rows.Count; level3++)
                    {
                        mergedTotalsDataTable.ImportRow(dtTemp3.Rows[level3]);

                        //! # ## level 4: nothing to do..
                        Int32 currlevel3 = 3;
                        object ParentID3 = mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["ID"];
                        String currowString3 = "AuftragsID = " + wcDataGridView1.SelectedRows[0].Cells[0].Value.ToString() + " and " + col1 + " = '" + rowFilterTable.Rows[level1]["Filter1"].ToString().Replace("'", "''") + "' and " + col2 + " = '" + dtTemp2.Rows[level2]["Filter2"].ToString().Replace("'", "''") + "' and " + col3 + " = '" + dtTemp3.Rows[level3]["Filter3"].ToString().Replace("'", "''") + "'";
                        // At the deepest level the returned table is discarded; only the totals
                        // this call writes into the counters are used, for the level-3 row.
                        Orders.BuildFilteredTable(currlevel3, ParentID3, currowString3, col1 + ", " + col2 + ", " + col3, null, null, dtTemp3.Rows[level3]["Filter3"], col3, ref iTotalPieces, ref dTotalPrice);

                        //! # ## calc level 3 totals somehow...
                        mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["TotalPieces"] = iTotalPieces;
                        mergedTotalsDataTable.Rows[mergedTotalsDataTable.Rows.Count - 1]["TotalValue"] = dTotalPrice;
                    }
                }
            }

            DataView dv = mergedTotalsDataTable.DefaultView;
            // Sorting by ID keeps the insertion order in the returned copy, so each parent comes
            // before its children.
            dv.Sort = "ID";
            returnTable = dv.ToTable();
            return returnTable;
        }

        /// <summary>
        /// Resets labels to zero and empties the tree. The currency comes from grid cell 36,
        /// KundeWaehrung, of the first selected row, or is "EUR" when nothing is selected.
        /// lblRabatt is reset only when deleterabatt is true.
        /// </summary>
        private void ClearTree(bool deleterabatt)
        {
            // Pieces are formatted with n2 too, so this shows "0.00" followed by the pieces text.
            this.lblTotalPieces.Text = String.Format("{0:n2}", 0) + " " + Orders.LangArr[610];
            this.lblTotalPrice.Text = String.Format("{0:n2}", 0) + " " + (wcDataGridView1.SelectedRows.Count != 0 ? wcDataGridView1.SelectedRows[0].Cells[36].Value.ToString() : "EUR");
            if (deleterabatt)
            {
                this.lblRabatt.Text = String.Format("{0:n2}", 0) + " %";
            }
            this.lblRabattAmount.Text = String.Format("{0:n2}", 0) + " " + (wcDataGridView1.SelectedRows.Count != 0 ? wcDataGridView1.SelectedRows[0].Cells[36].Value.ToString() : "EUR");
            this.labelTotalPriceMitKundenRabatt.Text = String.Format("{0:n2}", 0) + " " + (wcDataGridView1.SelectedRows.Count != 0 ? wcDataGridView1.SelectedRows[0].Cells[36].Value.ToString() : "EUR");
            //Alle Rows remove!
            this.tvTotals.Nodes.Clear();
        }


        /// <summary>
        /// Main refresh path. CheckRowState always runs; for exactly one selected row it then sets
        /// the print ID and status text and rebuilds the totals. With several rows selected, the
        /// previous totals stay on screen.
        /// </summary>
        private void wcDataGridView1_SelectionChanged(object sender, EventArgs e)
        {
            CheckRowState();

            if (wcDataGridView1.SelectedRows.Count != 1)
                return;

            //Wird benötigt um auf dem Hauptfenster den Button zu aktiveren.
            Orders.SelectedPrintID = Convert.ToInt64(wcDataGridView1.SelectedRows[0].Cells[0].Value);

            toolStripStatusLabel2.Text = setAuftragsToolstripStatus();

            this.ShowOrderTotals();
        }

        private void wcDataGridView1_RowLeave(object sender, DataGridViewCellEventArgs e)
        {
            // Print is switched off while a row is left; RowEnter or CheckRowState turn it back on
            // once a single row is selected again.
            GlobalUtils.SetMainFileMenuState(this, MenuItems.Print, false);
            toolStripStatusLabel2.Text = setAuftragsToolstripStatus();
        }

        private void AuftragsForm_Load(object sender, EventArgs e)
        {
            //Bestellmengen
            this.mShowOrderTotals = Orders.HandleTotalShowing(this.wcDataGridView1, ref this.mainPanel);

            // Only level 1 starts enabled. ReadProperties then receives the checkboxes, whose
            // states SaveProperties stores on closing. The CheckedChanged handlers enable a level
            // only while the one above it is checked.
            this.chkFilter1.Enabled = true;
            this.chkFilter2.Enabled = false;
            this.chkFilter3.Enabled = false;

            Orders.ReadProperties(ref this.chkFilter1, ref this.chkFilter2, ref this.chkFilter3);
            Orders.SetLangTexts(ref this.chkFilter1, ref this.chkFilter2, ref this.chkFilter3, ref this.gbTotals);
            toolStripStatusLabel2.Text = setAuftragsToolstripStatus();
        }


        /// <summary>
        /// Builds the status text from language entry 324 and the Kundenauftrag cell (13) of the
        /// first selected row. It appends Orders.getEkVkVkValuesAndRabatt for the order and its
        /// Rabatt text.
        /// </summary>
        private String setAuftragsToolstripStatus()
        {
            String returnstring = "";
            try
            {
                // Throws when no row is selected. The outer catch then returns an empty string,
                // because returnstring is assigned only after this whole expression succeeds.
                returnstring = Orders.LangArr[324] + ": " + wcDataGridView1.SelectedRows[0].Cells[13].Value.ToString() + "  ";

                int nOrderId = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value);
                // "0" is passed when the discount lookup fails; a null Rabatt gives an empty
                // string instead.
                String nRabatt = "0";
                try
                {
                    DataView dvOrders = Orders.AuftragsDataset.Tables["Auftraege"].DefaultView;
                    dvOrders.RowFilter = "AuftragsID = " + nOrderId.ToString();
                    DataTable dtOrders = dvOrders.ToTable();
                    nRabatt = dtOrders.Rows[0]["Rabatt"].ToString();
                }
                catch (Exception)
                {
                }
                // If this call throws, the prefix built above is still returned.
                returnstring += Orders.getEkVkVkValuesAndRabatt(nOrderId, nRabatt);
            }
            catch (Exception)
            {

            }
            return returnstring;
        }

        private void AuftragsForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Stores the level checkbox states for ReadProperties on the next load.
            Orders.SaveProperties(this.chkFilter1, this.chkFilter2, this.chkFilter3);
        }


        private void chkFilter1_CheckedChanged(object sender, EventArgs e)
        {
            this.ActiveControl = this.wcDataGridView1;

            if (this.chkFilter1.Checked)
            {
                this.chkFilter2.Enabled = true;
            }
            else
            {
                // When level 2 was checked, unchecking it fires its handler, which clears level 3
                // and rebuilds the tree. The Clear that follows must stay after this line so the
                // tree ends up empty.
                this.chkFilter2.Checked = false;
                this.chkFilter2.Enabled = false;
                this.tvTotals.Nodes.Clear();
                return;
            }

            // Checking level 1 rebuilds the tree from the cached mTotals without recomputing it.
            Orders.BuildGroups(mTotals, chkFilter1.Checked, chkFilter2.Checked, chkFilter3.Checked, ref this.tvTotals);
        }

        private void chkFilter2_CheckedChanged(object sender, EventArgs e)
        {
            // Level 3 is usable only while level 2 is checked. Unchecking level 2 also unchecks
            // level 3, which fires chkFilter3_CheckedChanged and rebuilds the tree once before the
            // rebuild below.
            this.chkFilter3.Enabled = this.chkFilter2.Checked ? true : false;
            if (!this.chkFilter2.Checked)
            {
                this.chkFilter3.Checked = false;
                this.chkFilter3.Enabled = false;
            }

            Orders.BuildGroups(mTotals, chkFilter1.Checked, chkFilter2.Checked, chkFilter3.Checked, ref this.tvTotals);
            this.ActiveControl = this.wcDataGridView1;
        }

        private void chkFilter3_CheckedChanged(object sender, EventArgs e)
        {
            // Regrouping replaces the node the per-size panel was showing, so the panel is hidden.
            Orders.BuildGroups(mTotals, chkFilter1.Checked, chkFilter2.Checked, chkFilter3.Checked, ref this.tvTotals);
            ActiveControl = this.wcDataGridView1;
            this.panColorSizes.Visible = false;
        }

        private void AuftragsForm_SizeChanged(object sender, EventArgs e)
        {
            // ShowOrderTotals is not called here; a change of mShowOrderTotals takes effect at the
            // next selection change or activation.
            this.mShowOrderTotals = Orders.HandleTotalShowing(this.wcDataGridView1, ref this.mainPanel);
            this.ActiveControl = this.wcDataGridView1;
        }

        private void tvTotals_Click(object sender, EventArgs e)
        {
            // Returns focus to the grid after any click in the tree; node clicks themselves are
            // handled in tvTotals_NodeMouseClick.
            this.ActiveControl = this.wcDataGridView1;
        }

        private void tvTotals_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // TreeNode.Level counts from 0, so only third-level nodes, the deepest grouping, open
            // the per-size panel; a click on any other node hides it.
            if (e.Node.Level != 2)
            {
                this.panColorSizes.Visible = false;
                this._istotalpersizeshown = false;

                return;
            }
            this._selectednode = e.Node;
            // The ShowTotalPerSize setting decides whether the panel is shown at all.
            this.panColorSizes.Visible = (bool)Orders.GetSettingString("ShowTotalPerSize", Properties.Settings.Default.ShowTotalPerSize);
            // The panel is placed 50 pixels right of and below the click position reported by the
            // tree.
            Point p = new Point(e.X + 50, e.Y + 50);
            if (this.panColorSizes.Visible)
            {
                this.panColorSizes.Location = p;
                DataTable dtTemp = Orders.ShowTotalPerSize(e.Node, Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value));

                // The width allows 35 pixels per size column plus 5, so a table with 6 columns
                // gives a 215-pixel panel.
                this.panColorSizes.Width = dtTemp.Columns.Count * 35 + 5  ;
                this.grColorSizes.DataSource = dtTemp;

                Orders.SetTotalPerSizeGrid(ref this.grColorSizes);

                this._istotalpersizeshown = true;
            }
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
            // Needs a selected row. The PDF is built from the tree as it is currently grouped by
            // the level checkboxes.
            Int32 orderid = Convert.ToInt32(this.wcDataGridView1.SelectedRows[0].Cells[0].Value);
            Orders.PrintTotalPDF(this.tvTotals, orderid, null);
        }

        private void btnOfflinePrint_Click(object sender, EventArgs e)
        {
            // Refused while Global.OffeneFenster is non-zero. The message gives that number and is
            // German when the language code is "GE", English otherwise.
            if (Global.OffeneFenster != 0)
            {
                if (Orders.LangArrLang.Equals("GE"))
                {
                    MessageBox.Show("Sie müssen zuerst das/die " + Global.OffeneFenster + "\noffene/n Fenster Auftragspositionen schließen!", "Hinweis!");
                }
                else
                {
                    MessageBox.Show("Please close the " + Global.OffeneFenster + "\nopen Orderposition window/s!", "Warning!");
                }
                return;
            }

            try
            {
                Int32 selectedOrderId = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value);
                Orders.PrintOfflinePDF(selectedOrderId);
            }
            catch (Exception ex)
            {
                // Errors are shown to the user with their message, including the one raised when
                // no row is selected.
                MessageBox.Show(ex.Message, "OfflinePrint Error");
            }
        }

        private void btnOrderDetails_Click(object sender, EventArgs e)
        {
            // Same open-windows guard as in btnOfflinePrint_Click.
            if (Global.OffeneFenster != 0)
            {
                if (Orders.LangArrLang.Equals("GE"))
                {
                    MessageBox.Show("Sie müssen zuerst das/die " + Global.OffeneFenster + "\noffene/n Fenster Auftragspositionen schließen!", "Hinweis!");
                }
                else
                {
                    MessageBox.Show("Please close the " + Global.OffeneFenster + "\nopen Orderposition window/s!", "Warning!");
                }
                return;
            }

            try
            {
                // Any exception here, including the one raised when no row is selected, is caught
                // below and ignored without a message.
                Int32 selectedOrderId = Convert.ToInt32(wcDataGridView1.SelectedRows[0].Cells[0].Value);
                Orders.PrintOrderDetails(selectedOrderId);
            }
            catch
            {

            }
        }

        private void btnSendAll_Click(object sender, System.EventArgs e)
        {
            
        }

        private void statusStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {

        }
    }
}
