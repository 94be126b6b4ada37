/*
 * Holds one article position of an order, with quantities, prices and labels for up to 19 sizes,
 * and moves it between ADO.NET DataRow objects and its own fields. A constructor imports a row
 * through importData or importDataSuchmaske. Increase and Decrease then change size quantities or
 * the assortment count in steps scaled by a sales unit. The export methods write the state back
 * into a row, from a partial set of columns up to the full set. TotalMenge and TotalWert are
 * recomputed from the size fields on every read, but the position discount percentage is cached
 * and changes only when berechneGesamtPositionsrabattInProzent runs. Several methods query the
 * database through Database and Orders or read Global settings, so their results depend on data
 * outside the item.
 */
using System;
using System.Data;
using System.Drawing;
using System.IO;
using WinComeleo.Utils;

namespace WinComeleo.Components
{
    /// <summary>
    /// Standard LisView Item Repräsentation, String Spalten nicht berücksichtigt
    /// </summary>
    public class ArtikelsListItem
    {
        #region Properties

        // --------------------------------------------------------
        // Order Data
        // --------------------------------------------------------
        int m_AuftragsID;

        /// <summary>
        /// No import method fills AuftragsID. It reaches a row only through exportDataAll,
        /// exportDataAll_TerminUeberschreiben and ExportDataAllWithoutRabattRecalculate, so the
        /// caller must assign it before using those exports, or they write 0.
        /// </summary>
        public int AuftragsID
        {
            get { return m_AuftragsID; }
            set { m_AuftragsID = value; }
        }
        // --------------------------------------------------------
        // Produkt Area
        // --------------------------------------------------------
        int m_ProduktbereichID;

        /// <summary>
        /// Not filled by either import. Besides being exported, it is passed to
        /// Orders.getKundenRabattList when ExportDataAllWithoutRabattRecalculate reloads discounts,
        /// so it has to be set before that call or the lookup runs with 0.
        /// </summary>
        public int ProduktbereichID
        {
            get { return m_ProduktbereichID; }
            set { m_ProduktbereichID = value; }
        }

        string m_ProduktbereichText;

        /// <summary>
        /// Like ProduktbereichID, this text is never imported and is written only by the three
        /// full-row export methods.
        /// </summary>
        public string ProduktbereichText
        {
            get { return m_ProduktbereichText; }
            set { m_ProduktbereichText = value; }
        }
        // --------------------------------------------------------
        // Lager of Sortiment
        // --------------------------------------------------------
        int m_LagerID;

        /// <summary>
        /// Never imported, and written only by the full-row export methods. A caller that builds an
        /// item from a row must set it separately or 0 is exported.
        /// </summary>
        public int LagerID
        {
            get { return m_LagerID; }
            set { m_LagerID = value; }
        }

        string m_LagerText;

        public string LagerText
        {
            get { return m_LagerText; }
            set { m_LagerText = value; }
        }
        // --------------------------------------------------------
        // LfzAbBis matrix
        // --------------------------------------------------------
        DateTime m_SollLfzAb;
        /// <summary>
        /// The target delivery range SollLfzAb/SollLfzBis is never imported, only exported by the
        /// full-row methods, so it stays DateTime.MinValue unless the caller assigns it.
        /// </summary>
        DateTime m_SollLfzBis;
        /// <summary>
        /// m_LfzAb and m_LfzBis come from the constructor arguments, not from the row. The row's
        /// LfzAb column goes into m_Termin instead, so the range exported later is the one passed
        /// to the constructor.
        /// </summary>
        DateTime m_LfzAb;
        DateTime m_LfzBis;
        /// <summary>
        /// Set only by the constructors from _TerminAb. No export method writes it back to a row.
        /// </summary>
        DateTime m_TerminAb;

        public DateTime SollLfzAb
        {
            get { return m_SollLfzAb; }
            set { m_SollLfzAb = value; }
        }

        public DateTime SollLfzBis
        {
            get { return m_SollLfzBis; }
            set { m_SollLfzBis = value; }
        }

        /// <summary>
        /// exportData1, exportData2, exportDataAll and ExportDataAllWithoutRabattRecalculate write
        /// this value to the LfzAb column. exportDataAll_TerminUeberschreiben writes its own date
        /// parameter in its place and leaves this property unchanged.
        /// </summary>
        public DateTime LfzAb
        {
            get { return m_LfzAb; }
            set { m_LfzAb = value; }
        }

        public DateTime LfzBis
        {
            get { return m_LfzBis; }
            set { m_LfzBis = value; }
        }

        public DateTime TerminAb
        {
            get { return m_TerminAb; }
            set { m_TerminAb = value; }
        }
        // --------------------------------------------------------
        // Terms
        // --------------------------------------------------------
        int m_LfzID;

        /// <summary>
        /// Not imported. It is exported together with LfzText and LfzKW by the full-row methods, so
        /// it is 0 unless assigned.
        /// </summary>
        public int LfzID
        {
            get { return m_LfzID; }
            set { m_LfzID = value; }
        }

        string m_AuftragspositionText01;

        /// <summary>
        /// The five position texts are never imported, only exported by the full-row methods.
        /// Text03 is also read by Increase and Decrease to tell advertising positions apart.
        /// </summary>
        public string AuftragspositionText01
        {
            get { return m_AuftragspositionText01; }
            set { m_AuftragspositionText01 = value; }
        }

        string m_AuftragspositionText02;

        public string AuftragspositionText02
        {
            get { return m_AuftragspositionText02; }
            set { m_AuftragspositionText02 = value; }
        }

        string m_AuftragspositionText03;

        /// <summary>
        /// Increase and Decrease call ToString and ToUpper on this value when the customer lookup
        /// matched. It must therefore be non-null on any item that may reach that branch, and a
        /// value equal to WERBEMITTEL in any letter case keeps the sales-unit rule in force.
        /// </summary>
        public string AuftragspositionText03
        {
            get { return m_AuftragspositionText03; }
            set { m_AuftragspositionText03 = value; }
        }

        string m_AuftragspositionText04;

        public string AuftragspositionText04
        {
            get { return m_AuftragspositionText04; }
            set { m_AuftragspositionText04 = value; }
        }

        string m_AuftragspositionText05;

        public string AuftragspositionText05
        {
            get { return m_AuftragspositionText05; }
            set { m_AuftragspositionText05 = value; }
        }

        DateTime m_TerminAusVerfuegbarkeit;

        /// <summary>
        /// Never imported; it is only carried into rows by the full-row export methods.
        /// </summary>
        public DateTime TerminAusVerfuegbarkeit
        {
            get { return m_TerminAusVerfuegbarkeit; }
            set { m_TerminAusVerfuegbarkeit = value; }
        }
        // --------------------------------------------------------
        // Model Colour and Sortiment
        // --------------------------------------------------------
        string m_Sortiment;

        /// <summary>
        /// The text doubles as a halving flag. When Increase halves the position it prefixes "1/2
        /// of ", and Halfed tests that prefix. Import fills it from the row with ToString, which
        /// gives "" for DBNull. The default constructor leaves it null, and then Halfed and
        /// Halfable throw.
        /// </summary>
        public string Sortiment
        {
            get { return m_Sortiment; }
            set { m_Sortiment = value; }
        }

        int m_AnzahlSortimente;

        /// <summary>
        /// This is the multiplier in TotalMenge and TotalWert. For example, 3 assortments of ME01=2
        /// count as 6 pieces. Increase with gr 0 raises it by exactly one and Decrease with gr 0
        /// lowers it by one, never below 0.
        /// </summary>
        public int AnzahlSortimente
        {
            get { return m_AnzahlSortimente; }
            set { m_AnzahlSortimente = value; }
        }

        int m_Verkaufseinheit;

        /// <summary>
        /// Increase uses this as the step factor only when no sales unit was found in the
        /// Verkaufseinheiten lookup. Decrease uses it directly and treats 0 as a factor of 1.
        /// </summary>
        public int Verkaufseinheit
        {
            get { return m_Verkaufseinheit; }
            set { m_Verkaufseinheit = value; }
        }
        // --------------------------------------------------------
        // Row Data
        // --------------------------------------------------------
        int m_AuftragspositionID;

        /// <summary>
        /// Save and Sort use this value as the key that selects which row of the positions table
        /// gets overwritten. An item whose ID matches no row exports nothing through them.
        /// </summary>
        public int AuftragspositionID
        {
            get { return m_AuftragspositionID; }
            set { m_AuftragspositionID = value; }
        }

        bool m_OnlineVerfuegbar;

        /// <summary>
        /// Set only from the constructor argument. It is neither imported from nor exported to a
        /// row.
        /// </summary>
        public bool OnlineVerfuegbar
        {
            get { return m_OnlineVerfuegbar; }
            set { m_OnlineVerfuegbar = value; }
        }

        string m_Artikel;

        /// <summary>
        /// The key for two lookups: Increase passes it to Database.GetVerkaufseinheiten, and
        /// ExportDataAllWithoutRabattRecalculate prefixes it to the customer price list name to
        /// find a price row.
        /// </summary>
        public string Artikel
        {
            get { return m_Artikel; }
            set { m_Artikel = value; }
        }

        string m_Artikelgruppe;

        public string Artikelgruppe
        {
            get { return m_Artikelgruppe; }
            set { m_Artikelgruppe = value; }
        }

        string m_Bezeichnung1;

        public string Bezeichnung1
        {
            get { return m_Bezeichnung1; }
            set { m_Bezeichnung1 = value; }
        }

        string m_Bezeichnung2;

        public string Bezeichnung2
        {
            get { return m_Bezeichnung2; }
            set { m_Bezeichnung2 = value; }
        }

        string m_Bezeichnung3;

        public string Bezeichnung3
        {
            get { return m_Bezeichnung3; }
            set { m_Bezeichnung3 = value; }
        }

        string m_Bezeichnung4;

        public string Bezeichnung4
        {
            get { return m_Bezeichnung4; }
            set { m_Bezeichnung4 = value; }
        }

        int m_Farbnummer;

        public int Farbnummer
        {
            get { return m_Farbnummer; }
            set { m_Farbnummer = value; }
        }

        string m_Farbe;

        public string Farbe
        {
            get { return m_Farbe; }
            set { m_Farbe = value; }
        }

        string m_Einheit;

        public string Einheit
        {
            get { return m_Einheit; }
            set { m_Einheit = value; }
        }

        string m_Bild1;

        /// <summary>
        /// importDataSuchmaske fills this from the column Bild1, importData from the column Bild.
        /// All export methods write it to Bild, so a row read through the search path is written
        /// back under a different column name.
        /// </summary>
        public string Bild1
        {
            get { return m_Bild1; }
            set { m_Bild1 = value; }
        }

        string m_Bild2;

        /// <summary>
        /// Imported from Bild2 or Bild02 depending on the import method, and always exported as
        /// Bild02.
        /// </summary>
        public string Bild2
        {
            get { return m_Bild2; }
            set { m_Bild2 = value; }
        }

        string m_Bild3;

        /// <summary>
        /// Both row constructors set this to "", and no import fills it. The full-row exports write
        /// it to Bild03, so those rows get "" unless the caller assigns a value.
        /// </summary>
        public string Bild3
        {
            get { return m_Bild3; }
            set { m_Bild3 = value; }
        }

        string m_Bild1Pfad;

        /// <summary>
        /// Both row constructors reset the two path fields to "". No import or export in this class
        /// touches them.
        /// </summary>
        public string Bild1Pfad
        {
            get { return m_Bild1Pfad; }
            set { m_Bild1Pfad = value; }
        }

        string m_Bild2Pfad;

        public string Bild2Pfad
        {
            get { return m_Bild2Pfad; }
            set { m_Bild2Pfad = value; }
        }

        decimal m_EKPreis;

        /// <summary>
        /// Besides the per-size prices, TotalWert adds this price once per counted piece. A nonzero
        /// EKPreis therefore raises the total even when every PR field is 0.
        /// </summary>
        public decimal EKPreis
        {
            get { return m_EKPreis; }
            set { m_EKPreis = value; }
        }

        decimal m_VKPreis;

        public decimal VKPreis
        {
            get { return m_VKPreis; }
            set { m_VKPreis = value; }
        }

        string m_Artikelbemerkung;

        public string Artikelbemerkung
        {
            get { return m_Artikelbemerkung; }
            set { m_Artikelbemerkung = value; }
        }

        string m_Kundenartikel;

        public string Kundenartikel
        {
            get { return m_Kundenartikel; }
            set { m_Kundenartikel = value; }
        }

        string m_Positionsbemerkung;

        public string Positionsbemerkung
        {
            get { return m_Positionsbemerkung; }
            set { m_Positionsbemerkung = value; }
        }

        DateTime m_Termin;

        /// <summary>
        /// Filled by both imports from the row's LfzAb column. No export writes it, so editing
        /// Termin does not reach the row; LfzAb is exported from m_LfzAb.
        /// </summary>
        public DateTime Termin
        {
            get { return m_Termin; }
            set { m_Termin = value; }
        }

        string m_LfzKW;

        /// <summary>
        /// Sort orders the table's default view on this column. exportDataAllLfzKwUeberschreiben
        /// replaces it on the item before exporting.
        /// </summary>
        public string LfzKW
        {
            get { return m_LfzKW; }
            set { m_LfzKW = value; }
        }

        string m_LfzText;

