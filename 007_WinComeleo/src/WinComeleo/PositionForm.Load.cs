/*
 * Fills the order-position detail form from the current item `myItem` when the form loads. The
 * steps run in a fixed order. They cover the customer article input, the size-translation labels,
 * the delivery date or delivery-week controls, the per-size quantity, price and stock rows,
 * discounts, the preview images and five info lines. Settings come from `Orders.GetSettingString`
 * and `Orders.Settings`, and lookups go through `Database`. Later steps deliberately override the
 * visibility and Enabled state set by earlier ones. The whole body sits in one try block, so an
 * exception logs an error and leaves every later control unchanged.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using System.Xml.Linq;
using System.Linq;
using ReportLibrary;
using System.Drawing.Imaging;
using System.Data;

namespace WinComeleo
{
	/// <summary>
	/// Summary description for PositionForm.
	/// </summary>
	public partial class PositionForm : System.Windows.Forms.Form
	{
		#region Methods

		/// <summary>
		/// Load handler. Several steps work from the designer's current state rather than absolute
		/// values: the MaxLength clamp reads the current MaxLength, and the label shifts subtract
		/// from the current Location. Running it again on the same instance would compound those
		/// changes.
		/// </summary>
		private void PositionForm_Load(object sender, System.EventArgs e)
		{
			// Any exception in the steps below jumps to the single catch at the end. Controls
			// already configured keep their state and the rest stay at designer defaults.
			try
			{
				// A non-empty UseKundenartikelComboBox setting switches to the combo box, and its
				// content is parsed as XML. An empty setting keeps the plain text box.
				if (Orders.GetSettingString("UseKundenartikelComboBox", Properties.Settings.Default.UseKundenartikelComboBox).ToString().Length > 0)
				{
					try
					{
						// The combo box is switched on before parsing. If parsing or binding
						// throws, the catch below restores the text box.
						txtKundenartikel.Visible = false;
						KundenartikelComboBox.Visible = true;

						var xdoc = XDocument.Parse(Orders.GetSettingString("UseKundenartikelComboBox", Properties.Settings.Default.UseKundenartikelComboBox).ToString());
						// Only `value` elements whose `visible` attribute is exactly "yes" become
						// items. For example, `<v><value name="A1" visible="yes"/><value name="B2"
						// visible="no"/></v>` yields one item, "A1".
						var values = xdoc.Descendants("value").Where(x => (string)x.Attribute("visible") == "yes").Select(x => new { name = (string)x.Attribute("name") }).ToList();
						// A blank entry at index 0 gives the user an empty choice. With the
						// example above the list becomes "", "A1".
						values.Insert(0, new { name = string.Empty });

						// Display and value both use the anonymous type's `name` property.
						// DataSource is assigned after both members so the binding uses them
						// immediately.
						KundenartikelComboBox.DisplayMember = "name";
						KundenartikelComboBox.ValueMember = "name";
						KundenartikelComboBox.DataSource = values;
					}
					catch (System.Exception ex)
					{
						// The message is only kept in a local. The failure does not reach the
						// outer catch, so loading continues with the text box.
						string message = ex.Message;
						KundenartikelComboBox.Visible = false;
						txtKundenartikel.Visible = true;
					}
				}
				else
				{
					KundenartikelComboBox.Visible = false;
					txtKundenartikel.Visible = true;
				}
				// Customer article numbers are collected only in text-box mode and only when the
				// form mode is defined.
				if (txtKundenartikel.Visible && mFormMode != Orders.FormModes.Undefined)
				{
					// A result of 0 skips the lookup and leaves the dataset null, so
					// `myItem.Kundenartikel` stays unchanged.
					int verbandsId = Database.getVerbandsIDforArticleNumber(KundenID);
					DataSet kaTablesDataSet = null;
					if (verbandsId != 0)
					{
						kaTablesDataSet = Database.getKundenartikelFromDB(verbandsId);
					}

					// A non-null dataset is expected to hold at least one table. Only a non-empty
					// first table triggers the rebuild.
					if (kaTablesDataSet != null && kaTablesDataSet.Tables[0].Rows.Count > 0)
					{
						// MaxLength is raised to 200 so the joined list fits. The LengthReference4
						// clamp further down can still lower it.
						txtKundenartikel.MaxLength = 200;
						// The item's value is cleared whenever the table has rows, even if none of
						// them matches `myItem.Artikel`. In that case it ends up empty.
						myItem.Kundenartikel = "";
						foreach (DataRow row in kaTablesDataSet.Tables[0].Rows)
						{
							// This is an exact, case-sensitive string match of the ArtikelID
							// column against the item's article.
							if (row["ArtikelID"].ToString().Equals(myItem.Artikel))
							{
								// Matches are joined with " | ". Two matching rows "K1" and "K2"
								// give "K1 | K2".
								if (myItem.Kundenartikel.Length > 0)
								{
									myItem.Kundenartikel = myItem.Kundenartikel + " | ";
								}

								myItem.Kundenartikel = myItem.Kundenartikel + row["KundenArtikel"].ToString();
							}
						}
					}
				}

				// The price caption is a `LangArr` text followed by the item currency.
				PricePositionLbl.Text = Orders.LangArr[123] + " " + myItem.Waehrung.ToString();

				// Einlesen der Uebersetzungen fuer die Groessen.
				int Breite = System.Convert.ToInt32(Orders.GetSettingString("LengthReference4", Properties.Settings.Default.LengthReference4));
				// `Convert.ToInt32` throws on a non-numeric setting, which sends control to the
				// outer catch and skips the rest of the load.
				int Tiefe = System.Convert.ToInt32(Orders.GetSettingString("LengthReference5", Properties.Settings.Default.LengthReference5));
				int txtKundenartikelMaxLength = txtKundenartikel.MaxLength;
				int txtBemerkungMaxLength = txtBemerkung.MaxLength;
				// -1 or a value above the current limit keeps the current limit; otherwise the
				// smaller setting wins. With a current limit of 200, a setting of 50 gives 50 and
				// 300 gives 200. The same rule applies to `txtBemerkung` with LengthReference5.
				txtKundenartikel.MaxLength = (Breite == -1) || (Breite > txtKundenartikelMaxLength) ? txtKundenartikelMaxLength : Breite;
				txtBemerkung.MaxLength = (Tiefe == -1) || (Tiefe > txtBemerkungMaxLength) ? txtBemerkungMaxLength : Tiefe;
				DataTable dt = new DataTable();
				DataTable dt1 = new DataTable();
				// Single quotes are doubled so the article fits inside the SQL string literal. A
				// null Artikel is treated as empty.
				dt1 = Database.Execute("SELECT GroessenrasterID From " + AuftragsArt.ClientArtikelTable + " WHERE Artikel = '" + (myItem.Artikel ?? "").Replace("'", "''") + "' ");
				// If the article is not found, no translations are looked up and dt stays
				// null.
				bool articleFound = dt1 != null && dt1.Rows.Count > 0;
				// ORDER BY Reihenfolge sets the order of the lines stacked in the size labels
				// below.
				dt = articleFound ? Database.Execute("SELECT * FROM Win_UebersetzungGroessen WHERE VertreterID = " + Orders.VertreterID + " AND  GroessenrasterID = " + dt1.Rows[0]["GroessenrasterID"] + " ORDER BY Reihenfolge") : null;
				// If the ordered query returns null, the same query is repeated without ORDER BY.
				// Rows then come in the database's order.
				if (dt == null && articleFound)
				{
					dt = Database.Execute("SELECT * FROM Win_UebersetzungGroessen WHERE VertreterID = " + Orders.VertreterID + " AND  GroessenrasterID = " + dt1.Rows[0]["GroessenrasterID"] + "  ");
				}
				// All 19 translation labels start hidden. They are shown only when a translation
				// table exists, even an empty one.
				lblUberGR.Visible = uGR01.Visible = uGR02.Visible = uGR03.Visible = uGR04.Visible = uGR05.Visible = uGR06.Visible = uGR07.Visible = uGR08.Visible = uGR09.Visible = uGR10.Visible = uGR11.Visible = uGR12.Visible = uGR13.Visible = uGR14.Visible = uGR15.Visible = uGR16.Visible = uGR17.Visible = uGR18.Visible = false;
				if (dt != null)
				{
					lblUberGR.Visible = uGR01.Visible = uGR02.Visible = uGR03.Visible = uGR04.Visible = uGR05.Visible = uGR06.Visible = uGR07.Visible = uGR08.Visible = uGR09.Visible = uGR10.Visible = uGR11.Visible = uGR12.Visible = uGR13.Visible = uGR14.Visible = uGR15.Visible = uGR16.Visible = uGR17.Visible = uGR18.Visible = true;
				}

				if (dt != null)
				{
					// `i` counts the rows appended without an exception. It is used both for the
					// separators and for the vertical shift below.
					int i = 0;
					lblUberGR.Text = "( ";
					uGR01.Text = "";
					uGR02.Text = "";
					uGR03.Text = "";
					uGR04.Text = "";
					uGR05.Text = "";
					uGR06.Text = "";
					uGR07.Text = "";
					uGR08.Text = "";
					uGR09.Text = "";
					uGR10.Text = "";
					uGR11.Text = "";
					uGR12.Text = "";
					uGR13.Text = "";
					uGR14.Text = "";
					uGR15.Text = "";
					uGR16.Text = "";
					uGR17.Text = "";
					uGR18.Text = "";

					foreach (DataRow dr in dt.Rows)
					{
						// A row that throws is skipped by the empty catch and does not increment
						// `i`. Any texts appended to labels before the failure stay.
						try
						{
							// Every row after the first is preceded by a blank line in each size
							// label. `lblUberGR` closes the previous group and opens a new one.
							if (i > 0)
							{
								uGR01.Text = uGR01.Text + "\n\n";
								uGR02.Text = uGR02.Text + "\n\n";
								uGR03.Text = uGR03.Text + "\n\n";
								uGR04.Text = uGR04.Text + "\n\n";
								uGR05.Text = uGR05.Text + "\n\n";
								uGR06.Text = uGR06.Text + "\n\n";
								uGR07.Text = uGR07.Text + "\n\n";
								uGR08.Text = uGR08.Text + "\n\n";
								uGR09.Text = uGR09.Text + "\n\n";
								uGR10.Text = uGR10.Text + "\n\n";
								uGR11.Text = uGR11.Text + "\n\n";
								uGR12.Text = uGR12.Text + "\n\n";
								uGR13.Text = uGR13.Text + "\n\n";
								uGR14.Text = uGR14.Text + "\n\n";
								uGR15.Text = uGR15.Text + "\n\n";
								uGR16.Text = uGR16.Text + "\n\n";
								uGR17.Text = uGR17.Text + "\n\n";
								uGR18.Text = uGR18.Text + "\n\n";
								lblUberGR.Text = lblUberGR.Text + " )\n\n( ";
							}
							// With rows of type "EU" and "US", `lblUberGR` ends as "( EU )\n\n( US
							// )" after the closing parenthesis is added below.
							lblUberGR.Text = lblUberGR.Text + dr["GroessenrasterTyp"].ToString();
							// Translations are trimmed, so padded database columns do not misalign
							// the stacked lines.
							uGR01.Text = uGR01.Text + dr["UebersetzungGR01"].ToString().Trim();
							uGR02.Text = uGR02.Text + dr["UebersetzungGR02"].ToString().Trim();
							uGR03.Text = uGR03.Text + dr["UebersetzungGR03"].ToString().Trim();
							uGR04.Text = uGR04.Text + dr["UebersetzungGR04"].ToString().Trim();
							uGR05.Text = uGR05.Text + dr["UebersetzungGR05"].ToString().Trim();
							uGR06.Text = uGR06.Text + dr["UebersetzungGR06"].ToString().Trim();
							uGR07.Text = uGR07.Text + dr["UebersetzungGR07"].ToString().Trim();
							uGR08.Text = uGR08.Text + dr["UebersetzungGR08"].ToString().Trim();
							uGR09.Text = uGR09.Text + dr["UebersetzungGR09"].ToString().Trim();
							uGR10.Text = uGR10.Text + dr["UebersetzungGR10"].ToString().Trim();
							uGR11.Text = uGR11.Text + dr["UebersetzungGR11"].ToString().Trim();
							uGR12.Text = uGR12.Text + dr["UebersetzungGR12"].ToString().Trim();
							uGR13.Text = uGR13.Text + dr["UebersetzungGR13"].ToString().Trim();
							uGR14.Text = uGR14.Text + dr["UebersetzungGR14"].ToString().Trim();
							uGR15.Text = uGR15.Text + dr["UebersetzungGR15"].ToString().Trim();
							uGR16.Text = uGR16.Text + dr["UebersetzungGR16"].ToString().Trim();
							uGR17.Text = uGR17.Text + dr["UebersetzungGR17"].ToString().Trim();
							uGR18.Text = uGR18.Text + dr["UebersetzungGR18"].ToString().Trim();

							i++;
						}
						catch
						{
						}
					}
					// With zero rows the label reads "(  )".
					lblUberGR.Text = lblUberGR.Text + " )";
					// Labels move up two pixels per appended row. For 3 rows that is 6 px, which
					// keeps the growing multi-line text roughly anchored.
					i = i * 2;
					uGR01.Location = new Point(uGR01.Location.X, uGR01.Location.Y - i);
					uGR02.Location = new Point(uGR02.Location.X, uGR02.Location.Y - i);
					uGR03.Location = new Point(uGR03.Location.X, uGR03.Location.Y - i);
					uGR04.Location = new Point(uGR04.Location.X, uGR04.Location.Y - i);
					uGR05.Location = new Point(uGR05.Location.X, uGR05.Location.Y - i);
					uGR06.Location = new Point(uGR06.Location.X, uGR06.Location.Y - i);
					uGR07.Location = new Point(uGR07.Location.X, uGR07.Location.Y - i);
					uGR08.Location = new Point(uGR08.Location.X, uGR08.Location.Y - i);
					uGR09.Location = new Point(uGR09.Location.X, uGR09.Location.Y - i);
					uGR10.Location = new Point(uGR10.Location.X, uGR10.Location.Y - i);
					uGR11.Location = new Point(uGR11.Location.X, uGR11.Location.Y - i);
					uGR12.Location = new Point(uGR12.Location.X, uGR12.Location.Y - i);
					uGR13.Location = new Point(uGR13.Location.X, uGR13.Location.Y - i);
					uGR14.Location = new Point(uGR14.Location.X, uGR14.Location.Y - i);
					uGR15.Location = new Point(uGR15.Location.X, uGR15.Location.Y - i);
					uGR16.Location = new Point(uGR16.Location.X, uGR16.Location.Y - i);
					uGR17.Location = new Point(uGR17.Location.X, uGR17.Location.Y - i);
					uGR18.Location = new Point(uGR18.Location.X, uGR18.Location.Y - i);
					lblUberGR.Location = new Point(lblUberGR.Location.X, lblUberGR.Location.Y - i);
				}
				// A UseLfzKW value of 2 selects the delivery-week combo branch. Any other value
				// uses the date pickers or a read-only date label.
				if (mAuftragsart.UseLfzKW != 2)
				{
					cbLfzKW.Visible = false;
					// The setting is compared as the string "1", with 0 as the fallback value.
					// Anything else shows the fixed date label instead of the pickers.
					if (Orders.GetSettingString("ENABLE_SOFORTPOSDATE_MODIFICATION", 0).ToString().Equals("1"))
					{
						dateTimePickerAb.Visible = dateTimePickerBis.Visible = true;
						// The Ab picker's Value is set before its MinDate.
						// `TerminAusVerfuegbarkeit` then becomes the earliest date the user can
						// pick.
						dateTimePickerAb.Value = myItem.LfzAb;
						dateTimePickerAb.MinDate = myItem.TerminAusVerfuegbarkeit;
						dateTimePickerBis.Value = myItem.LfzBis;
						// Da DateTimePicker eine Exception werfen, wenn Bis < Ab sind, Bis auf Ab setzten.
						if (myItem.LfzAb > myItem.LfzBis)
						{
							// The Bis lower bound is the later of LfzAb and LfzBis. With Ab on the
							// 10th and Bis on the 5th, the minimum becomes the 10th.
							dateTimePickerBis.MinDate = myItem.LfzAb;
						}
						else
						{
							dateTimePickerBis.MinDate = myItem.LfzBis;
						}

						// `cbLfzKW` is disabled here too although it is hidden on this path. This
						// keeps the multi-select rules identical to the delivery-week branch.
						if (MultiSelected)
						{
							// Wichtig, damit im Multimodus die Laufzeiten nicht ueberschrieben werden!
							if (!mChangeDate)
							{
								dateTimePickerAb.Enabled = false;
								dateTimePickerBis.Enabled = false;
								cbLfzKW.Enabled = false;
							}

							// Wichtig, damit im Multimodus die Rabatte nicht ueberschrieben werden!
							if (!mChangeRabatt)
							{
								checkBoxRabattArt01.Enabled = false;
								checkBoxRabattArt02.Enabled = false;
								checkBoxRabattArt03.Enabled = false;
								checkBoxRabattArt04.Enabled = false;
								checkBoxRabattArt05.Enabled = false;
								rabattWert01.Enabled = false;
								rabattWert02.Enabled = false;
								rabattWert03.Enabled = false;
								rabattWert04.Enabled = false;
								rabattWert05.Enabled = false;
							}
						}
					}
					else
					{
						// Without the pickers, `label21` shows a `LangArr` text and LfzAb as a
						// short date only.
						label21.Text = label21.Text = Orders.LangArr[345] + "   " + myItem.LfzAb.ToShortDateString();
						dateTimePickerAb.Visible = dateTimePickerBis.Visible = false;
					}
				}
				else
				{

					//Choose liefertermin depending on uselieferkwtable or not
					if ((bool)Orders.GetSettingString("EnableLieferKWUsing", Properties.Settings.Default.EnableLieferKWUsing))
					{
						// The adapter comes from `Database.LieferKWTA`. Its query is replaced by
						// an AuftragsartID filter only when UseAuftragsartIDinLieferKW is on.
						lieferKWTableAdapter = Database.LieferKWTA;
						if ((bool)Orders.GetSettingString("UseAuftragsartIDinLieferKW", Properties.Settings.Default.UseAuftragsartIDinLieferKW) && lieferKWTableAdapter != null)
						{
							lieferKWTableAdapter.SelectCommandText = "SELECT * FROM LieferKW WHERE AuftragsartID =" + mAuftragsartID;
						}

						//fill data first, avoid errors
						lieferKWTableAdapter.Fill(this.wincomeleoDataSet.LieferKW);
						// The binding source is reassigned and reset after the fill so `cbLfzKW`
						// shows the freshly loaded rows.
						lieferkwSource.DataSource = this.wincomeleoDataSet;
						lieferkwSource.ResetBindings(false);

						// A preset delivery week is selected only when the item has one. An empty
						// value leaves the combo's default selection.
						if (!string.IsNullOrEmpty(myItem.LfzKW))
						{
							cbLfzKW.SelectedValue = myItem.LfzKW;
						}
					}
					else
					{
						DataSet ds;
						int count;
						ArrayList lstltm;
						// The setting chooses whether delivery weeks are looked up by the article
						// or by the article group. Both calls pass the same color and position
						// text.
						if ((bool)Orders.GetSettingString("UseArtikelInsteadOfArtikelgruppe", Properties.Settings.Default.UseArtikelInsteadOfArtikelgruppe))
						{
							ds = Database.GetArtikelLieferKW(myItem.Artikel, myItem.Farbnummer, false, this.mAuftragsart, myItem.AuftragspositionText02);
							count = 0;
							lstltm = new ArrayList();
						}
						else
						{
							ds = Database.GetArtikelLieferKW(myItem.Artikelgruppe, myItem.Farbnummer, false, this.mAuftragsart, myItem.AuftragspositionText02);
							count = 0;
							lstltm = new ArrayList();
						}

						foreach (DataRowView drv in ds.Tables[0].DefaultView)
						{
							// Each row becomes a `LieferKW` with trimmed week and text values. The
							// combo binds to their LfzKW and LfzText members.
							lstltm.Add(new LieferKW(drv["Artikelgruppe"].ToString(), drv["LieferKW"].ToString().Trim(), drv["LieferKWText"].ToString().Trim()));
							count++;
						}
						if (lstltm.Count > 0)
						{
							cbLfzKW.DataSource = lstltm;
							cbLfzKW.ValueMember = "LfzKW";
							cbLfzKW.DisplayMember = "LfzText";
							// Every matching index is assigned, so the last match in the list ends
							// up selected. The item's LfzKW is trimmed before comparing.
							for (int x = 0; x < cbLfzKW.Items.Count; x++)
							{
								if (((LieferKW)cbLfzKW.Items[x]).LfzKW == myItem.LfzKW.ToString().Trim())
								{
									cbLfzKW.SelectedIndex = x;
								}
							}
						}
						else
						{
							// With no delivery weeks the user is told so and `cbLfzKW` stays
							// unbound.
							MessageBox.Show("Keine Liefertermine für diesen Artikel vorhanden!");
						}
					}

					// The pickers are hidden on this path but still receive values below. Their
					// Value and MinDate rules match the date branch.
					dateTimePickerAb.Visible = dateTimePickerBis.Visible = false;
					if (MultiSelected)
					{
						// Wichtig, damit im Multimodus die Laufzeiten nicht ueberschrieben werden!
						if (!mChangeDate)
						{
							dateTimePickerAb.Enabled = false;
							dateTimePickerBis.Enabled = false;
							cbLfzKW.Enabled = false;
						}

						// Wichtig, damit im Multimodus die Rabatte nicht ueberschrieben werden!
						if (!mChangeRabatt)
						{
							checkBoxRabattArt01.Enabled = false;
							checkBoxRabattArt02.Enabled = false;
							checkBoxRabattArt03.Enabled = false;
							checkBoxRabattArt04.Enabled = false;
							checkBoxRabattArt05.Enabled = false;
							rabattWert01.Enabled = false;
							rabattWert02.Enabled = false;
							rabattWert03.Enabled = false;
							rabattWert04.Enabled = false;
							rabattWert05.Enabled = false;
						}
					}
					cbLfzKW.Visible = true;
					// These two assignments sit outside the try below, so an invalid date here
					// reaches the outer catch.
					dateTimePickerAb.Value = myItem.LfzAb;
					dateTimePickerAb.MinDate = myItem.TerminAusVerfuegbarkeit;

					// Errors from the Bis assignments are swallowed so a bad stored end date does
					// not abort the load.
					try
					{
						dateTimePickerBis.Value = myItem.LfzBis;
						// Da DateTimePicker eine Exception werfen, wenn Bis kleiner 1.1.1753 oder groesser Ab.
						if (myItem.LfzAb > myItem.LfzBis)
						{
							dateTimePickerBis.MinDate = myItem.LfzAb;
						}
						else
						{
							dateTimePickerBis.MinDate = myItem.LfzBis;
						}
					}
					catch (System.Exception ex)
					{
						string message = ex.Message;
					}
				}
				
				// Artikelbenennung
				groupBox1.Text = Orders.LangArr[346] + " " + myItem.Artikel;
				// The GR texts are the size names. Whether each is empty decides later whether
				// that size column is visible at all.
				GR01.Text = myItem.GR01;
				GR02.Text = myItem.GR02;
				GR03.Text = myItem.GR03;
				GR04.Text = myItem.GR04;
				GR05.Text = myItem.GR05;
				GR06.Text = myItem.GR06;
				GR07.Text = myItem.GR07;
				GR08.Text = myItem.GR08;
				GR09.Text = myItem.GR09;
				GR10.Text = myItem.GR10;
				GR11.Text = myItem.GR11;
				GR12.Text = myItem.GR12;
				GR13.Text = myItem.GR13;
				GR14.Text = myItem.GR14;
				GR15.Text = myItem.GR15;
				GR16.Text = myItem.GR16;
				GR17.Text = myItem.GR17;
				GR18.Text = myItem.GR18;

				// Quantities are shown multiplied by the assortment count. ME01 = 3 and
				// AnzahlSortimente = 4 display "12".
				ME01.Text = (myItem.ME01*myItem.AnzahlSortimente).ToString();
				ME02.Text = (myItem.ME02*myItem.AnzahlSortimente).ToString();
				ME03.Text = (myItem.ME03*myItem.AnzahlSortimente).ToString();
				ME04.Text = (myItem.ME04*myItem.AnzahlSortimente).ToString();
				ME05.Text = (myItem.ME05*myItem.AnzahlSortimente).ToString();
				ME06.Text = (myItem.ME06 * myItem.AnzahlSortimente).ToString();
                ME07.Text = (myItem.ME07 * myItem.AnzahlSortimente).ToString();
				ME08.Text = (myItem.ME08 * myItem.AnzahlSortimente).ToString();
                ME09.Text = (myItem.ME09 * myItem.AnzahlSortimente).ToString();
                ME10.Text = (myItem.ME10 * myItem.AnzahlSortimente).ToString();
                ME11.Text = (myItem.ME11 * myItem.AnzahlSortimente).ToString();
                ME12.Text = (myItem.ME12 * myItem.AnzahlSortimente).ToString();
                ME13.Text = (myItem.ME13 * myItem.AnzahlSortimente).ToString();
                ME14.Text = (myItem.ME14 * myItem.AnzahlSortimente).ToString();
                ME15.Text = (myItem.ME15 * myItem.AnzahlSortimente).ToString();
                ME16.Text = (myItem.ME16 * myItem.AnzahlSortimente).ToString();
                ME17.Text = (myItem.ME17 * myItem.AnzahlSortimente).ToString();
                ME18.Text = (myItem.ME18 * myItem.AnzahlSortimente).ToString();
				// Prices are shown with two decimals using the current culture's separator.
				PR01.Text = myItem.PR01.ToString("0.00");
				PR02.Text = myItem.PR02.ToString("0.00");
				PR03.Text = myItem.PR03.ToString("0.00");
				PR04.Text = myItem.PR04.ToString("0.00");
				PR05.Text = myItem.PR05.ToString("0.00");
				PR06.Text = myItem.PR06.ToString("0.00");
				PR07.Text = myItem.PR07.ToString("0.00");
				PR08.Text = myItem.PR08.ToString("0.00");
				PR09.Text = myItem.PR09.ToString("0.00");
				PR10.Text = myItem.PR10.ToString("0.00");
				PR11.Text = myItem.PR11.ToString("0.00");
				PR12.Text = myItem.PR12.ToString("0.00");
				PR13.Text = myItem.PR13.ToString("0.00");
				PR14.Text = myItem.PR14.ToString("0.00");
				PR15.Text = myItem.PR15.ToString("0.00");
				PR16.Text = myItem.PR16.ToString("0.00");
				PR17.Text = myItem.PR17.ToString("0.00");
				PR18.Text = myItem.PR18.ToString("0.00");

				// The stock dataset is fetched whether or not it is used. It only supplies the LA
				// texts when UseArtikel_Groessentexte is off.
				DataSet lagerDs = Database.GetEinLagerartikel(myItem.Artikel, mAuftragsart, myItem.Farbnummer);
				bool bStandardLABenennung = true;
				DataTable _LAGroessenText = new DataTable();
				// `Artikel_Groessentexte` is read every time. Apart from naming, its first row
				// also drives the "A" check further down, regardless of the setting.
				_LAGroessenText = Database.Execute("SELECT * FROM Artikel_Groessentexte WHERE Artikel = '" + (myItem.Artikel ?? "").Replace("'", "''") + "'");
				if ((bool)Orders.GetSettingString("UseArtikel_Groessentexte", Properties.Settings.Default.UseArtikel_Groessentexte))
				{
					if (_LAGroessenText != null && _LAGroessenText.Rows.Count > 0)
					{
						// Columns 1 to 18 are read by position and column 0 is skipped. The table
						// therefore needs at least 19 columns.
						LA01.Text = _LAGroessenText.Rows[0][1].ToString();
						LA02.Text = _LAGroessenText.Rows[0][2].ToString();
						LA03.Text = _LAGroessenText.Rows[0][3].ToString();
						LA04.Text = _LAGroessenText.Rows[0][4].ToString();
						LA05.Text = _LAGroessenText.Rows[0][5].ToString();
						LA06.Text = _LAGroessenText.Rows[0][6].ToString();
						LA07.Text = _LAGroessenText.Rows[0][7].ToString();
						LA08.Text = _LAGroessenText.Rows[0][8].ToString();
						LA09.Text = _LAGroessenText.Rows[0][9].ToString();
						LA10.Text = _LAGroessenText.Rows[0][10].ToString();
						LA11.Text = _LAGroessenText.Rows[0][11].ToString();
						LA12.Text = _LAGroessenText.Rows[0][12].ToString();
						LA13.Text = _LAGroessenText.Rows[0][13].ToString();
						LA14.Text = _LAGroessenText.Rows[0][14].ToString();
						LA15.Text = _LAGroessenText.Rows[0][15].ToString();
						LA16.Text = _LAGroessenText.Rows[0][16].ToString();
						LA17.Text = _LAGroessenText.Rows[0][17].ToString();
						LA18.Text = _LAGroessenText.Rows[0][18].ToString();
					}
					else
					{
						// The setting is on but the article has no size texts, so all LA labels
						// are hidden further down.
						bStandardLABenennung = false;
					}
				}
				else if (lagerDs != null)
				{
					// The texts come from the first row of the `Artikel` table, by column names
					// LA01 to LA18.
					LA01.Text = lagerDs.Tables["Artikel"].Rows[0]["LA01"].ToString();
					LA02.Text = lagerDs.Tables["Artikel"].Rows[0]["LA02"].ToString();
					LA03.Text = lagerDs.Tables["Artikel"].Rows[0]["LA03"].ToString();
					LA04.Text = lagerDs.Tables["Artikel"].Rows[0]["LA04"].ToString();
					LA05.Text = lagerDs.Tables["Artikel"].Rows[0]["LA05"].ToString();
					LA06.Text = lagerDs.Tables["Artikel"].Rows[0]["LA06"].ToString();
					LA07.Text = lagerDs.Tables["Artikel"].Rows[0]["LA07"].ToString();
					LA08.Text = lagerDs.Tables["Artikel"].Rows[0]["LA08"].ToString();
					LA09.Text = lagerDs.Tables["Artikel"].Rows[0]["LA09"].ToString();
					LA10.Text = lagerDs.Tables["Artikel"].Rows[0]["LA10"].ToString();
					LA11.Text = lagerDs.Tables["Artikel"].Rows[0]["LA11"].ToString();
					LA12.Text = lagerDs.Tables["Artikel"].Rows[0]["LA12"].ToString();
					LA13.Text = lagerDs.Tables["Artikel"].Rows[0]["LA13"].ToString();
					LA14.Text = lagerDs.Tables["Artikel"].Rows[0]["LA14"].ToString();
					LA15.Text = lagerDs.Tables["Artikel"].Rows[0]["LA15"].ToString();
					LA16.Text = lagerDs.Tables["Artikel"].Rows[0]["LA16"].ToString();
					LA17.Text = lagerDs.Tables["Artikel"].Rows[0]["LA17"].ToString();
					LA18.Text = lagerDs.Tables["Artikel"].Rows[0]["LA18"].ToString();
				}
				else
				{
					bStandardLABenennung = false;
				}

				if ((bool)Orders.GetSettingString("UsePositionskennzeichen", Properties.Settings.Default.UsePositionskennzeichen))
				{
					this.cbWerbeKennzeichen.Visible = true;
					this.cbWerbeKennzeichen.Text = Orders.LangArr[2007];
					// A non-empty Artikelbemerkung ticks the checkbox. On this path the remark is
					// not copied into `txtBemerkung`.
					if (myItem.Artikelbemerkung.ToString().Length > 0)
					{
						this.cbWerbeKennzeichen.Checked = true;
					}
				}
				else
				{
					this.cbWerbeKennzeichen.Visible = false;
					txtBemerkung.Text = myItem.Artikelbemerkung;
				}
				// The target control is chosen by the setting, not by which control is currently
				// visible.
				if (Orders.GetSettingString("UseKundenartikelComboBox", Properties.Settings.Default.UseKundenartikelComboBox).ToString().Length > 0)
				{
					this.KundenartikelComboBox.Text = myItem.Kundenartikel;
				}
				else
				{
					this.txtKundenartikel.Text = myItem.Kundenartikel;
				}

				// These locals alias the designer controls so each size column's four controls can
				// be set in one line below.
				Label lbl1, lbl2, lbl3, lbl4, lbl5, lbl6, lbl7, lbl8, lbl9, lbl10, lbl11, lbl12, lbl13, lbl14, lbl15, lbl16, lbl17, lbl18;
				lbl1 = GR01; lbl2 = GR02; lbl3 = GR03; lbl4 = GR04; lbl5 = GR05; lbl6 = GR06; lbl7 = GR07; lbl8 = GR08; lbl9 = GR09; lbl10 = GR10; lbl11 = GR11; lbl12 = GR12; lbl13 = GR13; lbl14 = GR14; lbl15 = GR15; lbl16 = GR16; lbl17 = GR17; lbl18 = GR18;

				TextBox textbox1, textbox2, textbox3, textbox4, textbox5, textbox6, textbox7, textbox8, textbox9, textbox10, textbox11, textbox12, textbox13, textbox14, textbox15, textbox16, textbox17, textbox18;
				textbox1 = ME01; textbox2 = ME02; textbox3 = ME03; textbox4 = ME04; textbox5 = ME05; textbox6 = ME06; textbox7 = ME07; textbox8 = ME08; textbox9 = ME09; textbox10 = ME10; textbox11 = ME11; textbox12 = ME12; textbox13 = ME13; textbox14 = ME14; textbox15 = ME15; textbox16 = ME16; textbox17 = ME17; textbox18 = ME18;

				TextBox textbox19, textbox20, textbox21, textbox22, textbox23, textbox24, textbox25, textbox26, textbox27, textbox28, textbox29, textbox30, textbox31, textbox32, textbox33, textbox34, textbox35, textbox36;
				textbox19 = PR01; textbox20 = PR02; textbox21 = PR03; textbox22 = PR04; textbox23 = PR05; textbox24 = PR06; textbox25 = PR07; textbox26 = PR08; textbox27 = PR09; textbox28 = PR10; textbox29 = PR11; textbox30 = PR12; textbox31 = PR13; textbox32 = PR14; textbox33 = PR15; textbox34 = PR16; textbox35 = PR17; textbox36 = PR18;

				Label lbl19, lbl20, lbl21, lbl22, lbl23, lbl24, lbl25, lbl26, lbl27, lbl28, lbl29, lbl30, lbl31, lbl32, lbl33, lbl34, lbl35, lbl36;
				lbl19 = LA01; lbl20 = LA02; lbl21 = LA03; lbl22 = LA04; lbl23 = LA05; lbl24 = LA06; lbl25 = LA07; lbl26 = LA08; lbl27 = LA09; lbl28 = LA10; lbl29 = LA11; lbl30 = LA12; lbl31 = LA13; lbl32 = LA14; lbl33 = LA15; lbl34 = LA16; lbl35 = LA17; lbl36 = LA18;

				// A size column is shown only when its GR text is non-empty. If GR05 is empty,
				// GR05, ME05, PR05 and LA05 are all hidden.
				lbl1.Visible = GR01.Text.Length > 0;
				textbox1.Visible = textbox19.Visible = lbl19.Visible = GR01.Text.Length > 0;

				lbl2.Visible = GR02.Text.Length > 0;
				textbox2.Visible = textbox20.Visible = lbl20.Visible = GR02.Text.Length > 0;

				lbl3.Visible = GR03.Text.Length > 0;
				textbox3.Visible = textbox21.Visible = lbl21.Visible = GR03.Text.Length > 0;

				lbl4.Visible = GR04.Text.Length > 0;
				textbox4.Visible = textbox22.Visible = lbl22.Visible = GR04.Text.Length > 0;

				lbl5.Visible = GR05.Text.Length > 0;
				textbox5.Visible = textbox23.Visible = lbl23.Visible = GR05.Text.Length > 0;

				lbl6.Visible = GR06.Text.Length > 0;
				textbox6.Visible = textbox24.Visible = lbl24.Visible = GR06.Text.Length > 0;

				lbl7.Visible = GR07.Text.Length > 0;
				textbox7.Visible = textbox25.Visible = lbl25.Visible = GR07.Text.Length > 0;

				lbl8.Visible = GR08.Text.Length > 0;
				textbox8.Visible = textbox26.Visible = lbl26.Visible = GR08.Text.Length > 0;

				lbl9.Visible = GR09.Text.Length > 0;
				textbox9.Visible = textbox27.Visible = lbl27.Visible = GR09.Text.Length > 0;

				lbl10.Visible = GR10.Text.Length > 0;
				textbox10.Visible = textbox28.Visible = lbl28.Visible = GR10.Text.Length > 0;

				lbl11.Visible = GR11.Text.Length > 0;
				textbox11.Visible = textbox29.Visible = lbl29.Visible = GR11.Text.Length > 0;

				lbl12.Visible = GR12.Text.Length > 0;
				textbox12.Visible = textbox30.Visible = lbl30.Visible = GR12.Text.Length > 0;

				lbl13.Visible = GR13.Text.Length > 0;
				textbox13.Visible = textbox31.Visible = lbl31.Visible = GR13.Text.Length > 0;

				lbl14.Visible = GR14.Text.Length > 0;
				textbox14.Visible = textbox32.Visible = lbl32.Visible = GR14.Text.Length > 0;

				lbl15.Visible = GR15.Text.Length > 0;
				textbox15.Visible = textbox33.Visible = lbl33.Visible = GR15.Text.Length > 0;

				lbl16.Visible = GR16.Text.Length > 0;
				textbox16.Visible = textbox34.Visible = lbl34.Visible = GR16.Text.Length > 0;

				lbl17.Visible = GR17.Text.Length > 0;
				textbox17.Visible = textbox35.Visible = lbl35.Visible = GR17.Text.Length > 0;

				lbl18.Visible = GR18.Text.Length > 0;
				textbox18.Visible = textbox36.Visible = lbl36.Visible = GR18.Text.Length > 0;

				// When the first size-text row exists, a size whose text is "A" or starts with
				// "A/" gets its quantity and price boxes disabled.
				if (_LAGroessenText != null && _LAGroessenText.Rows.Count > 0)
				{
					string var = "A";
					string var2 = "A/";
					// "A" and "A/B" match this test; "AB" and "a" do not.
					if (_LAGroessenText.Rows[0][1].ToString().Equals(var) || _LAGroessenText.Rows[0][1].ToString().StartsWith(var2))
					{
						PR01.Enabled = ME01.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][2].ToString().Equals(var) || _LAGroessenText.Rows[0][2].ToString().StartsWith(var2))
					{
						PR02.Enabled = ME02.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][3].ToString().Equals(var) || _LAGroessenText.Rows[0][3].ToString().StartsWith(var2))
					{
						PR03.Enabled = ME03.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][4].ToString().Equals(var) || _LAGroessenText.Rows[0][4].ToString().StartsWith(var2))
					{
						PR04.Enabled = ME04.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][5].ToString().Equals(var) || _LAGroessenText.Rows[0][5].ToString().StartsWith(var2))
					{
						PR05.Enabled = ME05.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][6].ToString().Equals(var) || _LAGroessenText.Rows[0][6].ToString().StartsWith(var2))
					{
						PR06.Enabled = ME06.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][7].ToString().Equals(var) || _LAGroessenText.Rows[0][7].ToString().StartsWith(var2))
					{
						PR07.Enabled = ME07.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][8].ToString().Equals(var) || _LAGroessenText.Rows[0][8].ToString().StartsWith(var2))
					{
						PR08.Enabled = ME08.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][9].ToString().Equals(var) || _LAGroessenText.Rows[0][9].ToString().StartsWith(var2))
					{
						PR09.Enabled = ME09.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][10].ToString().Equals(var) || _LAGroessenText.Rows[0][10].ToString().StartsWith(var2))
					{
						PR10.Enabled = ME10.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][11].ToString().Equals(var) || _LAGroessenText.Rows[0][11].ToString().StartsWith(var2))
					{
						PR11.Enabled = ME11.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][12].ToString().Equals(var) || _LAGroessenText.Rows[0][12].ToString().StartsWith(var2))
					{
						PR12.Enabled = ME12.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][13].ToString().Equals(var) || _LAGroessenText.Rows[0][13].ToString().StartsWith(var2))
					{
						PR13.Enabled = ME13.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][14].ToString().Equals(var) || _LAGroessenText.Rows[0][14].ToString().StartsWith(var2))
					{
						PR14.Enabled = ME14.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][15].ToString().Equals(var) || _LAGroessenText.Rows[0][15].ToString().StartsWith(var2))
					{
						PR15.Enabled = ME15.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][16].ToString().Equals(var) || _LAGroessenText.Rows[0][16].ToString().StartsWith(var2))
					{
						PR16.Enabled = ME16.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][17].ToString().Equals(var) || _LAGroessenText.Rows[0][17].ToString().StartsWith(var2))
					{
						PR17.Enabled = ME17.Enabled = false;
					}
					if (_LAGroessenText.Rows[0][18].ToString().Equals(var) || _LAGroessenText.Rows[0][18].ToString().StartsWith(var2))
					{
						PR18.Enabled = ME18.Enabled = false;
					}
				}

				// All 18 price boxes take their Enabled state from the PreiseAendern setting,
				// replacing what the size-text check gave them. The steps after this can only
				// disable further.
				PR01.Enabled = PR02.Enabled = PR03.Enabled = PR04.Enabled = PR05.Enabled = PR06.Enabled = PR07.Enabled = PR08.Enabled = PR09.Enabled = PR10.Enabled = PR11.Enabled = PR12.Enabled = PR13.Enabled = PR14.Enabled = PR15.Enabled = PR16.Enabled = PR17.Enabled = PR18.Enabled = Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.PreiseAendern);
				// Hiding here overrides the per-size visibility set above, so prices stay hidden
				// even for sizes that have a name.
				if (!(bool)Orders.GetSettingString("ShowPR01P19", Properties.Settings.Default.ShowPR01P19))
				{
					PR01.Visible = PR02.Visible = PR03.Visible = PR04.Visible = PR05.Visible = PR06.Visible = PR07.Visible = PR08.Visible = PR09.Visible = PR10.Visible = PR11.Visible = PR12.Visible = PR13.Visible = PR14.Visible = PR15.Visible = PR16.Visible = PR17.Visible = PR18.Visible = false;
				}
				// A position with a Sortiment gets its quantities locked. The amounts then stay
				// the assortment multiples shown above.
				if (myItem.Sortiment.Length > 0)
				{
					ME01.Enabled = ME02.Enabled = ME03.Enabled = ME04.Enabled = ME05.Enabled = ME06.Enabled = ME07.Enabled = ME08.Enabled = ME09.Enabled = ME10.Enabled = ME11.Enabled = ME12.Enabled = ME13.Enabled = ME14.Enabled = ME15.Enabled = ME16.Enabled = ME17.Enabled = ME18.Enabled = false;
				}
				// Without any size texts, all 18 LA labels are hidden even where the size column
				// itself is visible.
				if (!bStandardLABenennung)
				{
					LA01.Visible = LA02.Visible = LA03.Visible = LA04.Visible = LA05.Visible = LA06.Visible = LA07.Visible = LA08.Visible = LA09.Visible = LA10.Visible = false;
					LA11.Visible = LA12.Visible = LA13.Visible = LA14.Visible = LA15.Visible = LA16.Visible = LA17.Visible = LA18.Visible = false;
				}
				// A positive EKPreis replaces every size price with that single value, formatted
				// with default ToString, and locks the boxes.
				if (myItem.EKPreis > 0)
				{
					PR01.Text = PR02.Text = PR03.Text = PR04.Text = PR05.Text = PR06.Text = PR07.Text = PR08.Text = PR09.Text = PR10.Text = PR11.Text = PR12.Text = PR13.Text = PR14.Text = PR15.Text = PR16.Text = PR17.Text = PR18.Text = myItem.EKPreis.ToString();
					PR01.Enabled = PR02.Enabled = PR03.Enabled = PR04.Enabled = PR05.Enabled = PR06.Enabled = PR07.Enabled = PR08.Enabled = PR09.Enabled = PR10.Enabled = PR11.Enabled = PR12.Enabled = PR13.Enabled = PR14.Enabled = PR15.Enabled = PR16.Enabled = PR17.Enabled = PR18.Enabled = false;
				}

				// Multi-select locks every quantity and price box, regardless of the change flags
				// used for dates and discounts.
				if (mMultiSelected)
				{
					PR01.Enabled = PR02.Enabled = PR03.Enabled = PR04.Enabled = PR05.Enabled = PR06.Enabled = PR07.Enabled = PR08.Enabled = PR09.Enabled = PR10.Enabled = PR11.Enabled = PR12.Enabled = PR13.Enabled = PR14.Enabled = PR15.Enabled = PR16.Enabled = PR17.Enabled = PR18.Enabled = false;
					ME01.Enabled = ME02.Enabled = ME03.Enabled = ME04.Enabled = ME05.Enabled = ME06.Enabled = ME07.Enabled = ME08.Enabled = ME09.Enabled = ME10.Enabled = ME11.Enabled = ME12.Enabled = ME13.Enabled = ME14.Enabled = ME15.Enabled = ME16.Enabled = ME17.Enabled = ME18.Enabled = false;
				}

				// On the date path this overrides the Bis visibility set earlier, using the
				// ZeigeLfzBis program setting.
				if (mAuftragsart.UseLfzKW != 2)
				{
					dateTimePickerBis.Visible = Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.ZeigeLfzBis);
				}
				// Input allows digits, a comma and the current culture's decimal separator, so
				// both "," and "." cultures work.
				txtEKPrice.ValidationString = "0123456789," + System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
				lblCurrency.Text = myItem.Waehrung;
				if (!(bool)Orders.GetSettingString("EnableEKPriceChanging", Properties.Settings.Default.EnableEKPriceChanging))
				{
					lblEKPrice.Visible = txtEKPrice.Visible = lblCurrency.Visible = false;
				}
				else
				{
					lblEKPrice.Visible = txtEKPrice.Visible = lblCurrency.Visible = true;
					// N2 gives two decimals with group separators, for example 1234.5 shows as
					// "1,234.50" in an English culture.
					txtEKPrice.Text = myItem.EKPreis.ToString("N2");
				}

				// A non-null Rabatt1 is the gate for the whole discount area. Rabatt2 to Rabatt5
				// appear only inside it, and the form and group box grow to fixed pixel sizes.
				if (myItem.Rabatt1 != null)
				{
					this.Height = 561;
					this.groupBox1.Height = 463;
					button1.Top = button2.Top = 492;
					lblRabattarten.Visible = true;

					if (myItem.Rabatt1 != null)
					{
						checkBoxRabattArt01.Visible = rabattArt01.Visible = rabattWert01.Visible = rabattProzent01.Visible = true;
						rabattArt01.Text = myItem.Rabatt1.Text;
						rabattWert01.Text = System.Convert.ToString(myItem.Rabatt1.Value);
						// Each checkbox is ticked only for a positive discount value; a stored 0
						// leaves it unchecked.
						checkBoxRabattArt01.Checked = myItem.Rabatt1.Value > 0;
					}

					if (myItem.Rabatt2 != null)
					{
						checkBoxRabattArt02.Visible = rabattArt02.Visible = rabattWert02.Visible = rabattProzent02.Visible = true;
						rabattArt02.Text = myItem.Rabatt2.Text;
						rabattWert02.Text = System.Convert.ToString(myItem.Rabatt2.Value);
						checkBoxRabattArt02.Checked = myItem.Rabatt2.Value > 0;
					}

					if (myItem.Rabatt3 != null)
					{
						checkBoxRabattArt03.Visible = rabattArt03.Visible = rabattWert03.Visible = rabattProzent03.Visible = true;
						rabattArt03.Text = myItem.Rabatt3.Text;
						rabattWert03.Text = System.Convert.ToString(myItem.Rabatt3.Value);
						checkBoxRabattArt03.Checked = myItem.Rabatt3.Value > 0;
					}

					if (myItem.Rabatt4 != null)
					{
						checkBoxRabattArt04.Visible = rabattArt04.Visible = rabattWert04.Visible = rabattProzent04.Visible = true;
						rabattArt04.Text = myItem.Rabatt4.Text;
						rabattWert04.Text = System.Convert.ToString(myItem.Rabatt4.Value);
						checkBoxRabattArt04.Checked = myItem.Rabatt4.Value > 0;
					}

					if (myItem.Rabatt5 != null)
					{
						checkBoxRabattArt05.Visible = rabattArt05.Visible = rabattWert05.Visible = rabattProzent05.Visible = true;
						rabattArt05.Text = myItem.Rabatt5.Text;
						rabattWert05.Text = System.Convert.ToString(myItem.Rabatt5.Value);
						checkBoxRabattArt05.Checked = myItem.Rabatt5.Value > 0;
					}
				}

				// Image files are looked up in a folder named after the customer below
				// `Orders.Location`.
				string p = Orders.Location + "\\" + Orders.Kunde;

				// Thumbnails use the prefix "TN_" for Bild1 and "TN2_" for Bild2.
				string tn1 = Path.Combine(p, "TN_" + myItem.Bild1 + ".jpg");
				string tn2 = Path.Combine(p, "TN2_" + myItem.Bild2 + ".jpg");
				string zeige_bild = Path.Combine(p, myItem.Bild1 + ".jpg");
				string zeige_bild2 = Path.Combine(p, myItem.Bild2 + ".jpg");
				bool pic2 = false;
				// An existing thumbnail replaces the full-size image as the file to display.
				if (File.Exists(tn1))
				{
					//wenn Vorschaubild existiert, dann immer dieses verwenden
					zeige_bild = tn1;
				}
				if (File.Exists(tn2))
				{
					//wenn Vorschaubild existiert, dann immer dieses verwenden
					zeige_bild2 = tn2;
				}
				// The full-size paths serve as the fallback when the display path does not exist.
				string _src = Path.Combine(p, myItem.Bild1 + ".jpg");
				string _src2 = Path.Combine(p, myItem.Bild2 + ".jpg");
				//wenn Bild1 in einen Subfolder verweist
				if (myItem.Bild1.Contains("\\"))
				{
					//dann muss geprueft werden, ob dieser subfolder angegeben wurde bei der Vorschaubildsuche
					string[] s = myItem.Bild1.Split('\\');
					// `s1` is Bild1 without its last segment. For "a\b\c" (length 5, last segment
					// length 1) it is Substring(0, 3) = "a\b".
					string s1 = myItem.Bild1.Substring(0, (myItem.Bild1.Length - (s[s.Length - 1].Length + 1)));
					string s2 = s[s.Length - 1];
					// The thumbnail path is rebuilt inside the subfolder whether or not it exists.
					// A missing file falls back to `_src` below.
					zeige_bild = Path.Combine(p, s1 + "\\TN_" + s2 + ".jpg");
				}

				//Preview image
				if (Orders.Settings.GetSetting_Int(Orders.ProgamSettings.BildFarbenformat) == 3)
				{
					//Get from DB
					//Override Picbox 1 and 2 with directbitmap...
					if (myItem.Bild3.Length > 0 && Global.hasPreviewImage)
					{
						// Bild3 holds comma-separated numbers. "10,20,300,400" becomes
						// Rectangle(10, 20, 300, 400); a fifth and sixth field are stored as the
						// offset and length. Non-numeric fields throw into the outer catch.
						string[] fields = myItem.Bild3.Split(',');
						if (fields.Length >= 4)
						{
							Rectangle r = new Rectangle(Convert.ToInt32(fields[0]), Convert.ToInt32(fields[1]),
								Convert.ToInt32(fields[2]), Convert.ToInt32(fields[3]));
							Global.readPreviewImage(r);
							if (fields.Length >= 6)
							{
								myItem.ZeigeBild1Ofs = Convert.ToInt64(fields[4]);
								myItem.ZeigeBild1Length = Convert.ToInt64(fields[5]);
							}
						}
					}
				}
				else
				{
					if (File.Exists(zeige_bild))
					{
						try
						{
							// Images are scaled to 100×100 regardless of aspect ratio. Load errors
							// are swallowed and leave the box empty.
							picBoxPositionsDetail.Image = new Bitmap(Image.FromFile(zeige_bild), 100, 100);
						}
						catch { }
					}
					else
					{
						if (File.Exists(_src))
						{
							try
							{
								// The fallback reads the full-size file and scales it the same
								// way.
								System.Drawing.Image original = new Bitmap(_src);
								Bitmap resized = new Bitmap(original, 100, 100);
								picBoxPositionsDetail.Image = resized;
							}
							catch { }
						}
					}
					if (File.Exists(zeige_bild2))
					{
						try
						{
							// Both flags are set before the image is built, so they stay true even
							// if loading then fails.
							pic2 = true;
							pic22 = true;
							picBox2PositionsDetail.Image = new Bitmap(Image.FromFile(zeige_bild2), 100, 100);
							picBox2PositionsDetail.Visible = true;
						}
						catch { }
					}
					else
					{
						if (File.Exists(_src2))
						{
							try
							{
								pic2 = true;
								pic22 = true;
								System.Drawing.Image original = new Bitmap(_src2);
								Bitmap resized = new Bitmap(original, 100, 100);
								picBox2PositionsDetail.Image = resized;
								picBox2PositionsDetail.Visible = true;
							}
							catch { }
						}
					}
				}

				Font f = new System.Drawing.Font("Arial", 12);
				Font fi = new System.Drawing.Font("Arial", 8);

				int xps = 0;

				// Without a second picture, the info lines move 110 px left into the freed space.
				if (!pic2)
				{
					xps = 110;
				}

				String sInfoLabel = "";

				lblInfoZeile1.Font = f;
				// The shift is relative to the current location.
				lblInfoZeile1.Location = new System.Drawing.Point(lblInfoZeile1.Location.X - xps, lblInfoZeile1.Location.Y);
				if ((bool)Orders.GetSettingString("HideColorCode", Properties.Settings.Default.HideColorCode))
				{
					sInfoLabel = myItem.Artikelgruppe.ToString() + " " + myItem.Farbe.ToString();
				}
				else
				{
					sInfoLabel = myItem.Artikelgruppe.ToString() + "    " + myItem.Farbnummer.ToString() + " " + myItem.Farbe.ToString();
				}
				// Text longer than 99 + xps/2 is cut to 99 characters plus "...". With xps = 0, a
				// 100-character text is cut. With xps = 110 the limit is 154, so a 120-character
				// text stays whole and a 160-character one is still cut to 99.
				if (sInfoLabel.Length > 99 + (xps / 2))
				{
					sInfoLabel = sInfoLabel.Substring(0, 99) + "...";
				}
				lblInfoZeile1.Text = sInfoLabel;
				lblInfoZeile2.Font = fi;
				lblInfoZeile2.Location = new System.Drawing.Point(lblInfoZeile2.Location.X - xps, lblInfoZeile2.Location.Y);
				// Bezeichnung3 is appended after a comma only when it is non-empty.
				if (myItem.Bezeichnung3.Length > 0)
				{
					sInfoLabel = (myItem.Bezeichnung2.ToString()).Trim() + ", " + myItem.Bezeichnung3.ToString();
				}
				else
				{
					sInfoLabel = (myItem.Bezeichnung2.ToString()).Trim();
				}
				if (sInfoLabel.Length > 99 + (xps / 2))
				{
					sInfoLabel = sInfoLabel.Substring(0, 99) + "...";
				}
				lblInfoZeile2.Text = sInfoLabel;
				lblInfoZeile3.Font = fi;
				lblInfoZeile3.Location = new System.Drawing.Point(lblInfoZeile3.Location.X - xps, lblInfoZeile3.Location.Y);
				sInfoLabel = myItem.Bezeichnung1.ToString();
				if (sInfoLabel.Length > 99 + (xps / 2))
				{
					sInfoLabel = sInfoLabel.Substring(0, 99) + "...";
				}
				lblInfoZeile3.Text = sInfoLabel;
				lblInfoZeile4.Font = fi;
				lblInfoZeile4.Location = new System.Drawing.Point(lblInfoZeile4.Location.X - xps, lblInfoZeile4.Location.Y);
				// For UseLfzKW 2 the line shows the delivery-week text; otherwise it shows a
				// `LangArr` text with LfzAb.
				if ((bool)Orders.GetSettingString("ShowLfzAb", Properties.Settings.Default.ShowLfzAb))
				{
					if (mAuftragsart.UseLfzKW != 2)
					{
						if (myItem.LfzAb != myItem.TerminAb)
						{
							sInfoLabel = Orders.LangArr[95] + " " + myItem.LfzAb.ToShortDateString();
						}
						else
						{
							sInfoLabel = Orders.LangArr[95] + " " + myItem.LfzAb.ToShortDateString();
						}
					}
					else
					{
						sInfoLabel = myItem.LfzText.ToString();
					}
				}
				if (sInfoLabel.Length > 99 + (xps / 2))
				{
					sInfoLabel = sInfoLabel.Substring(0, 99) + "...";
				}
				// The delivery line is always drawn in red.
				lblInfoZeile4.ForeColor = System.Drawing.Color.Red;
				lblInfoZeile4.Text = sInfoLabel;
				lblInfoZeile5.Font = fi;
				lblInfoZeile5.Location = new System.Drawing.Point(lblInfoZeile5.Location.X - xps, lblInfoZeile5.Location.Y);
				sInfoLabel = "";

				decimal posRabattInProzent = myItem.GesamtPositionsrabattInProzent;
				// The discount amount is the total times the percentage. A TotalWert of 200 at 5 %
				// gives 10.
				decimal posWert = myItem.TotalWert * posRabattInProzent / 100;

				if ((bool)Orders.GetSettingString("ShowEKPreis", Properties.Settings.Default.ShowEKPreis))
				{
					// The EK price shown is EKPreis when positive, otherwise the first size price
					// PR01.
					decimal price = myItem.EKPreis > 0 ? myItem.EKPreis : myItem.PR01;
					sInfoLabel = sInfoLabel + Orders.LangArr[149] + " " + price.ToString("#,##0.00") + " " + myItem.Waehrung.ToString() + " ; ";
				}

				if ((bool)Orders.GetSettingString("ShowVKPreis", Properties.Settings.Default.ShowVKPreis))
				{
					Decimal vkPreis = myItem.VKPreis;
					// A non-empty UseVKWaehrung setting names a column of the `Auftraege` table
					// that holds the sales currency.
					if (Orders.GetSettingString("UseVKWaehrung", Properties.Settings.Default.UseVKWaehrung).ToString().Length > 0)
					{
						string _vkFeld = Orders.GetSettingString("UseVKWaehrung", Properties.Settings.Default.UseVKWaehrung).ToString();
						string _vkWaehrung = "";
						// The order row is found by AuftragsID. With no row, or an empty column
						// value, the item currency is used instead.
						DataRow[] drs = Orders.AuftragsDataset.Tables["Auftraege"].Select("AuftragsID = " + myItem.AuftragsID.ToString());
						if (drs.Length > 0 && drs[0][_vkFeld] != null)
						{
							_vkWaehrung = drs[0][_vkFeld].ToString().Trim();
							if (_vkWaehrung.Length > 0)
							{
								sInfoLabel = sInfoLabel + Orders.LangArr[421] + " " + vkPreis.ToString("#,##0.00") + " " + _vkWaehrung + " ; ";
							}
							else
							{
								sInfoLabel = sInfoLabel + Orders.LangArr[421] + " " + vkPreis.ToString("#,##0.00") + " " + myItem.Waehrung.ToString() + " ; ";
							}
						}
						else
						{
							sInfoLabel = sInfoLabel + Orders.LangArr[421] + " " + vkPreis.ToString("#,##0.00") + " " + myItem.Waehrung.ToString() + " ; ";
						}
					}
					else
					{
						sInfoLabel = sInfoLabel + Orders.LangArr[421] + " " + vkPreis.ToString("#,##0.00") + " " + myItem.Waehrung.ToString() + " ; ";
					}
				}
				// The total quantity and value are always appended, even when both price parts are
				// off.
				sInfoLabel = sInfoLabel + Orders.LangArr[422] + " " + myItem.TotalMenge.ToString() + " ;  " + myItem.TotalWert.ToString("#,##0.00") + " " + myItem.Waehrung.ToString();

				if (posRabattInProzent > 0)
				{
					// With 5 % on 200, the text continues "- 5.00 % … (10.00 …) = …" using
					// `TotalWertMitPositionsrabatt` for the final amount.
					sInfoLabel = sInfoLabel + " - " + posRabattInProzent.ToString("#0.00") + " % " + Orders.LangArr[333] + " (" + posWert.ToString("#,##0.00") + " " + myItem.Waehrung.ToString() + ") = " + myItem.TotalWertMitPositionsrabatt.ToString("#,##0.00") + " " + myItem.Waehrung.ToString();
				}

				if (sInfoLabel.Length > 99 + (xps / 2))
				{
					sInfoLabel = sInfoLabel.Substring(0, 99) + "...";
				}
				lblInfoZeile5.Text = sInfoLabel;
			}
			catch (System.Exception exception)
			{
				// Errors are only logged. The form still opens with whatever was set before the
				// failure.
				ReportLibrary.Log.Error("Fehler in PositionForm_Load(): " + exception.Message, exception);
			}
		}
		#endregion
	}
}
