/*
 * Handles keyboard input and live totals for a position entry form with eighteen quantity boxes
 * (ME01–ME18), matching price boxes (PR01–PR18) and five discount boxes (rabattWert01–05).
 * ME_KeyPress filters typed characters and, when a setting is on, turns Return into a jump to the
 * next quantity box, or into a sales-unit check followed by button1_Click on the last one.
 * ME_TextChanged caps the discounts at 100, recalculates the total quantity, the gross value and
 * the value after discount, and writes the summary into lblInfoZeile5. ME_KeyLeave repeats the
 * sales-unit check when focus leaves a box. Both checks get the unit from validateGriffeinheit,
 * which reads the database using myItem and KundenID.
 */
using System;
using System.Data;
using System.Windows.Forms;
using WinComeleo.Components;

namespace WinComeleo
{
    public partial class PositionForm : Form
    {
        /// <summary>
        /// Runs on every key typed into a quantity box; setting e.Handled drops the character
        /// before it reaches the box.
        /// </summary>
        private void ME_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Alle Buchstaben und sonstige Sonderzeichen Aussortieren:
            if (!Char.IsDigit(e.KeyChar) && !Char.IsControl(e.KeyChar))
            {
                // Any key that is not a digit or a control key (such as backspace) is dropped,
                // except the comma, which gets the check below.
                if (e.KeyChar != ',')
                {
                    e.Handled = true;
                }
                else
                {
                    // A comma passes only while the typed-in field already holds text without a comma,
                    // so it can never be the first character or a second comma.
                    if (((Control)sender).Text.Contains(",") || ((Control)sender).Text.Equals(""))
                    {
                        e.Handled = true;
                    }
                }
            }

            // Return handling only applies when the setting is true; the setting value comes from
            // Orders.GetSettingString, with the local default passed as the second argument, and
            // is cast to bool.
            if ((bool)Orders.GetSettingString("EnableEnterToTabInPositionForm", WinComeleo.Properties.Settings.Default.EnableEnterToTabInPositionForm) && e.KeyChar == (char)Keys.Return)
            {
                if (this.ActiveControl != null)
                {
                    // Only a focused control whose name contains "ME" gets the jump-or-submit
                    // handling; Return on any other focused control is ignored here.
                    if (this.ActiveControl.Name.Contains("ME"))
                    {

                        Control nextControl = null;

                        Control tempControl = this.ActiveControl;
                        // Scans at most ten controls forward in tab order for an enabled, visible
                        // "ME" box; if none is found within ten steps, the current box counts as
                        // the last quantity field.
                        for (int i = 0; i < 10; i++)
                        {
                            tempControl = this.GetNextControl(tempControl, true);
                            if (tempControl.Name.Contains("ME") && tempControl.Enabled && tempControl.Visible)
                            {
                                nextControl = tempControl;
                                break;
                            }
                        }
                        if (nextControl != null)
                        {
                            if (nextControl.Name.Contains("ME"))
                            {
                                // Focus moves one step forward in tab order from the active
                                // control (wrapping, nested containers included). The control
                                // found above only decides that this branch runs. Marking the key
                                // handled stops the Return from reaching the box.
                                this.SelectNextControl(this.ActiveControl, true, false, true, true);

                                e.Handled = true;
                            }
                        }
                        else
                        {
                            // Last quantity box: the typed value must be a whole number that fits
                            // the sales unit (Griffeinheit) before the position is submitted with
                            // button1_Click.
                            int val;
                            bool parsed = int.TryParse(this.ActiveControl.Text, out val);
                            int gfe = -1;
                            // The active "ME" control must be a TextBox, because the cast throws
                            // InvalidCastException for any other control type.
                            TextBox tb = (TextBox)this.ActiveControl;
                            gfe = validateGriffeinheit(tb);
                            // The gfe == 0 test comes first, so val % 0 is never evaluated (it
                            // would throw DivideByZeroException). A result of 1 or -1 always
                            // passes, because any integer % 1 or % -1 is 0. Example: 12 with gfe 6
                            // submits; 12 with gfe 5 leaves a remainder of 2 and is rejected. Text
                            // with a comma or empty text fails TryParse and is also rejected.
                            if (parsed && (gfe == 0 || val % gfe == 0))
                            {
                                button1_Click(sender, e);
                            }
                            else
                            {
                                // A rejected value is reset to "0" before the warning that shows
                                // the required unit, so the box never keeps a quantity that does
                                // not fit.
                                tb.Text = "0";
                                MessageBox.Show("Griffeinheit: " + gfe, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                            }

                        }
                    }                    
                }
                else
                {
                    // With no focused control at all, Return submits straight away, without any
                    // sales-unit check.
                    button1_Click(sender, e);
                }
            }
        }