        /// <summary>
        /// The getter and setter both map null to "", so readers never see null through the
        /// property. Import assigns through the property, which means a row value of DBNull, whose
        /// ToString is "", also ends up as "".
        /// </summary>
        public string LfzText
        {
            get
            {
                if (m_LfzText == null)
                    return "";
                return m_LfzText;
            }
            set
            {
                m_LfzText = value;
                if (m_LfzText == null) m_LfzText = "";
            }
        }

        /// <summary>
        /// Filled by both imports from TotalMenge, but the TotalMenge getter ignores it.
        /// </summary>
        int m_TotalMenge;

        public int TotalMenge
        {
            // This is computed from the size quantities on every read, so the setter and the
            // imported TotalMenge column never change what is returned. It sums ME01 to ME19.
            // Example: ME01=2, ME02=4 and AnzahlSortimente=3 give 18.
            get { return (m_ME01 + m_ME02 + m_ME03 + m_ME04 + m_ME05 + m_ME06 + m_ME07 + m_ME08 + m_ME09 + m_ME10 + m_ME11 + m_ME12 + m_ME13 + m_ME14 + m_ME15 + m_ME16 + m_ME17 + m_ME18 + m_ME19) * m_AnzahlSortimente; }
            // The stored field is kept only for import symmetry. Reads always recompute from ME01
            // to ME19.
            set { m_TotalMenge = value; }
        }

        /// <summary>
        /// The imported TotalWert column lands here. As with m_TotalMenge, the getter recomputes
        /// the value and never reads this field.
        /// </summary>
        decimal m_TotalWert;

        public decimal TotalWert
        {
            // The value is the per-size sum of quantity times size price, times the assortment
            // count, plus the summed quantities of sizes 01 to 19, times the assortment count,
            // times EKPreis. Example: ME01=2, PR01=10,
            // ME02=4, PR02=12, EKPreis=5 and AnzahlSortimente=3 give (20+48)*3 + (6*3)*5 = 204 +
            // 90 = 294.
            get { return ((System.Convert.ToDecimal(m_ME01) * m_PR01) + (System.Convert.ToDecimal(m_ME02) * m_PR02) + (System.Convert.ToDecimal(m_ME03) * m_PR03) + (System.Convert.ToDecimal(m_ME04) * m_PR04) + (System.Convert.ToDecimal(m_ME05) * m_PR05) + (System.Convert.ToDecimal(m_ME06) * m_PR06) + (System.Convert.ToDecimal(m_ME07) * m_PR07) + (System.Convert.ToDecimal(m_ME08) * m_PR08) + (System.Convert.ToDecimal(m_ME09) * m_PR09) + (System.Convert.ToDecimal(m_ME10) * m_PR10) + (System.Convert.ToDecimal(m_ME11) * m_PR11) + (System.Convert.ToDecimal(m_ME12) * m_PR12) + (System.Convert.ToDecimal(m_ME13) * m_PR13) + (System.Convert.ToDecimal(m_ME14) * m_PR14) + (System.Convert.ToDecimal(m_ME15) * m_PR15) + (System.Convert.ToDecimal(m_ME16) * m_PR16) + (System.Convert.ToDecimal(m_ME17) * m_PR17) + (System.Convert.ToDecimal(m_ME18) * m_PR18) + (System.Convert.ToDecimal(m_ME19) * m_PR19)) * System.Convert.ToDecimal(m_AnzahlSortimente) + ((System.Convert.ToDecimal(m_ME01) + System.Convert.ToDecimal(m_ME02) + System.Convert.ToDecimal(m_ME03) + System.Convert.ToDecimal(m_ME04) + System.Convert.ToDecimal(m_ME05) + System.Convert.ToDecimal(m_ME06) + System.Convert.ToDecimal(m_ME07) + System.Convert.ToDecimal(m_ME08) + System.Convert.ToDecimal(m_ME09) + System.Convert.ToDecimal(m_ME10) + System.Convert.ToDecimal(m_ME11) + System.Convert.ToDecimal(m_ME12) + System.Convert.ToDecimal(m_ME13) + System.Convert.ToDecimal(m_ME14) + System.Convert.ToDecimal(m_ME15) + System.Convert.ToDecimal(m_ME16) + System.Convert.ToDecimal(m_ME17) + System.Convert.ToDecimal(m_ME18) + System.Convert.ToDecimal(m_ME19)) * m_AnzahlSortimente) * (m_EKPreis) + System.Convert.ToDecimal(0); }
            // Stores the value only. The next read of TotalWert still recomputes it from the size
            // fields.
            set { m_TotalWert = value; }
        }

        string m_Waehrung;

        /// <summary>
        /// Set only from the constructor argument and not exported by any method here.
        /// </summary>
        public string Waehrung
        {
            get { return m_Waehrung; }
            set { m_Waehrung = value; }
        }

        string m_ImagePath;

        /// <summary>
        /// Both constructors set this to a fixed local folder. It is the only input to
        /// ImageFileName.
        /// </summary>
        public string ImagePath
        {
            get { return m_ImagePath; }
            set { m_ImagePath = value; }
        }
        /// <summary>
        /// Joins ImagePath with a fixed file name through Path.Combine, so the result does not
        /// depend on Bild1 or Bild2. If ImagePath was set to null, Path.Combine throws
        /// ArgumentNullException.
        /// </summary>
        public string ImageFileName
        {
            get { return Path.Combine(ImagePath, "comeleo.jpg"); }
        }

        bool m_Selected;

        /// <summary>
        /// Constructors set this to false; it is not imported or exported.
        /// </summary>
        public bool Selected
        {
            get { return m_Selected; }
            set { m_Selected = value; }
        }

        Rectangle m_ZeigeBild1Rect;

        /// <summary>
        /// The picture display state (two rectangles, two check flags, and offsets and lengths) is
        /// reset by the row constructors to Rectangle.Empty, false and 0. It is only stored on the
        /// item and never reaches a row.
        /// </summary>
        public Rectangle ZeigeBild1Rect
        {
            get { return m_ZeigeBild1Rect; }
            set { m_ZeigeBild1Rect = value; }
        }

        Rectangle m_ZeigeBild2Rect;

        public Rectangle ZeigeBild2Rect
        {
            get { return m_ZeigeBild2Rect; }
            set { m_ZeigeBild2Rect = value; }
        }

        bool m_ZeigeBild1Checked;

        public bool ZeigeBild1Checked
        {
            get { return m_ZeigeBild1Checked; }
            set { m_ZeigeBild1Checked = value; }
        }

        bool m_ZeigeBild2Checked;

        public bool ZeigeBild2Checked
        {
            get { return m_ZeigeBild2Checked; }
            set { m_ZeigeBild2Checked = value; }
        }

        long m_ZeigeBild1Ofs;

        public long ZeigeBild1Ofs
        {
            get { return m_ZeigeBild1Ofs; }
            set { m_ZeigeBild1Ofs = value; }
        }

        long m_ZeigeBild1Length;

        public long ZeigeBild1Length
        {
            get { return m_ZeigeBild1Length; }
            set { m_ZeigeBild1Length = value; }
        }

        long m_ZeigeBild2Ofs;

        public long ZeigeBild2Ofs
        {
            get { return m_ZeigeBild2Ofs; }
            set { m_ZeigeBild2Ofs = value; }
        }

        long m_ZeigeBild2Length;

        public long ZeigeBild2Length
        {
            get { return m_ZeigeBild2Length; }
            set { m_ZeigeBild2Length = value; }
        }
        // --------------------------------------------------------
        // Grössenabrafen
        // --------------------------------------------------------
        string m_GR01;               // Zusatzbezeichnung für Grössenabrafungszeile01

        /// <summary>
        /// GR labels are imported with ToString. exportData2 and the full-row methods write them
        /// back, but exportData1 does not, so a Save or Sort leaves the row's labels as they were.
        /// </summary>
        public string GR01
        {
            get { return m_GR01; }
            set { m_GR01 = value; }
        }

        /// <summary>
        /// Quantity of size 1, changed by Increase and Decrease with gr 1 and doubled or halved
        /// when gr is -1. It feeds TotalMenge and TotalWert.
        /// </summary>
        Int32 m_ME01;            // Grössenabrafungszeile01
        public Int32 ME01
        {
            get { return m_ME01; }
            set { m_ME01 = value; }
        }

        /// <summary>
        /// Price of size 1, multiplied by ME01 in TotalWert. ExportDataAllWithoutRabattRecalculate
        /// ignores this field and writes 0 or the EK01 value from the price list instead.
        /// </summary>
        decimal m_PR01;          // Grössenabrafungszeile01, particulary Price
        public decimal PR01
        {
            get { return m_PR01; }
            set { m_PR01 = value; }
        }

        /// <summary>
        /// Upper limit for ME01 when CheckQty and the VerfuegbarkeitsCheckErzwingen setting are
        /// both true. Constructors set it to 0 and no import fills it, so with the check active
        /// every increase of size 1 is undone until the caller assigns a limit.
        /// </summary>
        Int32 m_QTY01;  // Grössenabrafungszeile01
        public Int32 QTY01
        {
            get { return m_QTY01; }
            set { m_QTY01 = value; }
        }

        string m_GR02;               // Zusatzbezeichnung für Grössenabrafungszeile02

        public string GR02
        {
            get { return m_GR02; }
            set { m_GR02 = value; }
        }

        /// <summary>
        /// Quantity of size 2. Increase and Decrease change it for gr 2, and halving includes it.
        /// </summary>
        Int32 m_ME02;            // Grössenabrafungszeile02
        public Int32 ME02
        {
            get { return m_ME02; }
            set { m_ME02 = value; }
        }

        decimal m_PR02;          // Grössenabrafungszeile02, particulary Price
        public decimal PR02
        {
            get { return m_PR02; }
            set { m_PR02 = value; }
        }

        /// <summary>
        /// Limit for ME02 under the same availability check. It starts at 0.
        /// </summary>
        Int32 m_QTY02;  // Grössenabrafungszeile02
        public Int32 QTY02
        {
            get { return m_QTY02; }
            set { m_QTY02 = value; }
        }

        string m_GR03;               // Zusatzbezeichnung für Grössenabrafungszeile03

        public string GR03
        {
            get { return m_GR03; }
            set { m_GR03 = value; }
        }

        /// <summary>
        /// Quantity of size 3, changed for gr 3 and part of halving.
        /// </summary>
        Int32 m_ME03;            // Grössenabrafungszeile03
        public Int32 ME03
        {
            get { return m_ME03; }
            set { m_ME03 = value; }
        }

        decimal m_PR03;          // Grössenabrafungszeile03, particulary Price
        public decimal PR03
        {
            get { return m_PR03; }
            set { m_PR03 = value; }
        }

        Int32 m_QTY03;  // Grössenabrafungszeile03
        public Int32 QTY03
        {
            get { return m_QTY03; }
            set { m_QTY03 = value; }
        }

        string m_GR04;               // Zusatzbezeichnung für Grössenabrafungszeile04

        public string GR04
        {
            get { return m_GR04; }
            set { m_GR04 = value; }
        }

        /// <summary>
        /// Quantity of size 4, changed for gr 4 and part of halving.
        /// </summary>
        Int32 m_ME04;            // Grössenabrafungszeile04
        public Int32 ME04
        {
            get { return m_ME04; }
            set { m_ME04 = value; }
        }

        decimal m_PR04;          // Grössenabrafungszeile04, particulary Price
        public decimal PR04
        {
            get { return m_PR04; }
            set { m_PR04 = value; }
        }

        Int32 m_QTY04;  // Grössenabrafungszeile04
        public Int32 QTY04
        {
            get { return m_QTY04; }
            set { m_QTY04 = value; }
        }

        string m_GR05;               // Zusatzbezeichnung für Grössenabrafungszeile05

        public string GR05
        {
            get { return m_GR05; }
            set { m_GR05 = value; }
        }

        /// <summary>
        /// Quantity of size 5, changed for gr 5 and part of halving.
        /// </summary>
        Int32 m_ME05;            // Grössenabrafungszeile05
        public Int32 ME05
        {
            get { return m_ME05; }
            set { m_ME05 = value; }
        }

        decimal m_PR05;          // Grössenabrafungszeile05, particulary Price
        public decimal PR05
        {
            get { return m_PR05; }
            set { m_PR05 = value; }
        }

        Int32 m_QTY05;  // Grössenabrafungszeile05 
        public Int32 QTY05
        {
            get { return m_QTY05; }
            set { m_QTY05 = value; }
        }

        string m_GR06;               // Zusatzbezeichnung für Grössenabrafungszeile06

        public string GR06
        {
            get { return m_GR06; }
            set { m_GR06 = value; }
        }

        /// <summary>
        /// Quantity of size 6, changed for gr 6 and part of halving.
        /// </summary>
        Int32 m_ME06;            // Grössenabrafungszeile06
        public Int32 ME06
        {
            get { return m_ME06; }
            set { m_ME06 = value; }
        }

        decimal m_PR06;          // Grössenabrafungszeile06, particulary Price
        public decimal PR06
        {
            get { return m_PR06; }
            set { m_PR06 = value; }
        }

        Int32 m_QTY06;  // Grössenabrafungszeile06
        public Int32 QTY06
        {
            get { return m_QTY06; }
            set { m_QTY06 = value; }
        }

        string m_GR07;               // Zusatzbezeichnung für Grössenabrafungszeile07

        public string GR07
        {
            get { return m_GR07; }
            set { m_GR07 = value; }
        }

