/*
 * Edits one order position in a Windows Forms dialog. Event handlers keep the discount, quantity
 * and date inputs consistent while the user types, and closing the dialog copies the inputs back
 * into the shared position object myItem. The OK button first checks the article's minimum order
 * quantity against the database and sets DialogResult; for a form shown as a dialog, that closes
 * the form and raises FormClosing. FormClosing calls SaveChanges and cancels the close when
 * SaveChanges returns false. SaveChanges writes quantities, prices, customer article, remark,
 * delivery dates or delivery week and up to five discounts, recomputes the total position discount
 * and, in new-entry mode, stores the position in the order dataset, with several steps switched by
 * settings read through Orders.GetSettingString.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlClient;

using ReportLibrary;
using WinComeleo.Utils;
using WinComeleo.Plugins.Shared;
using Valvivio.WinComeleo.Plugins.Shared;
using System.Windows;
using WinComeleo.Plugins;

namespace WinComeleo {
	public partial class PositionForm: Form {
		#region Position Changed Components

		/// <summary>
		/// Adds one to the quantity in the text box that was double-clicked, so "4" becomes "5".
		/// The sender must be a TextBox, because it is cast without a check.
		/// </summary>
		private void ME_DoubleClick(object sender, EventArgs e) {
			// Convert.ToInt32 throws FormatException for empty or non-numeric text, so a blank box
			// is not treated as zero here, unlike in SaveChanges.
			int value = Convert.ToInt32(((TextBox)sender).Text);

			((TextBox)sender).Text = Convert.ToString(value + 1);
		}

		#endregion Position Changed Components

		#region Private Methods

		/// <summary>
		/// Shared click handler for the five discount checkboxes, matched by the sender's Name
		/// string, so renaming a checkbox in the designer disconnects it from its value box.
		/// Checking a box enables the matching rabattWert text box and pre-fills it with the
		/// customer's stored discount for that slot's discount type. Unchecking disables the box
		/// and resets it to "0".
		/// </summary>
		private void CheckBoxRabattArt_Click(Object sender, EventArgs e) {
			CheckBox currentCheckBox = (CheckBox)sender;

			if (currentCheckBox.Checked) {
				if (currentCheckBox.Name.Equals("checkBoxRabattArt01")) {
					rabattWert01.Enabled = true;
					// The stored discount is looked up by customer, order type, the item's product
					// area and the type of discount slot 1. When no discount is found, the text
					// box keeps whatever it held before.
					Utils.Rabatt myRabatt = Orders.getKundenRabatt(KundenID, AuftragsArt.AuftragsArtID, myItem.ProduktbereichID, myItem.Rabatt1.Type);
					if (myRabatt != null) {
						rabattWert01.Text = Convert.ToString(myRabatt.Value);
					}
				}
				// Slots 2 to 5 repeat slot 1, each with its own text box and discount type.
				if (currentCheckBox.Name.Equals("checkBoxRabattArt02")) {
					rabattWert02.Enabled = true;
					Utils.Rabatt myRabatt = Orders.getKundenRabatt(KundenID, AuftragsArt.AuftragsArtID, myItem.ProduktbereichID, myItem.Rabatt2.Type);
					if (myRabatt != null) {
						rabattWert02.Text = Convert.ToString(myRabatt.Value);
					}
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt03")) {
					rabattWert03.Enabled = true;
					Utils.Rabatt myRabatt = Orders.getKundenRabatt(KundenID, AuftragsArt.AuftragsArtID, myItem.ProduktbereichID, myItem.Rabatt3.Type);
					if (myRabatt != null) {
						rabattWert03.Text = Convert.ToString(myRabatt.Value);
					}
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt04")) {
					rabattWert04.Enabled = true;
					Utils.Rabatt myRabatt = Orders.getKundenRabatt(KundenID, AuftragsArt.AuftragsArtID, myItem.ProduktbereichID, myItem.Rabatt4.Type);
					if (myRabatt != null) {
						rabattWert04.Text = Convert.ToString(myRabatt.Value);
					}
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt05")) {
					rabattWert05.Enabled = true;
					Utils.Rabatt myRabatt = Orders.getKundenRabatt(KundenID, AuftragsArt.AuftragsArtID, myItem.ProduktbereichID, myItem.Rabatt5.Type);
					if (myRabatt != null) {
						rabattWert05.Text = Convert.ToString(myRabatt.Value);
					}
				}
			} else {
				// Resetting to "0" means SaveChanges later writes 0 into the matching Rabatt value
				// instead of an old figure.
				if (currentCheckBox.Name.Equals("checkBoxRabattArt01")) {
					rabattWert01.Enabled = false;
					rabattWert01.Text = "0";
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt02")) {
					rabattWert02.Enabled = false;
					rabattWert02.Text = "0";
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt03")) {
					rabattWert03.Enabled = false;
					rabattWert03.Text = "0";
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt04")) {
					rabattWert04.Enabled = false;
					rabattWert04.Text = "0";
				}
				if (currentCheckBox.Name.Equals("checkBoxRabattArt05")) {
					rabattWert05.Enabled = false;
					rabattWert05.Text = "0";
				}
			}

		}

		/// <summary>
		/// The DialogResult is set to OK only when the minimum quantity is met, and that is what
		/// lets FormClosing run SaveChanges.
		/// </summary>
		private void button1_Click(object sender, EventArgs e) {
			try {
				if (MindestmengeErreicht(myItem) == true) DialogResult = DialogResult.OK;
			} catch (Exception ex) {
				// When MindestmengeErreicht throws, its message is shown as a warning and
				// DialogResult is not set here, so the dialog stays open for correction.
				MessageBox.Show(ex.Message, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}



		}

		/// <summary>
		/// Checks the summed on-screen quantities ME01 to ME18 against the Mindestmenge column of
		/// the article's Win_Artikel row. It returns true when no row is found or the sum is large
		/// enough. When the sum falls short, it throws instead of returning false.
		/// </summary>
		public bool MindestmengeErreicht(Components.ArtikelsListItem i) {
			bool result = true;
			// Prefixing "" turns a null article into an empty string. Doubling single quotes keeps
			// the article number inside the SQL string literal.
			DataTable dt = Database.Execute("select Mindestmenge from Win_Artikel WHERE Artikel ='" + ("" + i.Artikel).Replace("'", "''") + "'");
			if (dt != null && dt.Rows.Count > 0) {
				int Mindestmenge = 0;
				try {
					// A value that cannot be converted, such as a database NULL, leaves
					// Mindestmenge at 0, so every sum passes.
					Mindestmenge = Convert.ToInt32(dt.Rows[0]["Mindestmenge"]);
				} catch (Exception) {
				}
				// The sum comes from the text boxes, not from myItem. Any blank or non-numeric box
				// makes Convert.ToInt32 throw, and button1_Click then shows that conversion
				// message instead of the minimum-quantity message.
				int meSum = Convert.ToInt32(ME01.Text) + Convert.ToInt32(ME02.Text) +
					Convert.ToInt32(ME03.Text) + Convert.ToInt32(ME04.Text) + Convert.ToInt32(ME05.Text) +
					Convert.ToInt32(ME06.Text) + Convert.ToInt32(ME07.Text) + Convert.ToInt32(ME08.Text) +
					Convert.ToInt32(ME09.Text) + Convert.ToInt32(ME10.Text) + Convert.ToInt32(ME11.Text) +
					Convert.ToInt32(ME12.Text) + Convert.ToInt32(ME13.Text) + Convert.ToInt32(ME14.Text) +
					Convert.ToInt32(ME15.Text) + Convert.ToInt32(ME16.Text) + Convert.ToInt32(ME17.Text) +
					Convert.ToInt32(ME18.Text);
				if (meSum >= Mindestmenge) result = true;
				else {
					result = false;
					// With Mindestmenge 50 and quantities 20 and 10 in two boxes, meSum is 30. The
					// message then names Artikelgruppe-Farbnummer together with 50 and 30.
					throw new Exception("Der Artikel " + i.Artikelgruppe + "-" + i.Farbnummer + " hat eine Mindestbestellmenge von " +
						dt.Rows[0]["Mindestmenge"].ToString() + " Stück. Sie haben momentan nur " + meSum + " Stück.");
				}
			}
			// Reached only with result still true, because the short case throws.
			return result;
		}

		private void button2_Click(object sender, EventArgs e) {
			// With DialogResult set to Cancel, FormClosing skips SaveChanges and the dialog closes
			// without writing to myItem.
			DialogResult = DialogResult.Cancel;
		}
		#endregion Private Methods

		private void dateTimePickerAb_ValueChanged(object sender, EventArgs e) {
			// Whenever the start date changes, the end picker stops allowing a date earlier than
			// the new start.
			dateTimePickerBis.MinDate = dateTimePickerAb.Value;
		}

		/// <summary>
		/// Runs for every close, and it is where the OK path gets saved. Only DialogResult OK leads
		/// to SaveChanges, and a false result sets e.Cancel so the dialog stays open with the
		/// user's input.
		/// </summary>
		private void PositionForm_FormClosing(object sender, FormClosingEventArgs e) {


			// When EK-price editing is enabled and the price box is empty, the result is switched
			// to Cancel so SaveChanges is skipped. The close itself is not cancelled, so the
			// dialog closes without saving. This also means SaveChanges never sees an empty
			// txtEKPrice while the setting is on.
			if ((bool)Orders.GetSettingString("EnableEKPriceChanging", Properties.Settings.Default.EnableEKPriceChanging) && txtEKPrice.Text.Length == 0) {
				DialogResult = DialogResult.Cancel;
				txtEKPrice.Focus();

			}
			if (DialogResult == DialogResult.OK) {
				// Moving focus to the OK button first raises Leave on the control being edited, so
				// its last input is in place before SaveChanges reads the controls.
				button1.Focus();
				if (!SaveChanges()) {
					e.Cancel = true;
				}
			}



		}

		/// <summary>
		/// Copies the dialog's inputs into myItem and returns false only when the recomputed total
		/// position discount exceeds 100 percent. The single-selection and multi-selection branches
		/// do the same steps in the same order. In the multi-selection branch, a discount text that
		/// does not convert to a decimal throws instead of falling back to 0. Fields written before
		/// the discount check stay changed on myItem even when false is returned.
		/// </summary>
		private bool SaveChanges() {
			if (!MultiSelected) {
				// Quantities and prices are copied only when the item's Sortiment string is empty;
				// items with a Sortiment keep their stored values.
				if (myItem.Sortiment.Length <= 0)
				{
					try {
						// Each of the 18 quantity boxes is converted separately, so one blank or
						// invalid box becomes 0 without affecting the others. For example, "", "3"
						// and "x" store 0, 3 and 0.
						myItem.ME01 = Convert.ToInt32(ME01.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME01 = 0;
					}
					try {
						myItem.ME02 = Convert.ToInt32(ME02.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME02 = 0;
					}
					try {
						myItem.ME03 = Convert.ToInt32(ME03.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME03 = 0;
					}
					try {
						myItem.ME04 = Convert.ToInt32(ME04.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME04 = 0;
					}
					try {
						myItem.ME05 = Convert.ToInt32(ME05.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME05 = 0;
					}
					try {
						myItem.ME06 = Convert.ToInt32(ME06.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME06 = 0;
					}
					try {
						myItem.ME07 = Convert.ToInt32(ME07.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME07 = 0;
					}
					try {
						myItem.ME08 = Convert.ToInt32(ME08.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME08 = 0;
					}
					try {
						myItem.ME09 = Convert.ToInt32(ME09.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME09 = 0;
					}
					try {
						myItem.ME10 = Convert.ToInt32(ME10.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME10 = 0;
					}
					try {
						myItem.ME11 = Convert.ToInt32(ME11.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME11 = 0;
					}
					try {
						myItem.ME12 = Convert.ToInt32(ME12.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME12 = 0;
					}
					try {
						myItem.ME13 = Convert.ToInt32(ME13.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME13 = 0;
					}
					try {
						myItem.ME14 = Convert.ToInt32(ME14.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME14 = 0;
					}
					try {
						myItem.ME15 = Convert.ToInt32(ME15.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME15 = 0;
					}
					try {
						myItem.ME16 = Convert.ToInt32(ME16.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME16 = 0;
					}
					try {
						myItem.ME17 = Convert.ToInt32(ME17.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME17 = 0;
					}
					try {
						myItem.ME18 = Convert.ToInt32(ME18.Text);
					} catch (Exception ex) {
                        ex.Message.ToString();
                        myItem.ME18 = 0;
					}

					// Without EK-price editing, the column prices PR01 to PR18 are taken from the
					// screen only when the item has no EKPreis. With a non-zero EKPreis, the
					// stored prices are left as they were.
					if (!(bool)Orders.GetSettingString("EnableEKPriceChanging", Properties.Settings.Default.EnableEKPriceChanging)) {
						if (myItem.EKPreis == 0) {
							// Convert.ToDecimal parses with the current culture and throws for
							// blank text, so every price box must hold a number here.
							myItem.PR01 = Convert.ToDecimal(PR01.Text);
							myItem.PR02 = Convert.ToDecimal(PR02.Text);
							myItem.PR03 = Convert.ToDecimal(PR03.Text);
							myItem.PR04 = Convert.ToDecimal(PR04.Text);
							myItem.PR05 = Convert.ToDecimal(PR05.Text);
							myItem.PR06 = Convert.ToDecimal(PR06.Text);
							myItem.PR07 = Convert.ToDecimal(PR07.Text);
							myItem.PR08 = Convert.ToDecimal(PR08.Text);
							myItem.PR09 = Convert.ToDecimal(PR09.Text);
							myItem.PR10 = Convert.ToDecimal(PR10.Text);
							myItem.PR11 = Convert.ToDecimal(PR11.Text);
							myItem.PR12 = Convert.ToDecimal(PR12.Text);
							myItem.PR13 = Convert.ToDecimal(PR13.Text);
							myItem.PR14 = Convert.ToDecimal(PR14.Text);
							myItem.PR15 = Convert.ToDecimal(PR15.Text);
							myItem.PR16 = Convert.ToDecimal(PR16.Text);
							myItem.PR17 = Convert.ToDecimal(PR17.Text);
							myItem.PR18 = Convert.ToDecimal(PR18.Text);
						}
					} else {

						// With EK-price editing on, the price box decides. A non-zero EKPreis
						// clears all 18 column prices, while 0 takes them from the screen. For
						// example, "12" stores EKPreis 12 and sets PR01 to PR18 to 0.
						myItem.EKPreis = Convert.ToDecimal(txtEKPrice.Text);
						if (myItem.EKPreis == 0) {
							myItem.PR01 = Convert.ToDecimal(PR01.Text);
							myItem.PR02 = Convert.ToDecimal(PR02.Text);
							myItem.PR03 = Convert.ToDecimal(PR03.Text);
							myItem.PR04 = Convert.ToDecimal(PR04.Text);
							myItem.PR05 = Convert.ToDecimal(PR05.Text);
							myItem.PR06 = Convert.ToDecimal(PR06.Text);
							myItem.PR07 = Convert.ToDecimal(PR07.Text);
							myItem.PR08 = Convert.ToDecimal(PR08.Text);
							myItem.PR09 = Convert.ToDecimal(PR09.Text);
							myItem.PR10 = Convert.ToDecimal(PR10.Text);
							myItem.PR11 = Convert.ToDecimal(PR11.Text);
							myItem.PR12 = Convert.ToDecimal(PR12.Text);
							myItem.PR13 = Convert.ToDecimal(PR13.Text);
							myItem.PR14 = Convert.ToDecimal(PR14.Text);
							myItem.PR15 = Convert.ToDecimal(PR15.Text);
							myItem.PR16 = Convert.ToDecimal(PR16.Text);
							myItem.PR17 = Convert.ToDecimal(PR17.Text);
							myItem.PR18 = Convert.ToDecimal(PR18.Text);

						} else {
							myItem.PR01 = 0;
							myItem.PR02 = 0;
							myItem.PR03 = 0;
							myItem.PR04 = 0;
							myItem.PR05 = 0;
							myItem.PR06 = 0;
							myItem.PR07 = 0;
							myItem.PR08 = 0;
							myItem.PR09 = 0;
							myItem.PR10 = 0;
							myItem.PR11 = 0;
							myItem.PR12 = 0;
							myItem.PR13 = 0;
							myItem.PR14 = 0;
							myItem.PR15 = 0;
							myItem.PR16 = 0;
							myItem.PR17 = 0;
							myItem.PR18 = 0;
						}
					}
				}

				// The customer article is written only when Positionskennzeichen is not in use;
				// otherwise myItem.Kundenartikel keeps its earlier value.
				if (!(bool)Orders.GetSettingString("UsePositionskennzeichen", Properties.Settings.Default.UsePositionskennzeichen)) {
					// When the combo box setting has any text, a non-empty combo box wins and the
					// plain text box is the fallback. Without that setting, only the text box
					// counts.
					if (Orders.GetSettingString("UseKundenartikelComboBox", Properties.Settings.Default.UseKundenartikelComboBox).ToString().Length > 0) {
						if (KundenartikelComboBox.Text.Length > 0) myItem.Kundenartikel = KundenartikelComboBox.Text;
						else {
							myItem.Kundenartikel = txtKundenartikel.Text;
						}
					} else {
						myItem.Kundenartikel = txtKundenartikel.Text;
					}
				}

				// This overwrites any value cbWerbeKennzeichen_CheckedChanged put into
				// Artikelbemerkung earlier.
				myItem.Artikelbemerkung = txtBemerkung.Text;


				// Sollbeginn (Welle 27) nur dann schreiben wenn nicht auf der Bestellung (Auftragsart) der Einsatz von Lieferkalenderwochen gesetzt wurde
				if (mAuftragsart.UseLfzKW != 2) {
					// Here the dates are written only when this setting is "1"; otherwise LfzAb
					// and LfzBis keep their previous values.
					if (Orders.GetSettingString("ENABLE_SOFORTPOSDATE_MODIFICATION", 0).ToString().Equals("1")) {

						// A picker start earlier than the item's TerminAb is raised to TerminAb,
						// and the end is raised with it when needed. With TerminAb on the 10th, a
						// picker start on the 5th and an end on the 8th, LfzAb and LfzBis both
						// become the 10th. With an end on the 20th instead, LfzBis stays the 20th.
						if (myItem.TerminAb > dateTimePickerAb.Value) {
							myItem.LfzAb = myItem.TerminAb;
							if (dateTimePickerBis.Value < myItem.LfzAb) {
								myItem.LfzBis = myItem.LfzAb;
							} else {
								// Sollbeginn (Welle 27) den wert aus dem entsprechenden Control lesen
								myItem.LfzBis = dateTimePickerBis.Value;
							}
						} else {
							// Sollbeginn (Welle 27) den wert aus dem entsprechenden Control lesen
							myItem.LfzAb = dateTimePickerAb.Value;
							myItem.LfzBis = dateTimePickerBis.Value;
						}
					}
				} else {
					// With UseLfzKW 2, the delivery week and its text are cleared first, so a
					// failure to read the combo box leaves both empty rather than stale. Any
					// exception, such as one caused by no selection, is swallowed.
					try {
						myItem.LfzKW = ""; 
						myItem.LfzText = "";

						if ((bool)Orders.GetSettingString("EnableLieferKWUsing", Properties.Settings.Default.EnableLieferKWUsing)) {
							// With this setting the combo box items are data rows, so the week
							// comes from SelectedValue and the text from the row's LieferKWText
							// column. Otherwise its items are LieferKW objects.
							myItem.LfzKW = cbLfzKW.SelectedValue.ToString();
							myItem.LfzText = (cbLfzKW.SelectedItem as System.Data.DataRowView).Row["LieferKWText"].ToString();
						} else { 
							myItem.LfzKW = ((LieferKW)cbLfzKW.SelectedItem).LfzKW;
							myItem.LfzText = ((LieferKW)cbLfzKW.SelectedItem).LfzText;
						}
					} catch (Exception) {
						// Fehlerrobustheit.
					}

					// In week mode the picker dates are always copied, with no TerminAb
					// adjustment.
					myItem.LfzAb = dateTimePickerAb.Value;
					myItem.LfzBis = dateTimePickerBis.Value;
				}


				// Discounts are written only into slots that exist on the item, and a blank or
				// invalid text gives 0 for that slot.
				if (myItem.Rabatt1 != null) {
					try {
						myItem.Rabatt1.Value = Convert.ToDecimal(rabattWert01.Text);
					} catch {
						myItem.Rabatt1.Value = 0;
					}
				}

				if (myItem.Rabatt2 != null) {
					try {
						myItem.Rabatt2.Value = Convert.ToDecimal(rabattWert02.Text);
					} catch {
						myItem.Rabatt2.Value = 0;
					}
				}

				if (myItem.Rabatt3 != null) {
					try {
						myItem.Rabatt3.Value = Convert.ToDecimal(rabattWert03.Text);
					} catch {
						myItem.Rabatt3.Value = 0;
					}
				}

				if (myItem.Rabatt4 != null) {
					try {
						myItem.Rabatt4.Value = Convert.ToDecimal(rabattWert04.Text);
					} catch {
						myItem.Rabatt4.Value = 0;
					}
				}

				if (myItem.Rabatt5 != null) {
					try {
						myItem.Rabatt5.Value = Convert.ToDecimal(rabattWert05.Text);
					} catch {
						myItem.Rabatt5.Value = 0;
					}
				}

				// Neue Methode zur Berechnung der Positionsrabatte 
				// Übergabe des Gesamtrabatts in Prozent
				myItem.berechneGesamtPositionsrabattInProzent();

				// The total is recomputed from the discount values just written. Above 100,
				// language-table message 910 is shown and false makes FormClosing cancel the
				// close. Otherwise, only in new-entry mode is the position saved into the
				// Auftragspositionen table of the order dataset; in other modes only myItem
				// changes.
				if (myItem.GesamtPositionsrabattInProzent > 100) {
					MessageBox.Show(Orders.LangArr[910]);
					return false;
				}

				// Wenn Erfassung dann übernehmen
				if (mFormMode == Orders.FormModes.opmNew) myItem.Save(Orders.AuftragsDataset.Tables["Auftragspositionen"]);
			}
			else
			{
				// Runs the same sequence as the single-selection branch for quantities, prices,
				// customer article, remark and dates, with the same settings and fallbacks.
				if (myItem.Sortiment.Length <= 0)
				{
					try
					{
						myItem.ME01 = Convert.ToInt32(ME01.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME01 = 0;
					}
					try
					{
						myItem.ME02 = Convert.ToInt32(ME02.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME02 = 0;
					}
					try
					{
						myItem.ME03 = Convert.ToInt32(ME03.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME03 = 0;
					}
					try
					{
						myItem.ME04 = Convert.ToInt32(ME04.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME04 = 0;
					}
					try
					{
						myItem.ME05 = Convert.ToInt32(ME05.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME05 = 0;
					}
					try
					{
						myItem.ME06 = Convert.ToInt32(ME06.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME06 = 0;
					}
					try
					{
						myItem.ME07 = Convert.ToInt32(ME07.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME07 = 0;
					}
					try
					{
						myItem.ME08 = Convert.ToInt32(ME08.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME08 = 0;
					}
					try
					{
						myItem.ME09 = Convert.ToInt32(ME09.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME09 = 0;
					}
					try
					{
						myItem.ME10 = Convert.ToInt32(ME10.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME10 = 0;
					}
					try
					{
						myItem.ME11 = Convert.ToInt32(ME11.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME11 = 0;
					}
					try
					{
						myItem.ME12 = Convert.ToInt32(ME12.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME12 = 0;
					}
					try
					{
						myItem.ME13 = Convert.ToInt32(ME13.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME13 = 0;
					}
					try
					{
						myItem.ME14 = Convert.ToInt32(ME14.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME14 = 0;
					}
					try
					{
						myItem.ME15 = Convert.ToInt32(ME15.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME15 = 0;
					}
					try
					{
						myItem.ME16 = Convert.ToInt32(ME16.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME16 = 0;
					}
					try
					{
						myItem.ME17 = Convert.ToInt32(ME17.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME17 = 0;
					}
					try
					{
						myItem.ME18 = Convert.ToInt32(ME18.Text);
					}
					catch (Exception ex)
					{
						ex.Message.ToString();
						myItem.ME18 = 0;
					}

					if (!(bool)Orders.GetSettingString("EnableEKPriceChanging", Properties.Settings.Default.EnableEKPriceChanging))
					{
						if (myItem.EKPreis == 0)
						{
							myItem.PR01 = Convert.ToDecimal(PR01.Text);
							myItem.PR02 = Convert.ToDecimal(PR02.Text);
							myItem.PR03 = Convert.ToDecimal(PR03.Text);
							myItem.PR04 = Convert.ToDecimal(PR04.Text);
							myItem.PR05 = Convert.ToDecimal(PR05.Text);
							myItem.PR06 = Convert.ToDecimal(PR06.Text);
							myItem.PR07 = Convert.ToDecimal(PR07.Text);
							myItem.PR08 = Convert.ToDecimal(PR08.Text);
							myItem.PR09 = Convert.ToDecimal(PR09.Text);
							myItem.PR10 = Convert.ToDecimal(PR10.Text);
							myItem.PR11 = Convert.ToDecimal(PR11.Text);
							myItem.PR12 = Convert.ToDecimal(PR12.Text);
							myItem.PR13 = Convert.ToDecimal(PR13.Text);
							myItem.PR14 = Convert.ToDecimal(PR14.Text);
							myItem.PR15 = Convert.ToDecimal(PR15.Text);
							myItem.PR16 = Convert.ToDecimal(PR16.Text);
							myItem.PR17 = Convert.ToDecimal(PR17.Text);
							myItem.PR18 = Convert.ToDecimal(PR18.Text);
						}
					}
					else
					{

						myItem.EKPreis = Convert.ToDecimal(txtEKPrice.Text);
						if (myItem.EKPreis == 0)
						{
							myItem.PR01 = Convert.ToDecimal(PR01.Text);
							myItem.PR02 = Convert.ToDecimal(PR02.Text);
							myItem.PR03 = Convert.ToDecimal(PR03.Text);
							myItem.PR04 = Convert.ToDecimal(PR04.Text);
							myItem.PR05 = Convert.ToDecimal(PR05.Text);
							myItem.PR06 = Convert.ToDecimal(PR06.Text);
							myItem.PR07 = Convert.ToDecimal(PR07.Text);
							myItem.PR08 = Convert.ToDecimal(PR08.Text);
							myItem.PR09 = Convert.ToDecimal(PR09.Text);
							myItem.PR10 = Convert.ToDecimal(PR10.Text);
							myItem.PR11 = Convert.ToDecimal(PR11.Text);
							myItem.PR12 = Convert.ToDecimal(PR12.Text);
							myItem.PR13 = Convert.ToDecimal(PR13.Text);
							myItem.PR14 = Convert.ToDecimal(PR14.Text);
							myItem.PR15 = Convert.ToDecimal(PR15.Text);
							myItem.PR16 = Convert.ToDecimal(PR16.Text);
							myItem.PR17 = Convert.ToDecimal(PR17.Text);
							myItem.PR18 = Convert.ToDecimal(PR18.Text);

						}
						else
						{
							myItem.PR01 = 0;
							myItem.PR02 = 0;
							myItem.PR03 = 0;
							myItem.PR04 = 0;
							myItem.PR05 = 0;
							myItem.PR06 = 0;
							myItem.PR07 = 0;
							myItem.PR08 = 0;
							myItem.PR09 = 0;
							myItem.PR10 = 0;
							myItem.PR11 = 0;
							myItem.PR12 = 0;
							myItem.PR13 = 0;
							myItem.PR14 = 0;
							myItem.PR15 = 0;
							myItem.PR16 = 0;
							myItem.PR17 = 0;
							myItem.PR18 = 0;
						}
					}
				}

				if (!(bool)Orders.GetSettingString("UsePositionskennzeichen", Properties.Settings.Default.UsePositionskennzeichen))
				{
					if (Orders.GetSettingString("UseKundenartikelComboBox", Properties.Settings.Default.UseKundenartikelComboBox).ToString().Length > 0)
					{
						if (KundenartikelComboBox.Text.Length > 0) myItem.Kundenartikel = KundenartikelComboBox.Text;
						else
						{
							myItem.Kundenartikel = txtKundenartikel.Text;
						}
					}
					else
					{
						myItem.Kundenartikel = txtKundenartikel.Text;
					}
				}

				myItem.Artikelbemerkung = txtBemerkung.Text;


				// Sollbeginn (Welle 27) nur dann schreiben wenn nicht auf der Bestellung (Auftragsart) der Einsatz von Lieferkalenderwochen gesetzt wurde
				if (mAuftragsart.UseLfzKW != 2)
				{
					if (Orders.GetSettingString("ENABLE_SOFORTPOSDATE_MODIFICATION", 0).ToString().Equals("1"))
					{

						if (myItem.TerminAb > dateTimePickerAb.Value)
						{
							myItem.LfzAb = myItem.TerminAb;
							if (dateTimePickerBis.Value < myItem.LfzAb)
							{
								myItem.LfzBis = myItem.LfzAb;
							}
							else
							{
								// Sollbeginn (Welle 27) den wert aus dem entsprechenden Control lesen
								myItem.LfzBis = dateTimePickerBis.Value;
							}
						}
						else
						{
							// Sollbeginn (Welle 27) den wert aus dem entsprechenden Control lesen
							myItem.LfzAb = dateTimePickerAb.Value;
							myItem.LfzBis = dateTimePickerBis.Value;
						}
					}
				}
				else
				{
					try
					{
						myItem.LfzKW = "";
						myItem.LfzText = "";

						if ((bool)Orders.GetSettingString("EnableLieferKWUsing", Properties.Settings.Default.EnableLieferKWUsing))
						{
							myItem.LfzKW = cbLfzKW.SelectedValue.ToString();
							myItem.LfzText = (cbLfzKW.SelectedItem as System.Data.DataRowView).Row["LieferKWText"].ToString();
						}
						else
						{
							myItem.LfzKW = ((LieferKW)cbLfzKW.SelectedItem).LfzKW;
							myItem.LfzText = ((LieferKW)cbLfzKW.SelectedItem).LfzText;
						}
					}
					catch (Exception)
					{
						// Fehlerrobustheit.
					}

					myItem.LfzAb = dateTimePickerAb.Value;
					myItem.LfzBis = dateTimePickerBis.Value;
				}


				// Here the discount texts are converted without a fallback, so a blank or invalid
				// value throws out of SaveChanges before the total check is reached.
				if (myItem.Rabatt1 != null)
				{
					myItem.Rabatt1.Value = Convert.ToDecimal(rabattWert01.Text);
				}

				if (myItem.Rabatt2 != null)
				{
					myItem.Rabatt2.Value = Convert.ToDecimal(rabattWert02.Text);
				}

				if (myItem.Rabatt3 != null)
				{
					myItem.Rabatt3.Value = Convert.ToDecimal(rabattWert03.Text);
				}

				if (myItem.Rabatt4 != null)
				{
					myItem.Rabatt4.Value = Convert.ToDecimal(rabattWert04.Text);
				}

				if (myItem.Rabatt5 != null)
				{
					myItem.Rabatt5.Value = Convert.ToDecimal(rabattWert05.Text);
				}

				// Neue Methode zur Berechnung der Positionsrabatte 
				// Übergabe des Gesamtrabatts in Prozent
				myItem.berechneGesamtPositionsrabattInProzent();

				// Uses the same total-discount check and new-mode save as the single-selection
				// branch.
				if (myItem.GesamtPositionsrabattInProzent > 100)
				{
					MessageBox.Show(Orders.LangArr[910]);
					return false;
				}

				// Wenn Erfassung dann übernehmen
				if (mFormMode == Orders.FormModes.opmNew) myItem.Save(Orders.AuftragsDataset.Tables["Auftragspositionen"]);

			}

			// Reached from either branch once the total discount is at most 100.
			return true;
		}

        #region Rabatte

        private void rabattWert01_TextChanged(object sender, EventArgs e)
        {

            double rabattValue01_ = 0;
            if (rabattWert01.Text.Length > 0)
                rabattValue01_ = Convert.ToDouble(rabattWert01.Text);

            // Typing 150 turns the box into "200", while 100 itself is kept because the test is
            // strictly greater.
            if (rabattValue01_ > 100)
                rabattWert01.Text = "200";

        }

        /// <summary>
        /// Applies the same rule as slot 1 to discount slot 2; the handlers for slots 3 to 5 follow
        /// the same pattern.
        /// </summary>
        private void rabattWert02_TextChanged(object sender, EventArgs e)
        {
            double rabattValue02_ = 0;
            if (rabattWert02.Text.Length > 0)
                rabattValue02_ = Convert.ToDouble(rabattWert02.Text);

            if (rabattValue02_ > 100)
                rabattWert02.Text = "200";
        }

        private void rabattWert03_TextChanged(object sender, EventArgs e)
        {
            double rabattValue03_ = 0;
            if (rabattWert03.Text.Length > 0)
                rabattValue03_ = Convert.ToDouble(rabattWert03.Text);

            if (rabattValue03_ > 100)
                rabattWert03.Text = "200";
        }

        private void rabattWert04_TextChanged(object sender, EventArgs e)
        {
            double rabattValue04_ = 0;
            if (rabattWert04.Text.Length > 0)
                rabattValue04_ = Convert.ToDouble(rabattWert04.Text);

            if (rabattValue04_ > 100)
                rabattWert04.Text = "200";
        }

        private void rabattWert05_TextChanged(object sender, EventArgs e)
        {
            double rabattValue05_ = 0;
            if (rabattWert05.Text.Length > 0)
                rabattValue05_ = Convert.ToDouble(rabattWert05.Text);

            if (rabattValue05_ > 100)
                rabattWert05.Text = "200";
        }


        /// <summary>
        /// Stores "1" in Artikelbemerkung while the checkbox is checked and an empty string
        /// otherwise. SaveChanges later overwrites this field with the remark text box.
        /// </summary>
        private void cbWerbeKennzeichen_CheckedChanged(object sender, EventArgs e)
        {
            if (cbWerbeKennzeichen.Checked)
            {
                myItem.Artikelbemerkung = "1";
                
            }
            else
            {
                myItem.Artikelbemerkung = "";
            }
        }

        private void ME01_TextChanged(object sender, EventArgs e)
        {

        }

        #endregion
        #region Eingabeautomatik

        /// <summary>
        /// Holt die Position im GroupBoxControl der Maske nach einer bestimmten ID. (TabIndex)
        /// </summary>
        /// <param name="tabIndex"></param>
        /// <returns></returns>
        private Control FindNextMEControl(int tabIndex)
        {
            // Walks groupBox1's controls in collection order, not TabIndex order, and returns the
            // first control after the one with the given TabIndex whose name contains "ME". It
            // returns null when no control has that TabIndex or no matching control follows it.
            // For controls ME01 with TabIndex 5, a label without ME in its name, then ME02, asking
            // for 5 skips the label and returns ME02.
            Control result = null;
            bool found = false;
            foreach (Control item in groupBox1.Controls)
            {
                // The name test runs before the TabIndex test, so the starting control itself is
                // never returned. Any name containing "ME" matches, not only the ME01 to ME18
                // boxes.
                if (found && item.Name.Contains("ME"))
                {
                    result = item;
                    break;
                }
                if (item.TabIndex == tabIndex)
                {
                    found = true;
                    continue;
                }
            }
            return result;
        }
        #endregion
	}
}