        /// <summary>
        /// Rebuilds the summary line each time a watched box changes. Discounts are capped first,
        /// then quantities times prices are added up, and the result is written to lblInfoZeile5.
        /// </summary>
        private void ME_TextChanged(object sender, EventArgs e)
        {
            // Wenn überschreiten des max. Wertes von 100 für Rabatte.
            double value;
            try
            {
                value = rabattWert01.Text.Length > 0 ? Convert.ToDouble(rabattWert01.Text) : 0;
                if (value > 100)
                {
                    rabattWert01.Text = "100";
                }
                value = rabattWert02.Text.Length > 0 ? Convert.ToDouble(rabattWert02.Text) : 0;
                if (value > 100)
                {
                    rabattWert02.Text = "100";
                }
                value = rabattWert03.Text.Length > 0 ? Convert.ToDouble(rabattWert03.Text) : 0;
                if (value > 100)
                {
                    rabattWert03.Text = "100";
                }
                value = rabattWert04.Text.Length > 0 ? Convert.ToDouble(rabattWert04.Text) : 0;
                if (value > 100)
                {
                    rabattWert04.Text = "100";
                }
                value = rabattWert05.Text.Length > 0 ? Convert.ToDouble(rabattWert05.Text) : 0;
                if (value > 100)
                {
                    rabattWert05.Text = "100";
                }
            }
            catch (Exception)
            {
                // If any discount text cannot be converted, all five discount boxes are cleared
                // and the method returns without updating the summary line.
                rabattWert01.Text = "";
                rabattWert02.Text = "";
                rabattWert03.Text = "";
                rabattWert04.Text = "";
                rabattWert05.Text = "";
                return;
            }

            string tempStr = "";
            decimal GesamtWertOhneRabatt;
            decimal Rabattwert1 = 0;
            try
            {
                // Only the first discount box affects the total. Empty or unreadable text throws
                // here and is swallowed, so the discount stays 0.
                Rabattwert1 = Convert.ToDecimal(rabattWert01.Text);
            }
            catch
            {

            }
            decimal RabattWert = myItem.TotalWert * Rabattwert1 / 100;
            if ((bool)Orders.GetSettingString("ShowEKPreis", WinComeleo.Properties.Settings.Default.ShowEKPreis))
            {
                // A purchase price of 0 or less falls back to PR01 from myItem; the same fallback
                // applies to the sales price below. Each optional part ends with " ; " so the next
                // part can follow.
                decimal EKGesamtWert = myItem.EKPreis > 0 ? myItem.EKPreis : myItem.PR01;
                tempStr = tempStr + Orders.LangArr[149] + " " + EKGesamtWert.ToString("#,##0.00") + " " + myItem.Waehrung + " ; ";
            }
            if ((bool)Orders.GetSettingString("ShowVKPreis", WinComeleo.Properties.Settings.Default.ShowVKPreis))
            {
                decimal VKGesamtWert = myItem.VKPreis > 0 ? myItem.VKPreis : myItem.PR01;
                tempStr = tempStr + Orders.LangArr[421] + " " + VKGesamtWert.ToString("#,##0.00") + " " + myItem.Waehrung + " ; ";
            }

            // One quantity per size column; they start at 0, so any column that is not reached by
            // the parsing below counts as nothing.
            Int32 GrößePreis01 = 0;
            Int32 GrößePreis02 = 0;
            Int32 GrößePreis03 = 0;
            Int32 GrößePreis04 = 0;
            Int32 GrößePreis05 = 0;
            Int32 GrößePreis06 = 0;
            Int32 GrößePreis07 = 0;
            Int32 GrößePreis08 = 0;
            Int32 GrößePreis09 = 0;
            Int32 GrößePreis10 = 0;
            Int32 GrößePreis11 = 0;
            Int32 GrößePreis12 = 0;
            Int32 GrößePreis13 = 0;
            Int32 GrößePreis14 = 0;
            Int32 GrößePreis15 = 0;
            Int32 GrößePreis16 = 0;
            Int32 GrößePreis17 = 0;
            Int32 GrößePreis18 = 0;

            //Menge der einzelnen Felder ermitteln und prüfen!

            //Textfelder auf 0 prüfen
            if ("".Equals(ME01.Text.Trim()))
            {
                GrößePreis01 = 0;
            }

            if ("".Equals(ME02.Text.Trim()))
            {
                GrößePreis02 = 0;
            }

            if ("".Equals(ME03.Text.Trim()))
            {
                GrößePreis03 = 0;
            }

            if ("".Equals(ME04.Text.Trim()))
            {
                GrößePreis04 = 0;
            }

            if ("".Equals(ME05.Text.Trim()))
            {
                GrößePreis05 = 0;
            }

            if ("".Equals(ME06.Text.Trim()))
            {
                GrößePreis06 = 0;
            }

            if ("".Equals(ME07.Text.Trim()))
            {
                GrößePreis07 = 0;
            }

            if ("".Equals(ME08.Text.Trim()))
            {
                GrößePreis08 = 0;
            }

            if ("".Equals(ME09.Text.Trim()))
            {
                GrößePreis09 = 0;
            }

            if ("".Equals(ME10.Text.Trim()))
            {
                GrößePreis10 = 0;
            }

            if ("".Equals(ME11.Text.Trim()))
            {
                GrößePreis11 = 0;
            }

            if ("".Equals(ME12.Text.Trim()))
            {
                GrößePreis12 = 0;
            }

            if ("".Equals(ME13.Text.Trim()))
            {
                GrößePreis13 = 0;
            }

            if ("".Equals(ME14.Text.Trim()))
            {
                GrößePreis14 = 0;
            }

            if ("".Equals(ME15.Text.Trim()))
            {
                GrößePreis15 = 0;
            }

            if ("".Equals(ME16.Text.Trim()))
            {
                GrößePreis16 = 0;
            }

            if ("".Equals(ME17.Text.Trim()))
            {
                GrößePreis17 = 0;
            }

            if ("".Equals(ME18.Text.Trim()))
            {
                GrößePreis18 = 0;
            }

            Int32 GesamtMenge = 0;

            //Multiplikation von Preis * Größe
            try
            {
                //Menge
                if (ME01.Text.Length > 0)
                {
                    // Convert.ToInt16 accepts only whole numbers from -32768 to 32767. A comma
                    // (which ME_KeyPress lets through), a larger number or blank text throws, and
                    // the single catch below leaves that column and every later one at 0. Example:
                    // ME01 "4", ME02 "2,5" gives 4, 0, 0 and so on.
                    GrößePreis01 = Convert.ToInt16(ME01.Text);
                }

                else
                {
                    GrößePreis01 = 0;
                }

                if (ME02.Text.Length > 0)
                {
                    GrößePreis02 = Convert.ToInt16(ME02.Text);
                }

                else
                {
                    GrößePreis02 = 0;
                }

                if (ME03.Text.Length > 0)
                {
                    GrößePreis03 = Convert.ToInt16(ME03.Text);
                }
                else
                {
                    GrößePreis03 = 0;
                }

                if (ME04.Text.Length > 0)
                {
                    GrößePreis04 = Convert.ToInt16(ME04.Text);
                }
                else
                {
                    GrößePreis04 = 0;
                }

                if (ME05.Text.Length > 0)
                {
                    GrößePreis05 = Convert.ToInt16(ME05.Text);
                }
                else
                {
                    GrößePreis05 = 0;
                }

                if (ME06.Text.Length > 0)
                {
                    GrößePreis06 = Convert.ToInt16(ME06.Text);
                }
                else
                {
                    GrößePreis06 = 0;
                }

                if (ME07.Text.Length > 0)
                {
                    GrößePreis07 = Convert.ToInt16(ME07.Text);
                }
                else
                {
                    GrößePreis07 = 0;
                }

                if (ME08.Text.Length > 0)
                {
                    GrößePreis08 = Convert.ToInt16(ME08.Text);
                }
                else
                {
                    GrößePreis08 = 0;
                }

                if (ME09.Text.Length > 0)
                {
                    GrößePreis09 = Convert.ToInt16(ME09.Text);
                }
                else
                {
                    GrößePreis09 = 0;
                }

                if (ME10.Text.Length > 0)
                {
                    GrößePreis10 = Convert.ToInt16(ME10.Text);
                }
                else
                {
                    GrößePreis10 = 0;
                }

                if (ME11.Text.Length > 0)
                {
                    GrößePreis11 = Convert.ToInt16(ME11.Text);
                }
                else
                {
                    GrößePreis11 = 0;
                }

                if (ME12.Text.Length > 0)
                {
                    GrößePreis12 = Convert.ToInt16(ME12.Text);
                }
                else
                {
                    GrößePreis12 = 0;
                }

                if (ME13.Text.Length > 0)
                {
                    GrößePreis13 = Convert.ToInt16(ME13.Text);
                }
                else
                {
                    GrößePreis13 = 0;
                }

                if (ME14.Text.Length > 0)
                {
                    GrößePreis14 = Convert.ToInt16(ME14.Text);
                }
                else
                {
                    GrößePreis14 = 0;
                }

                if (ME15.Text.Length > 0)
                {
                    GrößePreis15 = Convert.ToInt16(ME15.Text);
                }
                else
                {
                    GrößePreis15 = 0;
                }

                if (ME16.Text.Length > 0)
                {
                    GrößePreis16 = Convert.ToInt16(ME16.Text);
                }
                else
                {
                    GrößePreis16 = 0;
                }

                if (ME17.Text.Length > 0)
                {
                    GrößePreis17 = Convert.ToInt16(ME17.Text);
                }
                else
                {
                    GrößePreis17 = 0;
                }

                if (ME18.Text.Length > 0)
                {
                    GrößePreis18 = Convert.ToInt16(ME18.Text);
                }
                else
                {
                    GrößePreis18 = 0;
                }
            }
            catch
            {
            }

            GesamtWertOhneRabatt = new Decimal(0);
            try
            {
                // Adds quantity times the price text of the same column. If a price text cannot be
                // converted, the sum stops at the columns already added, because the failing line
                // never assigns. Example: ME01 2 at PR01 "10" and ME02 3 at PR02 "5" gives 35.
                GesamtWertOhneRabatt = GrößePreis01 * Convert.ToDecimal(PR01.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis02 * Convert.ToDecimal(PR02.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis03 * Convert.ToDecimal(PR03.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis04 * Convert.ToDecimal(PR04.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis05 * Convert.ToDecimal(PR05.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis06 * Convert.ToDecimal(PR06.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis07 * Convert.ToDecimal(PR07.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis08 * Convert.ToDecimal(PR08.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis09 * Convert.ToDecimal(PR09.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis10 * Convert.ToDecimal(PR10.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis11 * Convert.ToDecimal(PR11.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis12 * Convert.ToDecimal(PR12.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis13 * Convert.ToDecimal(PR13.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis14 * Convert.ToDecimal(PR14.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis15 * Convert.ToDecimal(PR15.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis16 * Convert.ToDecimal(PR16.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis17 * Convert.ToDecimal(PR17.Text);
                GesamtWertOhneRabatt = GesamtWertOhneRabatt + GrößePreis18 * Convert.ToDecimal(PR18.Text);
            }
            catch
            {
            }

            //Bestellmenge
            GesamtMenge = GrößePreis01 + GrößePreis02 + GrößePreis03 + GrößePreis04 + GrößePreis05 + GrößePreis06 + GrößePreis07 + GrößePreis08 + GrößePreis09 + GrößePreis10 + GrößePreis11 +
                GrößePreis12 + GrößePreis13 + GrößePreis14 + GrößePreis15 + GrößePreis16 + GrößePreis17 + GrößePreis18;

            // The quantity total (label LangArr[422]) is a sum of Int16 values in an Int32, so
            // eighteen columns cannot overflow it.
            String strGesamtMenge = Orders.LangArr[422] + " " + GesamtMenge + " ;  " + GesamtWertOhneRabatt.ToString("#,##0.00") + " " + myItem.Waehrung;
            tempStr = tempStr + strGesamtMenge;

            // The discount amount is recalculated from the gross value just summed. Example: 35 at
            // 10 % gives 3.50 off, which is shown as "= 31.50".
            RabattWert = GesamtWertOhneRabatt * Rabattwert1 / 100;
            if (Rabattwert1 > 0)
            {
                // Appended only for a positive discount: the percentage, label LangArr[333], the
                // amount in brackets and the net value, each followed by the currency.
                tempStr = tempStr + " - " + Rabattwert1.ToString("#0.00") + " % " + Orders.LangArr[333] + " (" + RabattWert.ToString("#,##0.00") + " " + myItem.Waehrung + ") = " + (GesamtWertOhneRabatt - RabattWert).ToString("#,##0.00") + " " + myItem.Waehrung;
            }

            // The label holds at most 99 characters plus "...", so the displayed text is never
            // longer than 102 characters.
            if (tempStr.Length > 99)
            {
                tempStr = tempStr.Substring(0, 99) + "...";
            }
            this.lblInfoZeile5.Text = tempStr;

            // The sender must be a TextBox. An emptied box is filled with "0" and fully selected,
            // so the next keystroke replaces it. Setting Text raises TextChanged once more, but
            // that second run finds "0" and stops.
            TextBox temp = (TextBox)sender;
            if (temp.Text.Length == 0)
            {
                temp.Text = "0";
                temp.SelectionStart = 0;
                temp.SelectionLength = temp.Text.Length;
            }
        }

        /// <summary>
        /// Return moves focus forward through tab stops from the active control, wrapping at the
        /// end; sender must be a Control.
        /// </summary>
        private void PositionForm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                Control temp = (Control)sender;
                temp.SelectNextControl(this.ActiveControl, true, true, true, true);
            }
        }

        /// <summary>
        /// Same Return handling as the KeyDown handler, triggered from the character event instead.
        /// </summary>
        private void PositionForm_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)Keys.Return)
            {
                Control temp = (Control)sender;
                temp.SelectNextControl(this.ActiveControl, true, true, true, true);
            }
        }

        /// <summary>
        /// Checks a quantity against the sales unit when focus leaves the box. Unlike ME_KeyPress,
        /// it never submits; it only resets the box and warns.
        /// </summary>
        private void ME_KeyLeave(object sender, EventArgs e)
        {
            TextBox refTb = (TextBox)sender;

            string sValue = refTb.Text.ToString().Trim();
            bool btmp = false;

            if (sValue.Length > 0)
            {
                btmp = true;
                // The trimmed text must be non-empty and made only of numeric characters. Text
                // with a comma therefore skips the check and is left as typed.
                for (int i = 0; i < sValue.Length; i++)
                {
                    if (!Char.IsNumber(sValue[i]))
                    {
                        btmp = false;
                    }
                }
            }

            if (btmp)
            {
                int iValue = Convert.ToInt32(sValue);
                int gfe = -1;
                gfe = validateGriffeinheit(refTb);
                // Only a unit above 1 is enforced, so 0, 1 and the -1 "no data" result accept any
                // number. Example: 7 with unit 6 is reset to "0"; 12 is kept.
                if (gfe > 1 && iValue % gfe != 0)
                {
                    refTb.Text = "0";
                    MessageBox.Show("Griffeinheit: " + gfe, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Returns the sales unit a quantity column must be a multiple of: 1 when the customer
        /// entry turns units off for this product area, the column's value from the article's
        /// sales-unit row otherwise, and -1 when neither source has data.
        /// </summary>
        private int validateGriffeinheit(TextBox tb)
        {
            DataSet ds = new DataSet();
            int ret = -1;
            // Looks up the customer row for the current KundenID and this item's product area;
            // single quotes in the product area are doubled so the SQL string literal stays
            // closed.
            DataTable sqlDT = Database.Execute("SELECT * FROM Kunden WHERE KundenID = " + KundenID + " AND KundenText01 = '" + ("" + myItem.ProduktbereichID).Replace("'", "''") + "'");
            // Units are switched off only when a row exists, its KundenText03 is exactly "keine
            // Griffeinheiten", and the position text is not "WERBEMITTEL" in any letter case.
            if (sqlDT != null && sqlDT.Rows.Count > 0 && sqlDT.Rows[0]["KundenText03"].ToString().Equals("keine Griffeinheiten") && myItem.AuftragspositionText03.ToString().ToUpper() != "WERBEMITTEL")
            {
                ret = 1;
            }
            else
            {
                // Otherwise the sales units for myItem.Artikel are loaded; only the first row of
                // the "Verkaufseinheiten" table is used.
                ds = Database.GetVerkaufseinheiten("Verkaufseinheiten", myItem.Artikel);
                if (ds != null && ds.Tables["Verkaufseinheiten"].Rows.Count > 0)
                {
                    // The column number is the two characters after the first "E" in the box name.
                    // Example: "ME07" gives "07", so the value is read from ItemArray[7] of that
                    // row.
                    string nmr = tb.Name.Substring(tb.Name.IndexOf("E") + 1, 2);
                    int nmb = Convert.ToInt32(nmr);
                    // The cell is converted to Int16, so a value outside -32768 to 32767, or one
                    // that is not a number, throws here and reaches the caller.
                    ret = Convert.ToInt16(ds.Tables["Verkaufseinheiten"].Rows[0].ItemArray[nmb]);
                }
            }

            return ret;
        }

        /// <summary>
        /// Standard form disposal: the components container is released only when disposing is true
        /// (an explicit Dispose call, not finalization), then base.Dispose releases the form's
        /// window handle and child controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