        /// <summary>
        /// Quantity of size 7, changed for gr 7 and part of halving.
        /// </summary>
        Int32 m_ME07;            // Grössenabrafungszeile07
        public Int32 ME07
        {
            get { return m_ME07; }
            set { m_ME07 = value; }
        }

        decimal m_PR07;          // Grössenabrafungszeile07, particulary Price
        public decimal PR07
        {
            get { return m_PR07; }
            set { m_PR07 = value; }
        }

        Int32 m_QTY07;  // Grössenabrafungszeile07 
        public Int32 QTY07
        {
            get { return m_QTY07; }
            set { m_QTY07 = value; }
        }

        string m_GR08;               // Zusatzbezeichnung für Grössenabrafungszeile08

        public string GR08
        {
            get { return m_GR08; }
            set { m_GR08 = value; }
        }

        /// <summary>
        /// Quantity of size 8, changed for gr 8 and part of halving.
        /// </summary>
        Int32 m_ME08;            // Grössenabrafungszeile08
        public Int32 ME08
        {
            get { return m_ME08; }
            set { m_ME08 = value; }
        }

        decimal m_PR08;          // Grössenabrafungszeile08, particulary Price
        public decimal PR08
        {
            get { return m_PR08; }
            set { m_PR08 = value; }
        }

        Int32 m_QTY08;  // Grössenabrafungszeile08
        public Int32 QTY08
        {
            get { return m_QTY08; }
            set { m_QTY08 = value; }
        }

        string m_GR09;               // Zusatzbezeichnung für Grössenabrafungszeile09

        public string GR09
        {
            get { return m_GR09; }
            set { m_GR09 = value; }
        }

        /// <summary>
        /// Quantity of size 9, changed for gr 9 and part of halving.
        /// </summary>
        Int32 m_ME09;            // Grössenabrafungszeile09
        public Int32 ME09
        {
            get { return m_ME09; }
            set { m_ME09 = value; }
        }

        decimal m_PR09;          // Grössenabrafungszeile09, particulary Price
        public decimal PR09
        {
            get { return m_PR09; }
            set { m_PR09 = value; }
        }

        Int32 m_QTY09;  // Grössenabrafungszeile09
        public Int32 QTY09
        {
            get { return m_QTY09; }
            set { m_QTY09 = value; }
        }

        string m_GR10;               // Zusatzbezeichnung für Grössenabrafungszeile10

        public string GR10
        {
            get { return m_GR10; }
            set { m_GR10 = value; }
        }

        /// <summary>
        /// Quantity of size 10. From here on, size gr also picks column gr of the first
        /// Verkaufseinheiten row in Increase, so that table needs at least gr+1 columns.
        /// </summary>
        Int32 m_ME10;            // Grössenabrafungszeile10
        public Int32 ME10
        {
            get { return m_ME10; }
            set { m_ME10 = value; }
        }

        decimal m_PR10;          // Grössenabrafungszeile10, particulary Price
        public decimal PR10
        {
            get { return m_PR10; }
            set { m_PR10 = value; }
        }

        Int32 m_QTY10;  // Grössenabrafungszeile10
        public Int32 QTY10
        {
            get { return m_QTY10; }
            set { m_QTY10 = value; }
        }

        string m_GR11;               // Zusatzbezeichnung für Grössenabrafungszeile11

        public string GR11
        {
            get { return m_GR11; }
            set { m_GR11 = value; }
        }

        /// <summary>
        /// Quantity of size 11, changed for gr 11 and part of halving.
        /// </summary>
        Int32 m_ME11;            // Grössenabrafungszeile11
        public Int32 ME11
        {
            get { return m_ME11; }
            set { m_ME11 = value; }
        }

        decimal m_PR11;          // Grössenabrafungszeile11, particulary Price
        public decimal PR11
        {
            get { return m_PR11; }
            set { m_PR11 = value; }
        }

        Int32 m_QTY11;  // Grössenabrafungszeile11
        public Int32 QTY11
        {
            get { return m_QTY11; }
            set { m_QTY11 = value; }
        }

        string m_GR12;               // Zusatzbezeichnung für Grössenabrafungszeile12

        public string GR12
        {
            get { return m_GR12; }
            set { m_GR12 = value; }
        }

        /// <summary>
        /// Quantity of size 12, changed for gr 12 and part of halving.
        /// </summary>
        Int32 m_ME12;            // Grössenabrafungszeile12
        public Int32 ME12
        {
            get { return m_ME12; }
            set { m_ME12 = value; }
        }

        decimal m_PR12;          // Grössenabrafungszeile12, particulary Price
        public decimal PR12
        {
            get { return m_PR12; }
            set { m_PR12 = value; }
        }

        Int32 m_QTY12;  // Grössenabrafungszeile12
        public Int32 QTY12
        {
            get { return m_QTY12; }
            set { m_QTY12 = value; }
        }

        string m_GR13;               // Zusatzbezeichnung für Grössenabrafungszeile13

        public string GR13
        {
            get { return m_GR13; }
            set { m_GR13 = value; }
        }

        /// <summary>
        /// Quantity of size 13, changed for gr 13 and part of halving.
        /// </summary>
        Int32 m_ME13;            // Grössenabrafungszeile13
        public Int32 ME13
        {
            get { return m_ME13; }
            set { m_ME13 = value; }
        }

        decimal m_PR13;          // Grössenabrafungszeile13, particulary Price
        public decimal PR13
        {
            get { return m_PR13; }
            set { m_PR13 = value; }
        }

        Int32 m_QTY13;  // Grössenabrafungszeile13
        public Int32 QTY13
        {
            get { return m_QTY13; }
            set { m_QTY13 = value; }
        }

        string m_GR14;               // Zusatzbezeichnung für Grössenabrafungszeile14

        public string GR14
        {
            get { return m_GR14; }
            set { m_GR14 = value; }
        }

        /// <summary>
        /// Quantity of size 14, changed for gr 14 and part of halving.
        /// </summary>
        Int32 m_ME14;            // Grössenabrafungszeile14
        public Int32 ME14
        {
            get { return m_ME14; }
            set { m_ME14 = value; }
        }

        decimal m_PR14;          // Grössenabrafungszeile14, particulary Price
        public decimal PR14
        {
            get { return m_PR14; }
            set { m_PR14 = value; }
        }

        Int32 m_QTY14;  // Grössenabrafungszeile14
        public Int32 QTY14
        {
            get { return m_QTY14; }
            set { m_QTY14 = value; }
        }

        string m_GR15;               // Zusatzbezeichnung für Grössenabrafungszeile15

        public string GR15
        {
            get { return m_GR15; }
            set { m_GR15 = value; }
        }

        /// <summary>
        /// Quantity of size 15, changed for gr 15 and part of halving.
        /// </summary>
        Int32 m_ME15;            // Grössenabrafungszeile15
        public Int32 ME15
        {
            get { return m_ME15; }
            set { m_ME15 = value; }
        }

        decimal m_PR15;          // Grössenabrafungszeile15, particulary Price
        public decimal PR15
        {
            get { return m_PR15; }
            set { m_PR15 = value; }
        }

        Int32 m_QTY15;  // Grössenabrafungszeile15
        public Int32 QTY15
        {
            get { return m_QTY15; }
            set { m_QTY15 = value; }
        }

        string m_GR16;               // Zusatzbezeichnung für Grössenabrafungszeile16

        public string GR16
        {
            get { return m_GR16; }
            set { m_GR16 = value; }
        }

        /// <summary>
        /// Quantity of size 16, changed for gr 16 and part of halving.
        /// </summary>
        Int32 m_ME16;            // Grössenabrafungszeile16
        public Int32 ME16
        {
            get { return m_ME16; }
            set { m_ME16 = value; }
        }

        decimal m_PR16;          // Grössenabrafungszeile16, particulary Price
        public decimal PR16
        {
            get { return m_PR16; }
            set { m_PR16 = value; }
        }

        Int32 m_QTY16;  // Grössenabrafungszeile16
        public Int32 QTY16
        {
            get { return m_QTY16; }
            set { m_QTY16 = value; }
        }

        string m_GR17;               // Zusatzbezeichnung für Grössenabrafungszeile17

        public string GR17
        {
            get { return m_GR17; }
            set { m_GR17 = value; }
        }

        /// <summary>
        /// Quantity of size 17, changed for gr 17 and part of halving.
        /// </summary>
        Int32 m_ME17;            // Grössenabrafungszeile17
        public Int32 ME17
        {
            get { return m_ME17; }
            set { m_ME17 = value; }
        }

        decimal m_PR17;          // Grössenabrafungszeile17, particulary Price
        public decimal PR17
        {
            get { return m_PR17; }
            set { m_PR17 = value; }
        }

        Int32 m_QTY17;  // Grössenabrafungszeile17
        public Int32 QTY17
        {
            get { return m_QTY17; }
            set { m_QTY17 = value; }
        }

        string m_GR18;               // Zusatzbezeichnung für Grössenabrafungszeile18

        public string GR18
        {
            get { return m_GR18; }
            set { m_GR18 = value; }
        }

        /// <summary>
        /// Quantity of size 18, the last size that Halfable tests and that the gr -1 branch of
        /// Increase doubles or halves.
        /// </summary>
        Int32 m_ME18;            // Grössenabrafungszeile18
        public Int32 ME18
        {
            get { return m_ME18; }
            set { m_ME18 = value; }
        }

        decimal m_PR18;          // Grössenabrafungszeile18, particulary Price
        public decimal PR18
        {
            get { return m_PR18; }
            set { m_PR18 = value; }
        }

        Int32 m_QTY18;  // Grössenabrafungszeile18 
        public Int32 QTY18
        {
            get { return m_QTY18; }
            set { m_QTY18 = value; }
        }

        string m_GR19;               // Zusatzbezeichnung für Grössenabrafungszeile19

        public string GR19
        {
            get { return m_GR19; }
            set { m_GR19 = value; }
        }

        /// <summary>
        /// Quantity of size 19. It counts in TotalMenge and TotalWert and changes with gr 19, but
        /// Halfable does not test it and the gr -1 branch leaves it unchanged.
        /// </summary>
        Int32 m_ME19;            // Grössenabrafungszeile19
        public Int32 ME19
        {
            get { return m_ME19; }
            set { m_ME19 = value; }
        }

        decimal m_PR19;          // Grössenabrafungszeile19, particulary Price
        public decimal PR19
        {
            get { return m_PR19; }
            set { m_PR19 = value; }
        }

        /// <summary>
        /// Limit for ME19 under the availability check, read only by Increase case 19.
        /// </summary>
        Int32 m_QTY19;  // Grössenabrafungszeile19 
        public Int32 QTY19
        {
            get { return m_QTY19; }
            set { m_QTY19 = value; }
        }

        /// <summary>
        /// The per-item switch for availability limits. Increase enforces the QTY and SortimentQTY
        /// limits only when this flag and the VerfuegbarkeitsCheckErzwingen program setting are
        /// both true.
        /// </summary>
        bool m_CheckQty = false;

        public bool CheckQty
        {
            get { return m_CheckQty; }
            set { m_CheckQty = value; }
        }
        /// <summary>
        /// Limit for AnzahlSortimente when the availability check is active. Constructors set it to
        /// 0, so an active check refuses every gr 0 increase until it is assigned.
        /// </summary>
        int m_SortimentQTY = 0;

        public int SortimentQTY
        {
            get { return m_SortimentQTY; }
            set { m_SortimentQTY = value; }
        }

        // Positionsrabatt

        Rabatt m_Rabatt1 = null;

        /// <summary>
        /// The first of five position discount slots. importData fills a slot only when its Type,
        /// Text and Value columns are all present. importDataSuchmaske clears all five, and
        /// ExportDataPositionsWithoutRabattRecalculate replaces them from the customer's discount
        /// list.
        /// </summary>
        public Rabatt Rabatt1
        {
            get { return m_Rabatt1; }
            set { m_Rabatt1 = value; }
        }
        Rabatt m_Rabatt2 = null;

        public Rabatt Rabatt2
        {
            get { return m_Rabatt2; }
            set { m_Rabatt2 = value; }
        }
        Rabatt m_Rabatt3 = null;

        public Rabatt Rabatt3
        {
            get { return m_Rabatt3; }
            set { m_Rabatt3 = value; }
        }
        Rabatt m_Rabatt4 = null;

        public Rabatt Rabatt4
        {
            get { return m_Rabatt4; }
            set { m_Rabatt4 = value; }
        }
        Rabatt m_Rabatt5 = null;

        public Rabatt Rabatt5
        {
            get { return m_Rabatt5; }
            set { m_Rabatt5 = value; }
        }
        /// <summary>
        /// Cached percentage. Assigning Rabatt1 to Rabatt5 does not update it; only
        /// berechneGesamtPositionsrabattInProzent does.
        /// </summary>
        decimal m_GesamtRabattInProzent = 0;

        /// <summary>
        /// Returns the cached percentage as it stood after the last recalculation, or 0 if none ran
        /// yet.
        /// </summary>
        public decimal GesamtPositionsrabattInProzent
        {
            get
            {
                return m_GesamtRabattInProzent;
            }
        }

        /// <summary>
        /// Applies the cached percentage to the recomputed TotalWert. Example: TotalWert 294 and 10
        /// percent give 294 * 0.9 = 264.6. A percentage above 100 makes the result negative.
        /// </summary>
        public decimal TotalWertMitPositionsrabatt
        {
            get
            {
                return this.TotalWert * (1 - (GesamtPositionsrabattInProzent / 100));
            }
        }

        /// <summary>
        /// Rebuilds the cached percentage from scratch according to the global discount mode.
        /// importData and ExportDataPositionsWithoutRabattRecalculate call it once the slots are
        /// set, and any other change to the slots needs another call.
        /// </summary>
        public void berechneGesamtPositionsrabattInProzent()
        {
            m_GesamtRabattInProzent = 0;

            switch (Global.strKopfRabattLogik)
            {
                // With no mode or mode "0" the percentage stays 0, even if slots are filled.
                case null:
                case "0":
                    break;
                // Header mode uses only the global header discount; the five position slots are
                // ignored.
                case "KR":
                    m_GesamtRabattInProzent += Global.decKopfRabatt;
                    break;
                // Position mode adds the Value of every non-null slot. Example: slots of 5 and 3
                // with the rest null give 8 percent. Empty slots add nothing.
                case "PR":
                    if (Rabatt1 != null)
                        m_GesamtRabattInProzent += Rabatt1.Value;
                    if (Rabatt2 != null)
                        m_GesamtRabattInProzent += Rabatt2.Value;
                    if (Rabatt3 != null)
                        m_GesamtRabattInProzent += Rabatt3.Value;
                    if (Rabatt4 != null)
                        m_GesamtRabattInProzent += Rabatt4.Value;
                    if (Rabatt5 != null)
                        m_GesamtRabattInProzent += Rabatt5.Value;

                    bool kopfrabattAdditiv = (bool)Orders.GetSettingString("OrderHeaderDiscountAdditional", WinComeleo.Properties.Settings.Default.OrderHeaderDiscountAdditional);
                    break;
                // Any other mode string leaves the percentage at 0.
                default:
                    break;
            }
        }
        /// <summary>
        /// True when Sortiment begins with the exact prefix that halving adds. With Sortiment null
        /// this throws NullReferenceException.
        /// </summary>
        public bool Halfed
        {
            get
            {
                if (m_Sortiment.StartsWith("1/2 of "))
                {
                    return true;
                }
                return false;
            }
        }

        /// <summary>
        /// Answers whether gr -1 may be applied. An already halved item can always be restored.
        /// Otherwise every quantity from ME01 to ME18 must be even. Example: ME01=4, ME02=3 gives
        /// false.
        /// </summary>
        public bool Halfable
        {
            get
            {
                // If I is halfable I can also Deable !
                if (Halfed) return true;

                // Each odd quantity ends the check at once. Zero counts as even, so an empty
                // matrix is halvable.
                if (m_ME01 % 2 != 0) return false;
                if (m_ME02 % 2 != 0) return false;
                if (m_ME03 % 2 != 0) return false;
                if (m_ME04 % 2 != 0) return false;
                if (m_ME05 % 2 != 0) return false;
                if (m_ME06 % 2 != 0) return false;
                if (m_ME07 % 2 != 0) return false;
                if (m_ME08 % 2 != 0) return false;
                if (m_ME09 % 2 != 0) return false;
                if (m_ME10 % 2 != 0) return false;
                if (m_ME11 % 2 != 0) return false;
                if (m_ME12 % 2 != 0) return false;
                if (m_ME13 % 2 != 0) return false;
                if (m_ME14 % 2 != 0) return false;
                if (m_ME15 % 2 != 0) return false;
                if (m_ME16 % 2 != 0) return false;
                if (m_ME17 % 2 != 0) return false;
                if (m_ME18 % 2 != 0) return false;
                return true;
            }
        }

        #endregion Properties

        /// <summary>
        /// Leaves every field except the image path at its default: strings null, numbers 0 and
        /// dates DateTime.MinValue. Sortiment is null here, so Halfed must not be read until it is
        /// assigned.
        /// </summary>
        public ArtikelsListItem()
        {
            m_ImagePath = "C:\\Sources2006\\COMELEO_PC\\WinComeleo\\WinComeleo\\Images2";
        }

        /// <summary>
        /// Comeleo (with WinComeleo Order Processing) Artikel Positionen Row (DataRow)
        /// Class Constructor to initialize the new ArtikelItem and import the
        /// data with the DataRow.
        /// </summary>
        /// <param name="r"></param>
        public ArtikelsListItem(DataRow r, bool _OnlineVerfuegbar, DateTime _LfzAB, DateTime _LfzBis, DateTime _TerminAb, string _Waehrung)
        {
            // Takes the delivery range, reference date, currency and online flag from the caller
            // rather than the row. importData then fills the rest, and it overwrites none of these
            // fields.
            m_OnlineVerfuegbar = _OnlineVerfuegbar;
            m_LfzAb = _LfzAB;
            m_LfzBis = _LfzBis;
            m_TerminAb = _TerminAb;
            m_Waehrung = _Waehrung;
            m_Bild3 = "";
            m_Bild1Pfad = "";
            m_Bild2Pfad = "";
            m_ImagePath = "C:\\Sources2006\\COMELEO_PC\\WinComeleo\\WinComeleo\\Images2";
            m_Selected = false;
            m_ZeigeBild1Checked = false;
            m_ZeigeBild2Checked = false;
            m_ZeigeBild1Rect = Rectangle.Empty;
            m_ZeigeBild2Rect = Rectangle.Empty;
            m_ZeigeBild1Ofs = 0;
            m_ZeigeBild1Length = 0;
            m_ZeigeBild2Ofs = 0;
            m_ZeigeBild2Length = 0;
            // Availability limits start at 0 and no import sets them, so they have to be assigned
            // before CheckQty is switched on.
            m_QTY01 = 0;
            m_QTY02 = 0;
            m_QTY03 = 0;
            m_QTY04 = 0;
            m_QTY05 = 0;
            m_QTY06 = 0;
            m_QTY07 = 0;
            m_QTY08 = 0;
            m_QTY09 = 0;
            m_QTY10 = 0;
            m_QTY11 = 0;
            m_QTY12 = 0;
            m_QTY13 = 0;
            m_QTY14 = 0;
            m_QTY15 = 0;
            m_QTY16 = 0;
            m_QTY17 = 0;
            m_QTY18 = 0;
            m_QTY19 = 0;
            m_SortimentQTY = 0;
            // Imports the row, fills the discount slots and computes the cached discount
            // percentage. A missing column or a DBNull in a numeric or date column throws, and the
            // item is then left half filled.
            importData(r);
        }
        /// <summary>
        /// Comeleo (nur WinComeleo Suchmaske) Artikel Positionen Row (DataRow)
        /// Class Constructor to initialize the new ArtikelItem and import the
        /// data with the DataRow.
        /// </summary>
        /// <param name="r"></param>
        public ArtikelsListItem(DataRow r, bool _OnlineVerfuegbar, DateTime _LfzAB, DateTime _LfzBis, DateTime _TerminAb, string _Waehrung, Boolean _SuchmaskeFlag)
        {
            // Same set-up as the other row constructor, but imports through importDataSuchmaske.
            // The flag is not read; it only selects this overload.
            m_OnlineVerfuegbar = _OnlineVerfuegbar;
            m_LfzAb = _LfzAB;
            m_LfzBis = _LfzBis;
            m_TerminAb = _TerminAb;
            m_Waehrung = _Waehrung;
            m_Bild3 = "";
            m_Bild1Pfad = "";
            m_Bild2Pfad = "";
            m_ImagePath = "C:\\Sources2006\\COMELEO_PC\\WinComeleo\\WinComeleo\\Images2";
            m_Selected = false;
            m_ZeigeBild1Checked = false;
            m_ZeigeBild2Checked = false;
            m_ZeigeBild1Rect = Rectangle.Empty;
            m_ZeigeBild2Rect = Rectangle.Empty;
            m_ZeigeBild1Ofs = 0;
            m_ZeigeBild1Length = 0;
            m_ZeigeBild2Ofs = 0;
            m_ZeigeBild2Length = 0;
            m_QTY01 = 0;
            m_QTY02 = 0;
            m_QTY03 = 0;
            m_QTY04 = 0;
            m_QTY05 = 0;
            m_QTY06 = 0;
            m_QTY07 = 0;
            m_QTY08 = 0;
            m_QTY09 = 0;
            m_QTY10 = 0;
            m_QTY11 = 0;
            m_QTY12 = 0;
            m_QTY13 = 0;
            m_QTY14 = 0;
            m_QTY15 = 0;
            m_QTY16 = 0;
            m_QTY17 = 0;
            m_QTY18 = 0;
            m_QTY19 = 0;
            m_SortimentQTY = 0;
            // This path reads no discount columns and leaves the cached percentage at 0.
            importDataSuchmaske(r);
        }

        /// <summary>
        /// Importing all the data of the DataRow. Defining the internal structur and
        /// FieldNames of this DataRow. Later if you want to change this you have to change
        /// the deklaration of yours Database Schema and here too.
        /// </summary>
        /// <param name="r"></param>
        public void importDataSuchmaske(DataRow r)
        {
            // Reads the search-mask row layout, which names the picture columns Bild1 and Bild2.
            // Convert.ToInt32, ToDecimal and ToDateTime throw on DBNull, while ToString turns
            // DBNull into "", so every numeric and date column must hold a value.
            m_AuftragspositionID = System.Convert.ToInt32(r["AuftragspositionID"]);
            m_Artikel = r["Artikel"].ToString();
            m_Artikelgruppe = r["Artikelgruppe"].ToString();
            m_Bezeichnung1 = r["Bezeichnung1"].ToString();
            m_Bezeichnung2 = r["Bezeichnung2"].ToString();
            m_Bezeichnung3 = r["Bezeichnung3"].ToString();
            m_Bezeichnung4 = r["Bezeichnung4"].ToString();
            m_Farbnummer = System.Convert.ToInt32(r["Farbnummer"]);
            m_Farbe = r["Farbe"].ToString();
            m_Einheit = r["Einheit"].ToString();
            m_Bild1 = r["Bild1"].ToString();
            m_Bild2 = r["Bild2"].ToString();
            m_EKPreis = System.Convert.ToDecimal(r["EKPreis"]);
            m_VKPreis = System.Convert.ToDecimal(r["VKPreis"]);
            m_Artikelbemerkung = r["Artikelbemerkung"].ToString();
            m_Kundenartikel = r["Kundenartikel"].ToString();
            m_Positionsbemerkung = r["Positionsbemerkung"].ToString();
            // The row's LfzAb goes into Termin; m_LfzAb keeps the constructor value.
            m_Termin = Convert.ToDateTime(r["LfzAb"]);
            m_LfzKW = r["LfzKW"].ToString();
            // Assigned through the property so that null becomes "".
            LfzText = r["LfzText"].ToString();
            // Both totals are stored but never read back, because their getters recompute from the
            // size fields.
            m_TotalMenge = System.Convert.ToInt32(r["TotalMenge"]);
            m_TotalWert = System.Convert.ToDecimal(r["TotalWert"]);
            m_GR01 = r["GR01"].ToString();
            m_GR02 = r["GR02"].ToString();
            m_GR03 = r["GR03"].ToString();
            m_GR04 = r["GR04"].ToString();
            m_GR05 = r["GR05"].ToString();
            m_GR06 = r["GR06"].ToString();
            m_GR07 = r["GR07"].ToString();
            m_GR08 = r["GR08"].ToString();
            m_GR09 = r["GR09"].ToString();
            m_GR10 = r["GR10"].ToString();
            m_GR11 = r["GR11"].ToString();
            m_GR12 = r["GR12"].ToString();
            m_GR13 = r["GR13"].ToString();
            m_GR14 = r["GR14"].ToString();
            m_GR15 = r["GR15"].ToString();
            m_GR16 = r["GR16"].ToString();
            m_GR17 = r["GR17"].ToString();
            m_GR18 = r["GR18"].ToString();
            m_GR19 = r["GR19"].ToString();
            m_ME01 = System.Convert.ToInt32(r["ME01"]);
            m_ME02 = System.Convert.ToInt32(r["ME02"]);
            m_ME03 = System.Convert.ToInt32(r["ME03"]);
            m_ME04 = System.Convert.ToInt32(r["ME04"]);
            m_ME05 = System.Convert.ToInt32(r["ME05"]);
            m_ME06 = System.Convert.ToInt32(r["ME06"]);
            m_ME07 = System.Convert.ToInt32(r["ME07"]);
            m_ME08 = System.Convert.ToInt32(r["ME08"]);
            m_ME09 = System.Convert.ToInt32(r["ME09"]);
            m_ME10 = System.Convert.ToInt32(r["ME10"]);
            m_ME11 = System.Convert.ToInt32(r["ME11"]);
            m_ME12 = System.Convert.ToInt32(r["ME12"]);
            m_ME13 = System.Convert.ToInt32(r["ME13"]);
            m_ME14 = System.Convert.ToInt32(r["ME14"]);
            m_ME15 = System.Convert.ToInt32(r["ME15"]);
            m_ME16 = System.Convert.ToInt32(r["ME16"]);
            m_ME17 = System.Convert.ToInt32(r["ME17"]);
            m_ME18 = System.Convert.ToInt32(r["ME18"]);
            m_ME19 = System.Convert.ToInt32(r["ME19"]);
            m_PR01 = System.Convert.ToDecimal(r["PR01"]);
            m_PR02 = System.Convert.ToDecimal(r["PR02"]);
            m_PR03 = System.Convert.ToDecimal(r["PR03"]);
            m_PR04 = System.Convert.ToDecimal(r["PR04"]);
            m_PR05 = System.Convert.ToDecimal(r["PR05"]);
            m_PR06 = System.Convert.ToDecimal(r["PR06"]);
            m_PR07 = System.Convert.ToDecimal(r["PR07"]);
            m_PR08 = System.Convert.ToDecimal(r["PR08"]);
            m_PR09 = System.Convert.ToDecimal(r["PR09"]);
            m_PR10 = System.Convert.ToDecimal(r["PR10"]);
            m_PR11 = System.Convert.ToDecimal(r["PR11"]);
            m_PR12 = System.Convert.ToDecimal(r["PR12"]);
            m_PR13 = System.Convert.ToDecimal(r["PR13"]);
            m_PR14 = System.Convert.ToDecimal(r["PR14"]);
            m_PR15 = System.Convert.ToDecimal(r["PR15"]);
            m_PR16 = System.Convert.ToDecimal(r["PR16"]);
            m_PR17 = System.Convert.ToDecimal(r["PR17"]);
            m_PR18 = System.Convert.ToDecimal(r["PR18"]);
            m_PR19 = System.Convert.ToDecimal(r["PR19"]);
            // Import keeps Sortiment as given, including any "1/2 of " prefix, so a stored halved
            // position is recognised as halved again.
            m_Sortiment = r["Sortiment"].ToString();
            m_AnzahlSortimente = System.Convert.ToInt32(r["AnzahlSortimente"]);
            m_Verkaufseinheit = System.Convert.ToInt32(r["Verkaufseinheit"]);

            // Clears the slots without recomputing the cached percentage, so it keeps its previous
            // value. For a freshly constructed item that value is 0.
            m_Rabatt1 = null;
            m_Rabatt2 = null;
            m_Rabatt3 = null;
            m_Rabatt4 = null;
            m_Rabatt5 = null;
        }

        // --------------------------------------------------------
        // Import Datahandling
        // --------------------------------------------------------
        /// <summary>
        /// Imports the order position row including its position discounts.
        /// </summary>
        /// <param name="r"></param>
        public void importData(DataRow r)
        {
            // --------------------------------------------------------
            // Auftragsdaten
            // --------------------------------------------------------
            m_AuftragspositionID = System.Convert.ToInt32(r["AuftragspositionID"]);
            // Same fields as importDataSuchmaske, except that the pictures come from the columns
            // Bild and Bild02, which match what the export methods write.
            m_Artikel = r["Artikel"].ToString();
            m_Artikelgruppe = r["Artikelgruppe"].ToString();
            m_Bezeichnung1 = r["Bezeichnung1"].ToString();
            m_Bezeichnung2 = r["Bezeichnung2"].ToString();
            m_Bezeichnung3 = r["Bezeichnung3"].ToString();
            m_Bezeichnung4 = r["Bezeichnung4"].ToString();
            m_Farbnummer = System.Convert.ToInt32(r["Farbnummer"]);
            m_Farbe = r["Farbe"].ToString();
            m_Einheit = r["Einheit"].ToString();
            // Column name differs from the search layout; see importDataSuchmaske.
            m_Bild1 = r["Bild"].ToString();
            m_Bild2 = r["Bild02"].ToString();
            m_EKPreis = System.Convert.ToDecimal(r["EKPreis"]);
            m_VKPreis = System.Convert.ToDecimal(r["VKPreis"]);
            m_Artikelbemerkung = r["Artikelbemerkung"].ToString();
            m_Kundenartikel = r["Kundenartikel"].ToString();
            m_Positionsbemerkung = r["Positionsbemerkung"].ToString();
            m_Termin = Convert.ToDateTime(r["LfzAb"]);
            m_LfzKW = r["LfzKW"].ToString();
            LfzText = r["LfzText"].ToString();
            m_TotalMenge = System.Convert.ToInt32(r["TotalMenge"]);
            m_TotalWert = System.Convert.ToDecimal(r["TotalWert"]);
            m_GR01 = r["GR01"].ToString();
            m_GR02 = r["GR02"].ToString();
            m_GR03 = r["GR03"].ToString();
            m_GR04 = r["GR04"].ToString();
            m_GR05 = r["GR05"].ToString();
            m_GR06 = r["GR06"].ToString();
            m_GR07 = r["GR07"].ToString();
            m_GR08 = r["GR08"].ToString();
            m_GR09 = r["GR09"].ToString();
            m_GR10 = r["GR10"].ToString();
            m_GR11 = r["GR11"].ToString();
            m_GR12 = r["GR12"].ToString();
            m_GR13 = r["GR13"].ToString();
            m_GR14 = r["GR14"].ToString();
            m_GR15 = r["GR15"].ToString();
            m_GR16 = r["GR16"].ToString();
            m_GR17 = r["GR17"].ToString();
            m_GR18 = r["GR18"].ToString();
            m_GR19 = r["GR19"].ToString();
            m_ME01 = System.Convert.ToInt32(r["ME01"]);
            m_ME02 = System.Convert.ToInt32(r["ME02"]);
            m_ME03 = System.Convert.ToInt32(r["ME03"]);
            m_ME04 = System.Convert.ToInt32(r["ME04"]);
            m_ME05 = System.Convert.ToInt32(r["ME05"]);
            m_ME06 = System.Convert.ToInt32(r["ME06"]);
            m_ME07 = System.Convert.ToInt32(r["ME07"]);
            m_ME08 = System.Convert.ToInt32(r["ME08"]);
            m_ME09 = System.Convert.ToInt32(r["ME09"]);
            m_ME10 = System.Convert.ToInt32(r["ME10"]);
            m_ME11 = System.Convert.ToInt32(r["ME11"]);
            m_ME12 = System.Convert.ToInt32(r["ME12"]);
            m_ME13 = System.Convert.ToInt32(r["ME13"]);
            m_ME14 = System.Convert.ToInt32(r["ME14"]);
            m_ME15 = System.Convert.ToInt32(r["ME15"]);
            m_ME16 = System.Convert.ToInt32(r["ME16"]);
            m_ME17 = System.Convert.ToInt32(r["ME17"]);
            m_ME18 = System.Convert.ToInt32(r["ME18"]);
            m_ME19 = System.Convert.ToInt32(r["ME19"]);
            m_PR01 = System.Convert.ToDecimal(r["PR01"]);
            m_PR02 = System.Convert.ToDecimal(r["PR02"]);
            m_PR03 = System.Convert.ToDecimal(r["PR03"]);
            m_PR04 = System.Convert.ToDecimal(r["PR04"]);
            m_PR05 = System.Convert.ToDecimal(r["PR05"]);
            m_PR06 = System.Convert.ToDecimal(r["PR06"]);
            m_PR07 = System.Convert.ToDecimal(r["PR07"]);
            m_PR08 = System.Convert.ToDecimal(r["PR08"]);
            m_PR09 = System.Convert.ToDecimal(r["PR09"]);
            m_PR10 = System.Convert.ToDecimal(r["PR10"]);
            m_PR11 = System.Convert.ToDecimal(r["PR11"]);
            m_PR12 = System.Convert.ToDecimal(r["PR12"]);
            m_PR13 = System.Convert.ToDecimal(r["PR13"]);
            m_PR14 = System.Convert.ToDecimal(r["PR14"]);
            m_PR15 = System.Convert.ToDecimal(r["PR15"]);
            m_PR16 = System.Convert.ToDecimal(r["PR16"]);
            m_PR17 = System.Convert.ToDecimal(r["PR17"]);
            m_PR18 = System.Convert.ToDecimal(r["PR18"]);
            m_PR19 = System.Convert.ToDecimal(r["PR19"]);
            m_Sortiment = r["Sortiment"].ToString();
            m_AnzahlSortimente = System.Convert.ToInt32(r["AnzahlSortimente"]);
            m_Verkaufseinheit = System.Convert.ToInt32(r["Verkaufseinheit"]);

            // --------------------------------------------------------
            // Rabatte ... macro, commando ... database.
            // --------------------------------------------------------
            if (r["Rabatt1Type"] != null && r["Rabatt1Type"] != System.DBNull.Value && r["Rabatt1Text"] != null && r["Rabatt1Text"] != System.DBNull.Value && r["Rabatt1Value"] != null && r["Rabatt1Value"] != System.DBNull.Value)
            {
                // A slot is created only when all three of its columns hold values. If any of the
                // three is DBNull, the slot keeps its previous content, which is null on a new
                // item. Convert.ToDecimal on a non-numeric value throws.
                m_Rabatt1 = new Rabatt(r["Rabatt1Type"].ToString(), r["Rabatt1Text"].ToString(), Convert.ToDecimal(r["Rabatt1Value"]));
            }
            if (r["Rabatt2Type"] != null && r["Rabatt2Type"] != System.DBNull.Value && r["Rabatt2Text"] != null && r["Rabatt2Text"] != System.DBNull.Value && r["Rabatt2Value"] != null && r["Rabatt2Value"] != System.DBNull.Value)
            {
                m_Rabatt2 = new Rabatt(r["Rabatt2Type"].ToString(), r["Rabatt2Text"].ToString(), Convert.ToDecimal(r["Rabatt2Value"]));
            }
            if (r["Rabatt3Type"] != null && r["Rabatt3Type"] != System.DBNull.Value && r["Rabatt3Text"] != null && r["Rabatt3Text"] != System.DBNull.Value && r["Rabatt3Value"] != null && r["Rabatt3Value"] != System.DBNull.Value)
            {
                m_Rabatt3 = new Rabatt(r["Rabatt3Type"].ToString(), r["Rabatt3Text"].ToString(), Convert.ToDecimal(r["Rabatt3Value"]));
            }
            if (r["Rabatt4Type"] != null && r["Rabatt4Type"] != System.DBNull.Value && r["Rabatt4Text"] != null && r["Rabatt4Text"] != System.DBNull.Value && r["Rabatt4Value"] != null && r["Rabatt4Value"] != System.DBNull.Value)
            {
                m_Rabatt4 = new Rabatt(r["Rabatt4Type"].ToString(), r["Rabatt4Text"].ToString(), Convert.ToDecimal(r["Rabatt4Value"]));
            }
            if (r["Rabatt5Type"] != null && r["Rabatt5Type"] != System.DBNull.Value && r["Rabatt5Text"] != null && r["Rabatt5Text"] != System.DBNull.Value && r["Rabatt5Value"] != null && r["Rabatt5Value"] != System.DBNull.Value)
            {
                m_Rabatt5 = new Rabatt(r["Rabatt5Type"].ToString(), r["Rabatt5Text"].ToString(), Convert.ToDecimal(r["Rabatt5Value"]));
            }
            // Runs after all five slots are set, so the cached percentage reflects this row under
            // the current global mode.
            berechneGesamtPositionsrabattInProzent();
        }

        /// <summary>
        /// Writes this item back into the row of the order positions table
        /// that has the same AuftragspositionID.
        /// </summary>
        /// <param name="Auftragspositionen"></param>
        public void Save(DataTable Auftragspositionen)
        {
            // Setting RowFilter on DefaultView changes the table's shared default view, and the
            // filter stays in place after the method returns. Example: ID 42 gives the filter
            // "AuftragspositionID = 42". No match writes nothing, and several matching rows are
            // each written.
            DataView drv = Auftragspositionen.DefaultView;
            drv.RowFilter = "AuftragspositionID = " + m_AuftragspositionID.ToString();

            foreach (DataRowView dr in drv)
            {
                // Writes only the fields covered by exportData1, so GR labels and identity columns
                // in the row stay unchanged.
                exportData1(dr.Row);
            }
        }
        /// <summary>
        /// Sorts the order positions table by LfzKW and writes this item into
        /// the row of the sorted view that has the same AuftragspositionID.
        /// </summary>
        /// <param name="Auftragspositionen"></param>
        public void Sort(DataTable Auftragspositionen)
        {
            // Sorting the default view does not reorder the table itself. The sort stays on the
            // shared view, and any RowFilter left by Save still limits which rows are visited.
            DataView drv = Auftragspositionen.DefaultView;
            drv.Sort = "LfzKW ASC";

            foreach (DataRowView dr in drv)
            {
                // Each visited row is matched by ID, so the sort order has no effect on what gets
                // written.
                if (System.Convert.ToInt32(dr.Row["AuftragspositionID"]) == m_AuftragspositionID)
                    exportData1(dr.Row);
            }
        }
        // --------------------------------------------------------
        // Export Datahandling
        // --------------------------------------------------------

        /// <summary>
        /// Exporting all the data of the DataRow structur from C# Object. For each field a public or private
        /// class member is required. If you want to change something you have to change the structur at
        /// public and private declaration, initialization, import and export Functions. Take care you pay
        /// attention at the source.
        /// </summary>
        /// <param name="r"></param>
        public void exportData1(DataRow r)
        {
            // --------------------------------------------------------
            // Grössenmatrix
            // --------------------------------------------------------
            r["ME01"] = m_ME01;
            r["ME02"] = m_ME02;
            r["ME03"] = m_ME03;
            r["ME04"] = m_ME04;
            r["ME05"] = m_ME05;
            r["ME06"] = m_ME06;
            r["ME07"] = m_ME07;
            r["ME08"] = m_ME08;
            r["ME09"] = m_ME09;
            r["ME10"] = m_ME10;
            r["ME11"] = m_ME11;
            r["ME12"] = m_ME12;
            r["ME13"] = m_ME13;
            r["ME14"] = m_ME14;
            r["ME15"] = m_ME15;
            r["ME16"] = m_ME16;
            r["ME17"] = m_ME17;
            r["ME18"] = m_ME18;
            r["ME19"] = m_ME19;
            r["PR01"] = m_PR01;
            r["PR02"] = m_PR02;
            r["PR03"] = m_PR03;
            r["PR04"] = m_PR04;
            r["PR05"] = m_PR05;
            r["PR06"] = m_PR06;
            r["PR07"] = m_PR07;
            r["PR08"] = m_PR08;
            r["PR09"] = m_PR09;
            r["PR10"] = m_PR10;
            r["PR11"] = m_PR11;
            r["PR12"] = m_PR12;
            r["PR13"] = m_PR13;
            r["PR14"] = m_PR14;
            r["PR15"] = m_PR15;
            r["PR16"] = m_PR16;
            r["PR17"] = m_PR17;
            r["PR18"] = m_PR18;
            r["PR19"] = m_PR19;
            // VKPreis is not written here, only EKPreis.
            r["EKPreis"] = m_EKPreis;
            r["Sortiment"] = m_Sortiment;
            r["AnzahlSortimente"] = m_AnzahlSortimente;

            // --------------------------------------------------------
            // Bemerkungen
            // --------------------------------------------------------
            r["Artikelbemerkung"] = m_Artikelbemerkung;
            r["Kundenartikel"] = m_Kundenartikel;

            // --------------------------------------------------------
            // Termin
            // --------------------------------------------------------
            r["LfzAb"] = m_LfzAb;
            r["LfzBis"] = m_LfzBis;
            r["LfzKW"] = m_LfzKW;
            // Writes the field rather than the property. Through the setter the field is never
            // null, but on a default-constructed item that was never assigned it still is.
            r["LfzText"] = m_LfzText;

            // --------------------------------------------------------
            // VKE
            // --------------------------------------------------------
            r["Verkaufseinheit"] = m_Verkaufseinheit;

            // --------------------------------------------------------
            // Rabatte ... macro, commando ... database.
            // --------------------------------------------------------
            exportDataPositionsabatt(r);
        }

        /// <summary>
        /// Order Item order (comelo WinComeleo Table AuftragsPositionen)
        /// </summary>
        /// <param name="r"></param>
        public void exportData2(DataRow r)
        {
            // ------------------------------------------------
            r["ME01"] = ME01;
            r["GR01"] = GR01;
            r["PR01"] = PR01;
            // ------------------------------------------------
            r["ME02"] = ME02;
            r["GR02"] = GR02;
            r["PR02"] = PR02;
            // ------------------------------------------------
            r["ME03"] = ME03;
            r["GR03"] = GR03;
            r["PR03"] = PR03;
            // ------------------------------------------------
            r["ME04"] = ME04;
            r["GR04"] = GR04;
            r["PR04"] = PR04;
            // ------------------------------------------------
            r["ME05"] = ME05;
            r["GR05"] = GR05;
            r["PR05"] = PR05;
            // ------------------------------------------------
            r["ME06"] = ME06;
            r["GR06"] = GR06;
            r["PR06"] = PR06;
            // ------------------------------------------------
            r["ME07"] = ME07;
            r["GR07"] = GR07;
            r["PR07"] = PR07;
            // ------------------------------------------------
            r["ME08"] = ME08;
            r["GR08"] = GR08;
            r["PR08"] = PR08;
            // ------------------------------------------------
            r["ME09"] = ME09;
            r["GR09"] = GR09;
            r["PR09"] = PR09;
            // ------------------------------------------------
            r["ME10"] = ME10;
            r["GR10"] = GR10;
            r["PR10"] = PR10;
            // ------------------------------------------------
            r["ME11"] = ME11;
            r["GR11"] = GR11;
            r["PR11"] = PR11;
            // ------------------------------------------------
            r["ME12"] = ME12;
            r["GR12"] = GR12;
            r["PR12"] = PR12;
            // ------------------------------------------------
            r["ME13"] = ME13;
            r["GR13"] = GR13;
            r["PR13"] = PR13;
            // ------------------------------------------------
            r["ME14"] = ME14;
            r["GR14"] = GR14;
            r["PR14"] = PR14;
            // ------------------------------------------------
            r["ME15"] = ME15;
            r["GR15"] = GR15;
            r["PR15"] = PR15;
            // ------------------------------------------------
            r["ME16"] = ME16;
            r["GR16"] = GR16;
            r["PR16"] = PR16;
            // ------------------------------------------------
            r["ME17"] = ME17;
            r["GR17"] = GR17;
            r["PR17"] = PR17;
            // ------------------------------------------------
            r["ME18"] = ME18;
            r["GR18"] = GR18;
            r["PR18"] = PR18;
            // ------------------------------------------------
            r["ME19"] = ME19;
            r["GR19"] = GR19;
            r["PR19"] = PR19;
            // ------------------------------------------------
            r["AnzahlSortimente"] = AnzahlSortimente;
            r["Sortiment"] = Sortiment;
            // ------------------------------------------------
            r["Artikelbemerkung"] = Artikelbemerkung;
            r["Kundenartikel"] = Kundenartikel;
            r["LfzKW"] = LfzKW;
            r["LfzText"] = LfzText;
            r["LfzAb"] = LfzAb;
            r["LfzBis"] = LfzBis;
            // ------------------------------------------------

            exportDataPositionsabatt(r);
        }
        /// <summary>
        /// Standard price mode mixed (masked) grid mode prices and amounts defined, all items
        /// </summary>
        /// <param name="r"></param>
        public void exportDataAll(DataRow r)
        {
            // Writes every column the item knows, including the identity, product area and stock
            // fields that no import fills, so those must be set on the item first.
            r["AuftragsID"] = AuftragsID;
            r["Artikel"] = Artikel;
            r["Artikelgruppe"] = Artikelgruppe;
            r["ProduktbereichID"] = ProduktbereichID;
            r["ProduktbereichText"] = ProduktbereichText;
            r["LagerID"] = LagerID;
            r["LagerText"] = LagerText;
            r["Bezeichnung1"] = Bezeichnung1;
            r["Bezeichnung2"] = Bezeichnung2;
            r["Bezeichnung3"] = Bezeichnung3;
            r["Bezeichnung4"] = Bezeichnung4;
            r["Farbnummer"] = Farbnummer;
            r["Farbe"] = Farbe;
            r["Einheit"] = Einheit;
            // Pictures always go to Bild, Bild02 and Bild03, whichever import filled them.
            r["Bild"] = Bild1;
            r["Bild02"] = Bild2;
            r["Bild03"] = Bild3;
            r["EKPreis"] = EKPreis;
            r["VKPreis"] = VKPreis;
            r["Artikelbemerkung"] = Artikelbemerkung;
            r["SollLfzAb"] = SollLfzAb;
            r["SollLfzBis"] = SollLfzBis;
            r["LfzAb"] = LfzAb;
            r["LfzBis"] = LfzBis;
            r["LfzID"] = LfzID;
            // Read through the property, so null becomes "".
            r["LfzText"] = LfzText;
            r["LfzKW"] = LfzKW;
            r["Kundenartikel"] = Kundenartikel;
            r["Positionsbemerkung"] = Positionsbemerkung;
            r["AuftragspositionText01"] = AuftragspositionText01;
            r["AuftragspositionText02"] = AuftragspositionText02;
            r["AuftragspositionText03"] = AuftragspositionText03;
            r["AuftragspositionText04"] = AuftragspositionText04;
            r["AuftragspositionText05"] = AuftragspositionText05;
            r["TerminAusVerfuegbarkeit"] = TerminAusVerfuegbarkeit;
            r["Sortiment"] = Sortiment;              // Modell und Farbe                     
            r["AnzahlSortimente"] = AnzahlSortimente;
            r["Verkaufseinheit"] = Verkaufseinheit;
            r["ME01"] = ME01;
            r["GR01"] = GR01;
            r["PR01"] = PR01;
            r["ME02"] = ME02;
            r["GR02"] = GR02;
            r["PR02"] = PR02;
            r["ME03"] = ME03;
            r["GR03"] = GR03;
            r["PR03"] = PR03;
            r["ME04"] = ME04;
            r["GR04"] = GR04;
            r["PR04"] = PR04;
            r["ME05"] = ME05;
            r["GR05"] = GR05;
            r["PR05"] = PR05;
            r["ME06"] = ME06;
            r["GR06"] = GR06;
            r["PR06"] = PR06;
            r["ME07"] = ME07;
            r["GR07"] = GR07;
            r["PR07"] = PR07;
            r["ME08"] = ME08;
            r["GR08"] = GR08;
            r["PR08"] = PR08;
            r["ME09"] = ME09;
            r["GR09"] = GR09;
            r["PR09"] = PR09;
            r["ME10"] = ME10;
            r["GR10"] = GR10;
            r["PR10"] = PR10;
            r["ME11"] = ME11;
            r["GR11"] = GR11;
            r["PR11"] = PR11;
            r["ME12"] = ME12;
            r["GR12"] = GR12;
            r["PR12"] = PR12;
            r["ME13"] = ME13;
            r["GR13"] = GR13;
            r["PR13"] = PR13;
            r["ME14"] = ME14;
            r["GR14"] = GR14;
            r["PR14"] = PR14;
            r["ME15"] = ME15;
            r["GR15"] = GR15;
            r["PR15"] = PR15;
            r["ME16"] = ME16;
            r["GR16"] = GR16;
            r["PR16"] = PR16;
            r["ME17"] = ME17;
            r["GR17"] = GR17;
            r["PR17"] = PR17;
            r["ME18"] = ME18;
            r["GR18"] = GR18;
            r["PR18"] = PR18;
            r["ME19"] = ME19;
            r["GR19"] = GR19;
            r["PR19"] = PR19;
            // ------------------------------------
            exportDataPositionsabatt(r);
        }
        /// <summary>
        /// Overwrites LfzKW and LfzText, then exports all data.
        /// </summary>
        /// <param name="r"></param>
        public void exportDataAllLfzKwUeberschreiben(DataRow r, string tmpLfzKW, string lfzKwText)
        {
            // Changes the item itself, not just the row, so later exports and Sort also see the
            // new week text and LfzText.
            LfzKW = tmpLfzKW;
            LfzText = lfzKwText;

            exportDataAll(r);
        }
        /// <summary>
        /// Exports all data, takes the prices from the price list of the order type
        /// and reloads the customer's position discounts.
        /// </summary>
        /// <param name="r"></param>
        public void ExportDataAllWithoutRabattRecalculate(int kundenid, int auftragsartid, DataRow r, string strKundenPreisliste)
        {
            // Writes the same columns as exportDataAll, except that size prices come from the
            // order type's price list and discounts are reloaded for the customer. The item's own
            // PR fields stay unchanged; only the row gets the new prices.
            r["AuftragsID"] = AuftragsID;
            r["Artikel"] = Artikel;
            r["Artikelgruppe"] = Artikelgruppe;
            r["ProduktbereichID"] = ProduktbereichID;
            r["ProduktbereichText"] = ProduktbereichText;
            r["LagerID"] = LagerID;
            r["LagerText"] = LagerText;
            r["Bezeichnung1"] = Bezeichnung1;
            r["Bezeichnung2"] = Bezeichnung2;
            r["Bezeichnung3"] = Bezeichnung3;
            r["Bezeichnung4"] = Bezeichnung4;
            r["Farbnummer"] = Farbnummer;
            r["Farbe"] = Farbe;
            r["Einheit"] = Einheit;
            r["Bild"] = Bild1;
            r["Bild02"] = Bild2;
            r["Bild03"] = Bild3;
            r["EKPreis"] = EKPreis;
            r["VKPreis"] = VKPreis;
            r["Artikelbemerkung"] = Artikelbemerkung;
            r["SollLfzAb"] = SollLfzAb;
            r["SollLfzBis"] = SollLfzBis;
            r["LfzAb"] = LfzAb;
            r["LfzBis"] = LfzBis;
            r["LfzID"] = LfzID;
            r["LfzText"] = LfzText;
            r["LfzKW"] = LfzKW;
            r["Kundenartikel"] = Kundenartikel;
            r["Positionsbemerkung"] = Positionsbemerkung;
            r["AuftragspositionText01"] = AuftragspositionText01;
            r["AuftragspositionText02"] = AuftragspositionText02;
            r["AuftragspositionText03"] = AuftragspositionText03;
            r["AuftragspositionText04"] = AuftragspositionText04;
            r["AuftragspositionText05"] = AuftragspositionText05;
            r["TerminAusVerfuegbarkeit"] = TerminAusVerfuegbarkeit;
            r["Sortiment"] = Sortiment;              // Modell und Farbe                     
            r["AnzahlSortimente"] = AnzahlSortimente;
            r["Verkaufseinheit"] = Verkaufseinheit;
            r["ME01"] = ME01;
            r["GR01"] = GR01;
            // Each price starts at 0 in the row, so a failed or empty price lookup leaves 0 for
            // every size.
            r["PR01"] = 0;
            r["ME02"] = ME02;
            r["GR02"] = GR02;
            r["PR02"] = 0;
            r["ME03"] = ME03;
            r["GR03"] = GR03;
            r["PR03"] = 0;
            r["ME04"] = ME04;
            r["GR04"] = GR04;
            r["PR04"] = 0;
            r["ME05"] = ME05;
            r["GR05"] = GR05;
            r["PR05"] = 0;
            r["ME06"] = ME06;
            r["GR06"] = GR06;
            r["PR06"] = 0;
            r["ME07"] = ME07;
            r["GR07"] = GR07;
            r["PR07"] = 0;
            r["ME08"] = ME08;
            r["GR08"] = GR08;
            r["PR08"] = 0;
            r["ME09"] = ME09;
            r["GR09"] = GR09;
            r["PR09"] = 0;
            r["ME10"] = ME10;
            r["GR10"] = GR10;
            r["PR10"] = 0;
            r["ME11"] = ME11;
            r["GR11"] = GR11;
            r["PR11"] = 0;
            r["ME12"] = ME12;
            r["GR12"] = GR12;
            r["PR12"] = 0;
            r["ME13"] = ME13;
            r["GR13"] = GR13;
            r["PR13"] = 0;
            r["ME14"] = ME14;
            r["GR14"] = GR14;
            r["PR14"] = 0;
            r["ME15"] = ME15;
            r["GR15"] = GR15;
            r["PR15"] = 0;
            r["ME16"] = ME16;
            r["GR16"] = GR16;
            r["PR16"] = 0;
            r["ME17"] = ME17;
            r["GR17"] = GR17;
            r["PR17"] = 0;
            r["ME18"] = ME18;
            r["GR18"] = GR18;
            r["PR18"] = 0;
            r["ME19"] = ME19;
            r["GR19"] = GR19;
            r["PR19"] = 0;

            #region Recalculate Price after mask processing
            // Any exception in the lookup is discarded. Because the prices are written one by one,
            // a failure partway through leaves a mix: if EK05 cannot be converted, PR01 to PR04
            // are set and PR05 to PR19 stay 0.
            try
            {
                // Reads the order type row whose PreislistenTabelle column names the table that
                // holds the prices.
                DataTable dtTmp01 = Database.Execute("select * from AuftragsArten WHERE AuftragsArtID =" + auftragsartid);
                DataTable dtTmp02 = null;
                // Without an order type row or with an empty table name, no price is looked up and
                // all PR columns stay 0.
                if (dtTmp01.Rows.Count > 0 && dtTmp01.Rows[0]["PreislistenTabelle"] != null && dtTmp01.Rows[0]["PreislistenTabelle"].ToString().Length > 0)
                {
                    // The price row key is Artikel followed directly by the customer price list
                    // name, for example "A1" and "X" give "A1X". Single quotes in the key are
                    // doubled before being placed in the literal.
                    dtTmp02 = Database.Execute("select * from " + dtTmp01.Rows[0]["PreislistenTabelle"].ToString() + " WHERE Preisliste =" + "'" + (Artikel + strKundenPreisliste).Replace("'", "''") + "'");
                    if (dtTmp02.Rows.Count > 0)
                    {
                        // EK01 to EK19 of the first matching row map onto PR01 to PR19. ToString
                        // turns DBNull into "", and Convert.ToDecimal("") throws, which ends the
                        // copying.
                        r["PR01"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK01"].ToString());
                        r["PR02"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK02"].ToString());
                        r["PR03"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK03"].ToString());
                        r["PR04"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK04"].ToString());
                        r["PR05"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK05"].ToString());
                        r["PR06"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK06"].ToString());
                        r["PR07"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK07"].ToString());
                        r["PR08"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK08"].ToString());
                        r["PR09"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK09"].ToString());
                        r["PR10"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK10"].ToString());
                        r["PR11"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK11"].ToString());
                        r["PR12"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK12"].ToString());
                        r["PR13"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK13"].ToString());
                        r["PR14"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK14"].ToString());
                        r["PR15"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK15"].ToString());
                        r["PR16"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK16"].ToString());
                        r["PR17"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK17"].ToString());
                        r["PR18"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK18"].ToString());
                        r["PR19"] = System.Convert.ToDecimal(dtTmp02.Rows[0]["EK19"].ToString());
                    }
                }

            }
            catch (Exception)
            {
            }
            #endregion
            // Runs whether or not the price lookup succeeded, and replaces the item's discount
            // slots and cached percentage.
            ExportDataPositionsWithoutRabattRecalculate(kundenid, auftragsartid, r);
        }
        /// <summary>
        /// Exports all data with the given delivery dates instead of LfzAb and LfzBis.
        /// </summary>
        /// <param name="r"></param>
        public void exportDataAll_TerminUeberschreiben(DataRow r, DateTime auftragsTerminVon, DateTime auftragsTerminBis)
        {
            // Writes the full row like exportDataAll, but with the given dates in LfzAb and
            // LfzBis. Unlike exportDataAllLfzKwUeberschreiben, it leaves the item's own dates
            // unchanged.
            r["AuftragsID"] = AuftragsID;
            r["Artikel"] = Artikel;
            r["Artikelgruppe"] = Artikelgruppe;
            r["ProduktbereichID"] = ProduktbereichID;
            r["ProduktbereichText"] = ProduktbereichText;
            r["LagerID"] = LagerID;
            r["LagerText"] = LagerText;
            r["Bezeichnung1"] = Bezeichnung1;
            r["Bezeichnung2"] = Bezeichnung2;
            r["Bezeichnung3"] = Bezeichnung3;
            r["Bezeichnung4"] = Bezeichnung4;
            r["Farbnummer"] = Farbnummer;
            r["Farbe"] = Farbe;
            r["Einheit"] = Einheit;
            r["Bild"] = Bild1;
            r["Bild02"] = Bild2;
            r["Bild03"] = Bild3;
            r["EKPreis"] = EKPreis;
            r["VKPreis"] = VKPreis;
            r["Artikelbemerkung"] = Artikelbemerkung;
            r["SollLfzAb"] = SollLfzAb;
            r["SollLfzBis"] = SollLfzBis;
            // The parameters replace m_LfzAb and m_LfzBis only in the row.
            r["LfzAb"] = auftragsTerminVon;         // Artikel-Szene-Lieferbarkeits-Ab
            r["LfzBis"] = auftragsTerminBis;        // Artikel-Szene-Lieferbarkeits-Bis
            r["LfzID"] = LfzID;
            r["LfzText"] = LfzText;
            r["LfzKW"] = LfzKW;
            r["Kundenartikel"] = Kundenartikel;
            r["Positionsbemerkung"] = Positionsbemerkung;
            r["AuftragspositionText01"] = AuftragspositionText01;
            r["AuftragspositionText02"] = AuftragspositionText02;
            r["AuftragspositionText03"] = AuftragspositionText03;
            r["AuftragspositionText04"] = AuftragspositionText04;
            r["AuftragspositionText05"] = AuftragspositionText05;
            r["TerminAusVerfuegbarkeit"] = TerminAusVerfuegbarkeit;
            r["Sortiment"] = Sortiment;              // Modell und Farbe                     
            r["AnzahlSortimente"] = AnzahlSortimente;
            r["Verkaufseinheit"] = Verkaufseinheit;
            r["ME01"] = ME01;
            r["GR01"] = GR01;
            r["PR01"] = PR01;
            r["ME02"] = ME02;
            r["GR02"] = GR02;
            r["PR02"] = PR02;
            r["ME03"] = ME03;
            r["GR03"] = GR03;
            r["PR03"] = PR03;
            r["ME04"] = ME04;
            r["GR04"] = GR04;
            r["PR04"] = PR04;
            r["ME05"] = ME05;
            r["GR05"] = GR05;
            r["PR05"] = PR05;
            r["ME06"] = ME06;
            r["GR06"] = GR06;
            r["PR06"] = PR06;
            r["ME07"] = ME07;
            r["GR07"] = GR07;
            r["PR07"] = PR07;
            r["ME08"] = ME08;
            r["GR08"] = GR08;
            r["PR08"] = PR08;
            r["ME09"] = ME09;
            r["GR09"] = GR09;
            r["PR09"] = PR09;
            r["ME10"] = ME10;
            r["GR10"] = GR10;
            r["PR10"] = PR10;
            r["ME11"] = ME11;
            r["GR11"] = GR11;
            r["PR11"] = PR11;
            r["ME12"] = ME12;
            r["GR12"] = GR12;
            r["PR12"] = PR12;
            r["ME13"] = ME13;
            r["GR13"] = GR13;
            r["PR13"] = PR13;
            r["ME14"] = ME14;
            r["GR14"] = GR14;
            r["PR14"] = PR14;
            r["ME15"] = ME15;
            r["GR15"] = GR15;
            r["PR15"] = PR15;
            r["ME16"] = ME16;
            r["GR16"] = GR16;
            r["PR16"] = PR16;
            r["ME17"] = ME17;
            r["GR17"] = GR17;
            r["PR17"] = PR17;
            r["ME18"] = ME18;
            r["GR18"] = GR18;
            r["PR18"] = PR18;
            r["ME19"] = ME19;
            r["GR19"] = GR19;
            r["PR19"] = PR19;
            // --------------------------------------------------------
            // Rabatte ... macro, commando ... database.
            // --------------------------------------------------------
            exportDataPositionsabatt(r);
        }

        /// <summary>
        /// Copy from Source Order to new Target Order some special settings
        /// </summary>
        /// <param name="r"></param>
        private void ExportDataPositionsWithoutRabattRecalculate(int kundenid, int auftragsartid, DataRow r)
        {
            // --------------------------------------------------------
            // Positionsrabatt
            // --------------------------------------------------------
            m_Rabatt1 = null;
            m_Rabatt2 = null;
            m_Rabatt3 = null;
            m_Rabatt4 = null;
            m_Rabatt5 = null;

            // ProduktbereichID is not imported, so it has to be assigned beforehand for the lookup
            // to use the right product area.
            Rabatt[] positionsrabatt = Orders.getKundenRabattList(kundenid, auftragsartid, ProduktbereichID);

            if (positionsrabatt != null)
            {
                // Only the first five entries fill slots; further entries are ignored. A null
                // result leaves all five slots null.
                for (int i = 0; i < positionsrabatt.Length; i++)
                {
                    switch (i)
                    {
                        case 0: m_Rabatt1 = positionsrabatt[i]; break;
                        case 1: m_Rabatt2 = positionsrabatt[i]; break;
                        case 2: m_Rabatt3 = positionsrabatt[i]; break;
                        case 3: m_Rabatt4 = positionsrabatt[i]; break;
                        case 4: m_Rabatt5 = positionsrabatt[i]; break;
                    }
                }
            }
            // Recalculates before writing so that TotalWertMitPositionsrabatt matches the slots
            // just loaded.
            berechneGesamtPositionsrabattInProzent();

            // An empty slot writes only Value 0. Type and Text keep whatever the row held before.
            if (m_Rabatt1 != null)
            {
                r["Rabatt1Type"] = m_Rabatt1.Type;
                r["Rabatt1Text"] = m_Rabatt1.Text;
                r["Rabatt1Value"] = m_Rabatt1.Value;
            }
            else
                r["Rabatt1Value"] = 0;

            if (m_Rabatt2 != null)
            {
                r["Rabatt2Type"] = m_Rabatt2.Type;
                r["Rabatt2Text"] = m_Rabatt2.Text;
                r["Rabatt2Value"] = m_Rabatt2.Value;
            }
            else
                r["Rabatt2Value"] = 0;

            if (m_Rabatt3 != null)
            {
                r["Rabatt3Type"] = m_Rabatt3.Type;
                r["Rabatt3Text"] = m_Rabatt3.Text;
                r["Rabatt3Value"] = m_Rabatt3.Value;
            }
            else
                r["Rabatt3Value"] = 0;

            if (m_Rabatt4 != null)
            {
                r["Rabatt4Type"] = m_Rabatt4.Type;
                r["Rabatt4Text"] = m_Rabatt4.Text;
                r["Rabatt4Value"] = m_Rabatt4.Value;
            }
            else
                r["Rabatt4Value"] = 0;

            if (m_Rabatt5 != null)
            {
                r["Rabatt5Type"] = m_Rabatt5.Type;
                r["Rabatt5Text"] = m_Rabatt5.Text;
                r["Rabatt5Value"] = m_Rabatt5.Value;
            }
            else
                r["Rabatt5Value"] = 0;
        }

        /// <summary>
        /// Writes the current slots without reloading or recalculating them. Every export except
        /// ExportDataAllWithoutRabattRecalculate ends with this method.
        /// </summary>
        private void exportDataPositionsabatt(DataRow r)
        {
            // --------------------------------------------------------
            // Positionsrabatt
            // --------------------------------------------------------
            if (m_Rabatt1 != null)
            {
                // Type, Text and Value of a filled slot go to the matching Rabatt columns.
                r["Rabatt1Type"] = m_Rabatt1.Type;
                r["Rabatt1Text"] = m_Rabatt1.Text;
                r["Rabatt1Value"] = m_Rabatt1.Value;
            }
            else
                r["Rabatt1Value"] = 0;

            if (m_Rabatt2 != null)
            {
                r["Rabatt2Type"] = m_Rabatt2.Type;
                r["Rabatt2Text"] = m_Rabatt2.Text;
                r["Rabatt2Value"] = m_Rabatt2.Value;
            }
            else
                r["Rabatt2Value"] = 0;

            if (m_Rabatt3 != null)
            {
                r["Rabatt3Type"] = m_Rabatt3.Type;
                r["Rabatt3Text"] = m_Rabatt3.Text;
                r["Rabatt3Value"] = m_Rabatt3.Value;
            }
            else
                r["Rabatt3Value"] = 0;

            if (m_Rabatt4 != null)
            {
                r["Rabatt4Type"] = m_Rabatt4.Type;
                r["Rabatt4Text"] = m_Rabatt4.Text;
                r["Rabatt4Value"] = m_Rabatt4.Value;
            }
            else
                r["Rabatt4Value"] = 0;

            if (m_Rabatt5 != null)
            {
                r["Rabatt5Type"] = m_Rabatt5.Type;
                r["Rabatt5Text"] = m_Rabatt5.Text;
                r["Rabatt5Value"] = m_Rabatt5.Value;
            }
            else
                r["Rabatt5Value"] = 0;
        }

        /// <summary>
        /// Adds to the quantity of size gr (1 to 19), adds one assortment for gr 0, or toggles
        /// halving for gr -1. The step depends on a customer check and on the article's sales
        /// units. With the availability check active, a step that would pass the limit is undone.
        /// </summary>
        public void Increase(int gr, int anzahl, int iKundenID, int iProduktbereichID)
        {
            DataSet ds = new DataSet();
            // -1 means that no sales unit has been found yet and selects the Verkaufseinheit
            // fallback below.
            int ve = -1;

            //*** wird WinComeleo nur eingessetzt wenn die hier angehängte SQL-Anweisung true ergibt ***
            // Kunden-Abfrage, ob "keine Griffeinhaliten" markiert worden ist
            DataTable dtKundenStammdatenWerbemittel = Database.Execute("SELECT * FROM Kunden WHERE KundenID = " + iKundenID + " AND KundenText01 = '" + iProduktbereichID + "'");



            // When the customer row for this product area is marked "keine Griffeinheiten" and the
            // position is not WERBEMITTEL, sales units are skipped and the step equals anzahl.
            if (dtKundenStammdatenWerbemittel != null && dtKundenStammdatenWerbemittel.Rows.Count > 0 && dtKundenStammdatenWerbemittel.Rows[0]["KundenText03"].ToString().Equals("keine Griffeinheiten") && AuftragspositionText03.ToString().ToUpper() != "WERBEMITTEL")
            {
                ve = 1;
            }
            else
            {

                // Otherwise the sales units of this article are loaded. A null DataSet leaves ve
                // at -1.
                ds = Database.GetVerkaufseinheiten("Verkaufseinheiten", Artikel);

                if (ds != null)
                {
                    // gr -1 skips the lookup. gr 0 also reads column 0 here, but the assortment
                    // case ignores the resulting step.
                    if (ds.Tables["Verkaufseinheiten"].Rows.Count > 0 && gr >= 0)
                    {
                        // The sales unit is read by column position gr in the first
                        // Verkaufseinheiten row, so that table's column order must match the size
                        // numbering. Half mode (gr -1) skips this lookup.
                        ve = System.Convert.ToInt16(ds.Tables["Verkaufseinheiten"].Rows[0].ItemArray[gr]);
                    }
                }
            }

            // Step rules: sales unit 6 and anzahl 2 give 12. A sales unit of 0 gives 0, so nothing
            // changes. Without a sales unit, Verkaufseinheit 4 and anzahl 2 give 8, and if
            // Verkaufseinheit is 0 as well the step is 1, whatever anzahl is.
            int anz = 1;
            if (ve < 0)
            {
                if (m_Verkaufseinheit > 0)
                {
                    anz = anzahl * m_Verkaufseinheit;
                }
            }
            else if (ve >= 0)
                anz = anzahl * ve;

            // The database queries above have already run, even for gr values that change nothing.
            switch (gr)
            {
                // Assortments always go up by exactly one, whatever step was computed.
                case 0:
                    m_AnzahlSortimente++;
                    // If the new count passes SortimentQTY, it is reverted and the method returns.
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_AnzahlSortimente > m_SortimentQTY)
                    {
                        m_AnzahlSortimente--;
                        return;
                    }
                    break;
                // Add first, then check the limit and undo. Example: QTY01=10, ME01=8, step 6
                // gives 14, which is over 10, so ME01 returns to 8.
                case 1:
                    m_ME01 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME01 > m_QTY01)
                    {
                        m_ME01 -= anz;
                        return;
                    }
                    break;
                // Sizes 2 to 19 follow the same add, check and undo pattern with their own ME and
                // QTY fields.
                case 2:
                    m_ME02 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME02 > m_QTY02)
                    {
                        m_ME02 -= anz;
                        return;
                    }
                    break;
                case 3:
                    m_ME03 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME03 > m_QTY03)
                    {
                        m_ME03 -= anz;
                        return;
                    }
                    break;
                case 4:
                    m_ME04 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME04 > m_QTY04)
                    {
                        m_ME04 -= anz;
                        return;
                    }
                    break;
                case 5:
                    m_ME05 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME05 > m_QTY05)
                    {
                        m_ME05 -= anz;
                        return;
                    }
                    break;
                case 6:
                    m_ME06 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME06 > m_QTY06)
                    {
                        m_ME06 -= anz;
                        return;
                    }
                    break;
                case 7:
                    m_ME07 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME07 > m_QTY07)
                    {
                        m_ME07 -= anz;
                        return;
                    }
                    break;
                case 8:
                    m_ME08 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME08 > m_QTY08)
                    {
                        m_ME08 -= anz;
                        return;
                    }
                    break;
                case 9:
                    m_ME09 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME09 > m_QTY09)
                    {
                        m_ME09 -= anz;
                        return;
                    }
                    break;
                case 10:
                    m_ME10 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME10 > m_QTY10)
                    {
                        m_ME10 -= anz;
                        return;
                    }
                    break;
                case 11:
                    m_ME11 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME11 > m_QTY11)
                    {
                        m_ME11 -= anz;
                        return;
                    }
                    break;
                case 12:
                    m_ME12 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME12 > m_QTY12)
                    {
                        m_ME12 -= anz;
                        return;
                    }
                    break;
                case 13:
                    m_ME13 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME13 > m_QTY13)
                    {
                        m_ME13 -= anz;
                        return;
                    }
                    break;
                case 14:
                    m_ME14 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME14 > m_QTY14)
                    {
                        m_ME14 -= anz;
                        return;
                    }
                    break;
                case 15:
                    m_ME15 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME15 > m_QTY15)
                    {
                        m_ME15 -= anz;
                        return;
                    }
                    break;
                case 16:
                    m_ME16 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME16 > m_QTY16)
                    {
                        m_ME16 -= anz;
                        return;
                    }
                    break;
                case 17:
                    m_ME17 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME17 > m_QTY17)
                    {
                        m_ME17 -= anz;
                        return;
                    }
                    break;
                case 18:
                    m_ME18 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME18 > m_QTY18)
                    {
                        m_ME18 -= anz;
                        return;
                    }
                    break;
                case 19:
                    m_ME19 += anz;
                    if (m_CheckQty && Orders.Settings.GetSetting_Boolean(Orders.ProgamSettings.VerfuegbarkeitsCheckErzwingen)
                        && m_ME19 > m_QTY19)
                    {
                        m_ME19 -= anz;
                        return;
                    }
                    break;
                // Toggles between full and half quantities. Halfable is not checked here, so the
                // caller must check it before passing -1.
                case -1:        // Halfen
                    if (Halfed)
                    {
                        // Removes the seven-character prefix that the halving branch adds.
                        m_Sortiment = m_Sortiment.Substring(7); //Cond : m_Sortiment.StartsWith("1/2 of ")
                        // Doubles ME01 to ME18 back; ME19 keeps its value. Example: halved ME01=3
                        // becomes 6.
                        m_ME01 *= 2;
                        m_ME02 *= 2;
                        m_ME03 *= 2;
                        m_ME04 *= 2;
                        m_ME05 *= 2;
                        m_ME06 *= 2;
                        m_ME07 *= 2;
                        m_ME08 *= 2;
                        m_ME09 *= 2;
                        m_ME10 *= 2;
                        m_ME11 *= 2;
                        m_ME12 *= 2;
                        m_ME13 *= 2;
                        m_ME14 *= 2;
                        m_ME15 *= 2;
                        m_ME16 *= 2;
                        m_ME17 *= 2;
                        m_ME18 *= 2;
                    }
                    else
                    {
                        // Hack
                        m_Sortiment = "1/2 of " + m_Sortiment;
                        // End Hack
                        m_ME01 /= 2;
                        // Integer division truncates, so an odd quantity loses a piece: 5 becomes
                        // 2 and doubling back gives 4. Halfable exists to rule that out.
                        m_ME02 /= 2;
                        m_ME03 /= 2;
                        m_ME04 /= 2;
                        m_ME05 /= 2;
                        m_ME06 /= 2;
                        m_ME07 /= 2;
                        m_ME08 /= 2;
                        m_ME09 /= 2;
                        m_ME10 /= 2;
                        m_ME11 /= 2;
                        m_ME12 /= 2;
                        m_ME13 /= 2;
                        m_ME14 /= 2;
                        m_ME15 /= 2;
                        m_ME16 /= 2;
                        m_ME17 /= 2;
                        m_ME18 /= 2;
                    }
                    break;
                // Unknown gr values change nothing.
                default:
                    break;
            }
        }

        /// <summary>
        /// Removes from the quantity of size gr or one assortment for gr 0, with no result below 0.
        /// Unlike Increase, it never reads the Verkaufseinheiten table and has no availability
        /// check.
        /// </summary>
        public void Decrease(int gr, int anzahl, int iKundenID, int iProduktbereichID)
        {
            // The default step of 1 is what the customer branch below keeps.
            int ve = 1;

            //*** Nur in Ausnahmefällen einsetzen ***
            // Kunden-Abfrage, ob "keine Griffeinhaliten" markiert worden ist
            DataTable dtKundenStammdatenWerbemittel = Database.Execute("SELECT * FROM Kunden WHERE KundenID = " + iKundenID + " AND KundenText01 = '" + iProduktbereichID + "'");

            // For a customer marked "keine Griffeinheiten" and a non-WERBEMITTEL position, the
            // step is always 1, ignoring anzahl. Increase adds anzahl in the same case, so anzahl
            // 3 adds 3 but removes only 1.
            if (dtKundenStammdatenWerbemittel != null && dtKundenStammdatenWerbemittel.Rows.Count > 0 && dtKundenStammdatenWerbemittel.Rows[0]["KundenText03"].ToString().Equals("keine Griffeinheiten") && AuftragspositionText03.ToString().ToUpper() != "WERBEMITTEL")
            {
                ve = 1;
            }
            else
            {
                // Otherwise the step is anzahl when Verkaufseinheit is 0, and anzahl times
                // Verkaufseinheit otherwise. Example: anzahl 2 and Verkaufseinheit 6 give 12.
                try
                {
                    if (m_Verkaufseinheit == 0)
                        ve = anzahl;
                    else
                        ve = anzahl * m_Verkaufseinheit;
                }
                catch
                {
                }
            }

            // The customer query has already run, even for gr values that change nothing.
            switch (gr)
            {
                // Assortments drop by exactly one and never go below 0.
                case 0:
                    m_AnzahlSortimente--;
                    if (m_AnzahlSortimente < 0) m_AnzahlSortimente = 0;
                    break;
                // Quantities are clamped at 0. Example: ME01=5 with step 12 becomes 0, not -7.
                case 1:
                    m_ME01 -= ve;
                    if (m_ME01 < 0) m_ME01 = 0;
                    break;
                case 2:
                    m_ME02 -= ve;
                    if (m_ME02 < 0) m_ME02 = 0;
                    break;
                case 3:
                    m_ME03 -= ve;
                    if (m_ME03 < 0) m_ME03 = 0;
                    break;
                case 4:
                    m_ME04 -= ve;
                    if (m_ME04 < 0) m_ME04 = 0;
                    break;
                case 5:
                    m_ME05 -= ve;
                    if (m_ME05 < 0) m_ME05 = 0;
                    break;
                case 6:
                    m_ME06 -= ve;
                    if (m_ME06 < 0) m_ME06 = 0;
                    break;
                case 7:
                    m_ME07 -= ve;
                    if (m_ME07 < 0) m_ME07 = 0;
                    break;
                case 8:
                    m_ME08 -= ve;
                    if (m_ME08 < 0) m_ME08 = 0;
                    break;
                case 9:
                    m_ME09 -= ve;
                    if (m_ME09 < 0) m_ME09 = 0;
                    break;
                case 10:
                    m_ME10 -= ve;
                    if (m_ME10 < 0) m_ME10 = 0;
                    break;
                case 11:
                    m_ME11 -= ve;
                    if (m_ME11 < 0) m_ME11 = 0;
                    break;
                case 12:
                    m_ME12 -= ve;
                    if (m_ME12 < 0) m_ME12 = 0;
                    break;
                case 13:
                    m_ME13 -= ve;
                    if (m_ME13 < 0) m_ME13 = 0;
                    break;
                case 14:
                    m_ME14 -= ve;
                    if (m_ME14 < 0) m_ME14 = 0;
                    break;
                case 15:
                    m_ME15 -= ve;
                    if (m_ME15 < 0) m_ME15 = 0;
                    break;
                case 16:
                    m_ME16 -= ve;
                    if (m_ME16 < 0) m_ME16 = 0;
                    break;
                case 17:
                    m_ME17 -= ve;
                    if (m_ME17 < 0) m_ME17 = 0;
                    break;
                case 18:
                    m_ME18 -= ve;
                    if (m_ME18 < 0) m_ME18 = 0;
                    break;
                case 19:
                    m_ME19 -= ve;
                    if (m_ME19 < 0) m_ME19 = 0;
                    break;
                // gr -1 also lands here, so Decrease never undoes halving; only Increase toggles
                // it.
                default:
                    break;
            }
        }
    }
}
