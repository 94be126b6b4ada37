/*
 * Carries one order position of an article in memory: descriptive texts, prices, picture
 * references, display state and nineteen numbered GR/ME/PR slots. The two totals are not kept up
 * to date in fields but are recomputed on every read from the ME and PR slots, AnzahlSortimente
 * and EKPreis. Callers fill an item through the long constructor or the setters and change ME
 * values through their setters or Increase. Save then pushes the editable values into the rows of
 * a DataTable whose AuftragspositionID matches this item.
 */
using System;
using System.IO;
using System.Drawing;
using System.Data;

namespace WinSolrolio.Components
{
    public class ArtikelsListItem
    {
        /// <summary>
        /// The long constructor sets none of the fields from AuftragsID to Verkaufseinheit except
        /// AnzahlSortimente; the others stay at 0, null or DateTime.MinValue until their properties
        /// are set.
        /// </summary>
        private Int32 m_AuftragsID;
        private Int32 m_ProduktbereichID;
        private String m_ProduktbereichText;
        private Int32 m_LagerID;
        private String m_LagerText;
        private DateTime m_SollLfzAb;
        private DateTime m_SollLfzBis;
        private DateTime m_LfzAb;
        private DateTime m_LfzBis;
        private Int32 m_LfzID;
        private String m_AuftragspositionText01;
        private String m_AuftragspositionText02;
        private String m_AuftragspositionText03;
        private String m_AuftragspositionText04;
        private String m_AuftragspositionText05;
        private DateTime m_TerminAusVerfuegbarkeit;
        private String m_Sortiment;
        /// <summary>
        /// Multiplies every ME sum in TotalMenge and TotalWert, so at 0 both totals read 0 whatever
        /// the slots hold, and a negative value turns both negative.
        /// </summary>
        private Int32 m_AnzahlSortimente;
        private Int32 m_Verkaufseinheit;

        /// <summary>
        /// The key Save uses to find the rows it writes to.
        /// </summary>
        private Int32 m_AuftragspositionID;
        private bool m_OnlineVerfuegbar;
        private string m_Artikel;
        private string m_Artikelgruppe;
        private string m_Bezeichnung1;
        private string m_Bezeichnung2;
        private string m_Bezeichnung3;
        private string m_Bezeichnung4;
        private int m_Farbnummer;
        private string m_Farbe;
        private string m_Einheit;
        private string m_Bild1;
        private string m_Bild2;
        private string m_Bild3;
        private string m_Bild1Pfad;
        private string m_Bild2Pfad;
        /// <summary>
        /// Added once per counted unit in TotalWert, on top of the PR slot values.
        /// </summary>
        private decimal m_EKPreis;
        private decimal m_VKPreis;
        private string m_Artikelbemerkung;
        private string m_Kundenartikel;
        private string m_Positionsbemerkung;
        private DateTime m_Termin;
        private string m_LfzKW;
        private string m_LfzText;
        private int m_TotalMenge;
        private decimal m_TotalWert;
        private string m_Waehrung;
        /// <summary>
        /// Both constructors set this to the same fixed folder; ImageFileName is built from it.
        /// </summary>
        private string m_ImagePath;
        private bool m_Selected;

        /// <summary>
        /// Two parallel sets of display state, each a rectangle, a checked flag and a 64-bit offset
        /// and length; the long constructor zeroes all of them.
        /// </summary>
        private Rectangle m_ZeigeBild1Rect;
        private Rectangle m_ZeigeBild2Rect;
        private Boolean m_ZeigeBild1Checked;
        private Boolean m_ZeigeBild2Checked;
        private Int64 m_ZeigeBild1Ofs;
        private Int64 m_ZeigeBild1Length;
        private Int64 m_ZeigeBild2Ofs;
        private Int64 m_ZeigeBild2Length;

        /// <summary>
        /// Nineteen slots of three values, matched by their two-digit suffix: GR is a string, ME an
        /// int and PR a decimal. ME and PR with the same suffix are multiplied in TotalWert, ME
        /// alone is summed in TotalMenge, and Save writes ME and PR into table columns of the same
        /// names.
        /// </summary>
        private string m_GR01;
        private int m_ME01;
        private decimal m_PR01;
        private string m_GR02;
        private int m_ME02;
        private decimal m_PR02;
        private string m_GR03;
        private int m_ME03;
        private decimal m_PR03;
        private string m_GR04;
        private int m_ME04;
        private decimal m_PR04;
        private string m_GR05;
        private int m_ME05;
        private decimal m_PR05;
        private string m_GR06;
        private int m_ME06;
        private decimal m_PR06;
        private string m_GR07;
        private int m_ME07;
        private decimal m_PR07;
        private string m_GR08;
        private int m_ME08;
        private decimal m_PR08;
        private string m_GR09;
        private int m_ME09;
        private decimal m_PR09;
        private string m_GR10;
        private int m_ME10;
        private decimal m_PR10;
        private string m_GR11;
        private int m_ME11;
        private decimal m_PR11;
        private string m_GR12;
        private int m_ME12;
        private decimal m_PR12;
        private string m_GR13;
        private int m_ME13;
        private decimal m_PR13;
        private string m_GR14;
        private int m_ME14;
        private decimal m_PR14;
        private string m_GR15;
        private int m_ME15;
        private decimal m_PR15;
        private string m_GR16;
        private int m_ME16;
        private decimal m_PR16;
        private string m_GR17;
        private int m_ME17;
        private decimal m_PR17;
        private string m_GR18;
        private int m_ME18;
        private decimal m_PR18;
        private string m_GR19;
        private int m_ME19;
        private decimal m_PR19;

        #region Properties

        public int AuftragsID
        {
            get { return m_AuftragsID; }
            set { m_AuftragsID = value; }
        }
        public Int32 ProduktbereichID
        {
            get { return m_ProduktbereichID; }
            set { m_ProduktbereichID = value; }
        }
        public String ProduktbereichText
        {
            get { return m_ProduktbereichText; }
            set { m_ProduktbereichText = value; }
        }
        public Int32 LagerID
        {
            get { return m_LagerID; }
            set { m_LagerID = value; }
        }
        public String LagerText
        {
            get { return m_LagerText; }
            set { m_LagerText = value; }
        }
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
        public Int32 LfzID
        {
            get { return m_LfzID; }
            set { m_LfzID = value; }
        }
        public String AuftragspositionText01
        {
            get { return m_AuftragspositionText01; }
            set { m_AuftragspositionText01 = value; }
        }
        public String AuftragspositionText02
        {
            get { return m_AuftragspositionText02; }
            set { m_AuftragspositionText02 = value; }
        }
        public String AuftragspositionText03
        {
            get { return m_AuftragspositionText03; }
            set { m_AuftragspositionText03 = value; }
        }
        public String AuftragspositionText04
        {
            get { return m_AuftragspositionText04; }
            set { m_AuftragspositionText04 = value; }
        }
        public String AuftragspositionText05
        {
            get { return m_AuftragspositionText05; }
            set { m_AuftragspositionText05 = value; }
        }
        public DateTime TerminAusVerfuegbarkeit
        {
            get { return m_TerminAusVerfuegbarkeit; }
            set { m_TerminAusVerfuegbarkeit = value; }
        }
        public String Sortiment
        {
            get { return m_Sortiment; }
            set { m_Sortiment = value; }
        }
        public Int32 AnzahlSortimente
        {
            get { return m_AnzahlSortimente; }
            set { m_AnzahlSortimente = value; }
        }
        public Int32 Verkaufseinheit
        {
            get { return m_Verkaufseinheit; }
            set { m_Verkaufseinheit = value; }
        }



        public Int32 AuftragspositionID
        {
            get { return m_AuftragspositionID; }
            set { m_AuftragspositionID = value; }
        }

        public bool OnlineVerfuegbar
        {
            get { return m_OnlineVerfuegbar; }
            set { m_OnlineVerfuegbar = value; }
        }

        public string Artikel
        {
            get { return m_Artikel; }
            set { m_Artikel = value; }
        }

        public string Artikelgruppe
        {
            get { return m_Artikelgruppe; }
            set { m_Artikelgruppe = value; }
        }

        public string Bezeichnung1
        {
            get { return m_Bezeichnung1; }
            set { m_Bezeichnung1 = value; }
        }

        public string Bezeichnung2
        {
            get { return m_Bezeichnung2; }
            set { m_Bezeichnung2 = value; }
        }

        public string Bezeichnung3
        {
            get { return m_Bezeichnung3; }
            set { m_Bezeichnung3 = value; }
        }

        public string Bezeichnung4
        {
            get { return m_Bezeichnung4; }
            set { m_Bezeichnung4 = value; }
        }

        public int Farbnummer
        {
            get { return m_Farbnummer; }
            set { m_Farbnummer = value; }
        }

        public string Farbe
        {
            get { return m_Farbe; }
            set { m_Farbe = value; }
        }

        public string Einheit
        {
            get { return m_Einheit; }
            set { m_Einheit = value; }
        }

        public string Bild1
        {
            get { return m_Bild1; }
            set { m_Bild1 = value; }
        }

        public string Bild2
        {
            get { return m_Bild2; }
            set { m_Bild2 = value; }
        }

        public string Bild3
        {
            get { return m_Bild3; }
            set { m_Bild3 = value; }
        }

        public string Bild1Pfad
        {
            get { return m_Bild1Pfad; }
            set { m_Bild1Pfad = value; }
        }

        public string Bild2Pfad
        {
            get { return m_Bild2Pfad; }
            set { m_Bild2Pfad = value; }
        }

        public decimal EKPreis
        {
            get { return m_EKPreis; }
            set { m_EKPreis = value; }
        }

        public decimal VKPreis
        {
            get { return m_VKPreis; }
            set { m_VKPreis = value; }
        }

        public string Artikelbemerkung
        {
            get { return m_Artikelbemerkung; }
            set { m_Artikelbemerkung = value; }
        }

        public string Kundenartikel
        {
            get { return m_Kundenartikel; }
            set { m_Kundenartikel = value; }
        }

        public string Positionsbemerkung
        {
            get { return m_Positionsbemerkung; }
            set { m_Positionsbemerkung = value; }
        }

        public DateTime Termin
        {
            get { return m_Termin; }
            set { m_Termin = value; }
        }

        public string LfzKW
        {
            get { return m_LfzKW; }
            set { m_LfzKW = value; }
        }

        public string LfzText
        {
            get { return m_LfzText; }
            set { m_LfzText = value; }
        }

        public int TotalMenge
        {
            get
            {
                // Recomputed on every read as the sum of ME01 to ME19 times AnzahlSortimente. For
                // example, ME01 = 2, ME02 = 3, the other slots 0 and AnzahlSortimente = 4 give (2
                // + 3) * 4 = 20. The arithmetic is int, so overflow follows the project's checked
                // or unchecked setting.
                return (m_ME01 + m_ME02 + m_ME03 + m_ME04 + m_ME05 +
                    m_ME06 + m_ME07 + m_ME08 + m_ME09 + m_ME10 +
                    m_ME11 + m_ME12 + m_ME13 + m_ME14 + m_ME15 +
                    m_ME16 + m_ME17 + m_ME18 + m_ME19) * m_AnzahlSortimente;
            }
            set { m_TotalMenge = value; }
        }

        public decimal TotalWert
        {
            get
            {
                // Adds two parts: each ME slot times the PR of the same suffix, summed and
                // multiplied by AnzahlSortimente; plus the TotalMenge count times EKPreis. With
                // ME01 = 2, PR01 = 1.50, ME02 = 3, PR02 = 2.00, the other slots 0,
                // AnzahlSortimente = 4 and EKPreis = 10, this is (3.00 + 6.00) * 4 + 20 * 10 = 36
                // + 200 = 236. The ME sum in the second part is added as int before the cast.
                // Decimal arithmetic throws OverflowException instead of wrapping.
                return ((decimal)m_ME01 * m_PR01 + (decimal)m_ME02 * m_PR02 + (decimal)m_ME03 * m_PR03 + (decimal)m_ME04 * m_PR04 + (decimal)m_ME05 * m_PR05 +
                    (decimal)m_ME06 * m_PR06 + (decimal)m_ME07 * m_PR07 + (decimal)m_ME08 * m_PR08 + (decimal)m_ME09 * m_PR09 + (decimal)m_ME10 * m_PR10 +
                    (decimal)m_ME11 * m_PR11 + (decimal)m_ME12 * m_PR12 + (decimal)m_ME13 * m_PR13 + (decimal)m_ME14 * m_PR14 + (decimal)m_ME15 * m_PR15 +
                    (decimal)m_ME16 * m_PR16 + (decimal)m_ME17 * m_PR17 + (decimal)m_ME18 * m_PR18 + (decimal)m_ME19 * m_PR19) * (decimal)m_AnzahlSortimente +
                    ((decimal)(m_ME01 + m_ME02 + m_ME03 + m_ME04 + m_ME05 + m_ME06 + m_ME07 + m_ME08 + m_ME09 + m_ME10 +
                    m_ME11 + m_ME12 + m_ME13 + m_ME14 + m_ME15 + m_ME16 + m_ME17 + m_ME18 + m_ME19) * m_AnzahlSortimente) * m_EKPreis;
            }
            set { m_TotalWert = value; }
        }

        public string Waehrung
        {
            get { return m_Waehrung; }
            set { m_Waehrung = value; }
        }

        /// <summary>
        /// Assigning a new folder changes ImageFileName on its next read.
        /// </summary>
        public string ImagePath
        {
            get { return m_ImagePath; }
            set { m_ImagePath = value; }
        }

        public string ImageFileName
        {
            // Always the fixed name sample.jpg inside ImagePath, independent of the Bild fields.
            // Path.Combine throws ArgumentNullException if ImagePath has been set to null.
            get { return Path.Combine(ImagePath, "sample.jpg"); }
        }

        /// <summary>
        /// False after the long constructor and false by default after the parameterless one.
        /// </summary>
        public bool Selected
        {
            get { return m_Selected; }
            set { m_Selected = value; }
        }

        public Rectangle ZeigeBild1Rect
        {
            // Rectangle is a struct, so this getter returns a copy. Changing members of the
            // returned value leaves the stored rectangle unchanged; assign a whole new Rectangle
            // instead.
            get { return m_ZeigeBild1Rect; }
            set { m_ZeigeBild1Rect = value; }
        }

        public Rectangle ZeigeBild2Rect
        {
            get { return m_ZeigeBild2Rect; }
            set { m_ZeigeBild2Rect = value; }
        }

        public Boolean ZeigeBild1Checked
        {
            get { return m_ZeigeBild1Checked; }
            set { m_ZeigeBild1Checked = value; }
        }

        public Boolean ZeigeBild2Checked
        {
            get { return m_ZeigeBild2Checked; }
            set { m_ZeigeBild2Checked = value; }
        }

        public Int64 ZeigeBild1Ofs
        {
            // Offsets and lengths are Int64 and stay 0 until a caller sets them.
            get { return m_ZeigeBild1Ofs; }
            set { m_ZeigeBild1Ofs = value; }
        }

        public Int64 ZeigeBild1Length
        {
            get { return m_ZeigeBild1Length; }
            set { m_ZeigeBild1Length = value; }
        }

        public Int64 ZeigeBild2Ofs
        {
            get { return m_ZeigeBild2Ofs; }
            set { m_ZeigeBild2Ofs = value; }
        }

        public Int64 ZeigeBild2Length
        {
            get { return m_ZeigeBild2Length; }
            set { m_ZeigeBild2Length = value; }
        }

        public string GR01
        {
            get { return m_GR01; }
            set { m_GR01 = value; }
        }

        /// <summary>
        /// Neither total is cached, so a new ME value through this setter or Increase shows up in
        /// TotalMenge and TotalWert on their next read.
        /// </summary>
        public int ME01
        {
            get { return m_ME01; }
            set { m_ME01 = value; }
        }

        /// <summary>
        /// A PR value enters TotalWert only multiplied by the ME of the same number, so a PR whose
        /// ME is 0 adds nothing.
        /// </summary>
        public decimal PR01
        {
            get { return m_PR01; }
            set { m_PR01 = value; }
        }

        public string GR02
        {
            get { return m_GR02; }
            set { m_GR02 = value; }
        }

        public int ME02
        {
            get { return m_ME02; }
            set { m_ME02 = value; }
        }

        public decimal PR02
        {
            get { return m_PR02; }
            set { m_PR02 = value; }
        }

        public string GR03
        {
            get { return m_GR03; }
            set { m_GR03 = value; }
        }

        public int ME03
        {
            get { return m_ME03; }
            set { m_ME03 = value; }
        }

        public decimal PR03
        {
            get { return m_PR03; }
            set { m_PR03 = value; }
        }

        public string GR04
        {
            get { return m_GR04; }
            set { m_GR04 = value; }
        }

        public int ME04
        {
            get { return m_ME04; }
            set { m_ME04 = value; }
        }

        public decimal PR04
        {
            get { return m_PR04; }
            set { m_PR04 = value; }
        }

        public string GR05
        {
            get { return m_GR05; }
            set { m_GR05 = value; }
        }

        public int ME05
        {
            get { return m_ME05; }
            set { m_ME05 = value; }
        }

        public decimal PR05
        {
            get { return m_PR05; }
            set { m_PR05 = value; }
        }

        public string GR06
        {
            get { return m_GR06; }
            set { m_GR06 = value; }
        }

        public int ME06
        {
            get { return m_ME06; }
            set { m_ME06 = value; }
        }

        public decimal PR06
        {
            get { return m_PR06; }
            set { m_PR06 = value; }
        }

        public string GR07
        {
            get { return m_GR07; }
            set { m_GR07 = value; }
        }

        public int ME07
        {
            get { return m_ME07; }
            set { m_ME07 = value; }
        }

        public decimal PR07
        {
            get { return m_PR07; }
            set { m_PR07 = value; }
        }

        public string GR08
        {
            get { return m_GR08; }
            set { m_GR08 = value; }
        }

        public int ME08
        {
            get { return m_ME08; }
            set { m_ME08 = value; }
        }

        public decimal PR08
        {
            get { return m_PR08; }
            set { m_PR08 = value; }
        }

        public string GR09
        {
            get { return m_GR09; }
            set { m_GR09 = value; }
        }

        public int ME09
        {
            get { return m_ME09; }
            set { m_ME09 = value; }
        }

        public decimal PR09
        {
            get { return m_PR09; }
            set { m_PR09 = value; }
        }

        public string GR10
        {
            get { return m_GR10; }
            set { m_GR10 = value; }
        }

        public int ME10
        {
            get { return m_ME10; }
            set { m_ME10 = value; }
        }

        public decimal PR10
        {
            get { return m_PR10; }
            set { m_PR10 = value; }
        }

        public string GR11
        {
            get { return m_GR11; }
            set { m_GR11 = value; }
        }

        public int ME11
        {
            get { return m_ME11; }
            set { m_ME11 = value; }
        }

        public decimal PR11
        {
            get { return m_PR11; }
            set { m_PR11 = value; }
        }

        public string GR12
        {
            get { return m_GR12; }
            set { m_GR12 = value; }
        }

        public int ME12
        {
            get { return m_ME12; }
            set { m_ME12 = value; }
        }

        public decimal PR12
        {
            get { return m_PR12; }
            set { m_PR12 = value; }
        }

        public string GR13
        {
            get { return m_GR13; }
            set { m_GR13 = value; }
        }

        public int ME13
        {
            get { return m_ME13; }
            set { m_ME13 = value; }
        }

        public decimal PR13
        {
            get { return m_PR13; }
            set { m_PR13 = value; }
        }

        public string GR14
        {
            get { return m_GR14; }
            set { m_GR14 = value; }
        }

        public int ME14
        {
            get { return m_ME14; }
            set { m_ME14 = value; }
        }

        public decimal PR14
        {
            get { return m_PR14; }
            set { m_PR14 = value; }
        }

        public string GR15
        {
            get { return m_GR15; }
            set { m_GR15 = value; }
        }

        public int ME15
        {
            get { return m_ME15; }
            set { m_ME15 = value; }
        }

        public decimal PR15
        {
            get { return m_PR15; }
            set { m_PR15 = value; }
        }

        public string GR16
        {
            get { return m_GR16; }
            set { m_GR16 = value; }
        }

        public int ME16
        {
            get { return m_ME16; }
            set { m_ME16 = value; }
        }

        public decimal PR16
        {
            get { return m_PR16; }
            set { m_PR16 = value; }
        }

        public string GR17
        {
            get { return m_GR17; }
            set { m_GR17 = value; }
        }

        public int ME17
        {
            get { return m_ME17; }
            set { m_ME17 = value; }
        }

        public decimal PR17
        {
            get { return m_PR17; }
            set { m_PR17 = value; }
        }

        public string GR18
        {
            get { return m_GR18; }
            set { m_GR18 = value; }
        }

        public int ME18
        {
            get { return m_ME18; }
            set { m_ME18 = value; }
        }

        public decimal PR18
        {
            get { return m_PR18; }
            set { m_PR18 = value; }
        }

        public string GR19
        {
            get { return m_GR19; }
            set { m_GR19 = value; }
        }

        /// <summary>
        /// ME19 is the last slot summed by the totals and the highest number Increase accepts.
        /// </summary>
        public int ME19
        {
            get { return m_ME19; }
            set { m_ME19 = value; }
        }

        public decimal PR19
        {
            get { return m_PR19; }
            set { m_PR19 = value; }
        }
        #endregion

        /// <summary>
        /// Sets only the image folder. Strings stay null, numbers 0, dates DateTime.MinValue and
        /// rectangles Rectangle.Empty. With AnzahlSortimente at 0, both totals read 0 until it is
        /// set.
        /// </summary>
        public ArtikelsListItem()
        {
            m_ImagePath = @"C:\Sources2006\SOLROLIO_PC\WinSolrolio\WinSolrolio\Images2";
        }

        /// <summary>
        /// Copies each argument into the field of the same name. The parameters are grouped rather
        /// than interleaved by slot: all nineteen GR values, then all ME values, then all PR
        /// values, with AnzahlSortimente last. A caller that passes them slot by slot would shift
        /// values into the wrong slots without any error.
        /// </summary>
        public ArtikelsListItem(int _AuftragspositionID, bool _OnlineVerfuegbar, string _Artikel, string _Artikelgruppe, string _Bezeichnung1,
            string _Bezeichnung2, string _Bezeichnung3, string _Bezeichnung4, int _Farbnummer, string _Farbe, string _Einheit, string _Bild1, string _Bild2,
            string _Bild1Pfad, string _Bild2Pfad, decimal _EKPreis, decimal _VKPreis,
            string _Artikelbemerkung, string _Kundenartikel, string _Positionsbemerkung, DateTime _Termin, string _LfzKW, string _LfzText,
            int _TotalMenge, decimal _TotalWert, string _Waehrung,
            string _GR01, string _GR02, string _GR03, string _GR04, string _GR05, string _GR06, string _GR07, string _GR08, string _GR09,
            string _GR10, string _GR11, string _GR12, string _GR13, string _GR14, string _GR15, string _GR16, string _GR17, string _GR18,
            string _GR19, int _ME01, int _ME02, int _ME03, int _ME04, int _ME05, int _ME06, int _ME07, int _ME08, int _ME09, int _ME10,
            int _ME11, int _ME12, int _ME13, int _ME14, int _ME15, int _ME16, int _ME17, int _ME18, int _ME19, decimal _PR01, decimal _PR02,
            decimal _PR03, decimal _PR04, decimal _PR05, decimal _PR06, decimal _PR07, decimal _PR08, decimal _PR09, decimal _PR10, decimal _PR11,
            decimal _PR12, decimal _PR13, decimal _PR14, decimal _PR15, decimal _PR16, decimal _PR17, decimal _PR18, decimal _PR19,
            int _AnzahlSortimente)
        {
            m_AuftragspositionID = _AuftragspositionID;
            m_OnlineVerfuegbar = _OnlineVerfuegbar;
            m_Artikel = _Artikel;
            m_Artikelgruppe = _Artikelgruppe;
            m_Bezeichnung1 = _Bezeichnung1;
            m_Bezeichnung2 = _Bezeichnung2;
            m_Bezeichnung3 = _Bezeichnung3;
            m_Bezeichnung4 = _Bezeichnung4;
            m_Farbnummer = _Farbnummer;
            m_Farbe = _Farbe;
            m_Einheit = _Einheit;
            m_Bild1 = _Bild1;
            m_Bild2 = _Bild2;
            // Bild3 has no parameter and starts as an empty string, not null.
            m_Bild3 = "";
            m_Bild1Pfad = _Bild1Pfad;
            m_Bild2Pfad = _Bild2Pfad;
            m_EKPreis = _EKPreis;
            m_VKPreis = _VKPreis;
            m_Artikelbemerkung = _Artikelbemerkung;
            m_Kundenartikel = _Kundenartikel;
            m_Positionsbemerkung = _Positionsbemerkung;
            m_Termin = _Termin;
            m_LfzKW = _LfzKW;
            m_LfzText = _LfzText;
            m_TotalMenge = _TotalMenge;
            m_TotalWert = _TotalWert;
            m_Waehrung = _Waehrung;
            m_ImagePath = @"C:\Sources2006\SOLROLIO_PC\WinSolrolio\WinSolrolio\Images2";
            m_Selected = false;


            // Display state always starts cleared: both flags false, both rectangles empty and all
            // offsets and lengths 0, whatever item the data comes from.
            m_ZeigeBild1Checked = false;
            m_ZeigeBild2Checked = false;
            m_ZeigeBild1Rect = Rectangle.Empty;
            m_ZeigeBild2Rect = Rectangle.Empty;
            m_ZeigeBild1Ofs = 0;
            m_ZeigeBild1Length = 0;
            m_ZeigeBild2Ofs = 0;
            m_ZeigeBild2Length = 0;

            // GR strings are copied as given, null included; nothing here checks them.
            m_GR01 = _GR01;
            m_GR02 = _GR02;
            m_GR03 = _GR03;
            m_GR04 = _GR04;
            m_GR05 = _GR05;
            m_GR06 = _GR06;
            m_GR07 = _GR07;
            m_GR08 = _GR08;
            m_GR09 = _GR09;
            m_GR10 = _GR10;
            m_GR11 = _GR11;
            m_GR12 = _GR12;
            m_GR13 = _GR13;
            m_GR14 = _GR14;
            m_GR15 = _GR15;
            m_GR16 = _GR16;
            m_GR17 = _GR17;
            m_GR18 = _GR18;
            m_GR19 = _GR19;
            // These nineteen values, together with AnzahlSortimente, fully determine TotalMenge.
            m_ME01 = _ME01;
            m_ME02 = _ME02;
            m_ME03 = _ME03;
            m_ME04 = _ME04;
            m_ME05 = _ME05;
            m_ME06 = _ME06;
            m_ME07 = _ME07;
            m_ME08 = _ME08;
            m_ME09 = _ME09;
            m_ME10 = _ME10;
            m_ME11 = _ME11;
            m_ME12 = _ME12;
            m_ME13 = _ME13;
            m_ME14 = _ME14;
            m_ME15 = _ME15;
            m_ME16 = _ME16;
            m_ME17 = _ME17;
            m_ME18 = _ME18;
            m_ME19 = _ME19;
            m_PR01 = _PR01;
            m_PR02 = _PR02;
            m_PR03 = _PR03;
            m_PR04 = _PR04;
            m_PR05 = _PR05;
            m_PR06 = _PR06;
            m_PR07 = _PR07;
            m_PR08 = _PR08;
            m_PR09 = _PR09;
            m_PR10 = _PR10;
            m_PR11 = _PR11;
            m_PR12 = _PR12;
            m_PR13 = _PR13;
            m_PR14 = _PR14;
            m_PR15 = _PR15;
            m_PR16 = _PR16;
            m_PR17 = _PR17;
            m_PR18 = _PR18;
            m_PR19 = _PR19;
            // AnzahlSortimente is the last parameter, after the PR group.
            m_AnzahlSortimente = _AnzahlSortimente;
        }

        /// <summary>
        /// Writes this item's editable values, through the table's DefaultView, into every row
        /// whose AuftragspositionID equals this item's. Only the ME and PR columns,
        /// AnzahlSortimente, Artikelbemerkung, Kundenartikel, LfzKW and LfzText are written. Each
        /// of those column names must exist in the table, or the DataRowView indexer throws.
        /// </summary>
        public void Save(DataTable Auftragspositionen)
        {
            DataView dv = Auftragspositionen.DefaultView;
            // Builds the filter from the integer ID: for ID 42 the expression is
            // AuftragspositionID = 42. It replaces any filter already on DefaultView and remains
            // set after Save returns. Other code using DefaultView then sees only this position's
            // rows until it resets RowFilter.
            dv.RowFilter = "AuftragspositionID = " + m_AuftragspositionID;

            // With no matching row nothing is written; with several matches, all of them get the
            // same values. The loop writes no column the filter tests, so rows do not drop out of
            // the view while it runs.
            foreach (DataRowView row in dv)
            {
                // Each column must accept an int value; the row rejects a value it cannot convert
                // to the column type.
                row["ME01"] = m_ME01;
                row["ME02"] = m_ME02;
                row["ME03"] = m_ME03;
                row["ME04"] = m_ME04;
                row["ME05"] = m_ME05;
                row["ME06"] = m_ME06;
                row["ME07"] = m_ME07;
                row["ME08"] = m_ME08;
                row["ME09"] = m_ME09;
                row["ME10"] = m_ME10;
                row["ME11"] = m_ME11;
                row["ME12"] = m_ME12;
                row["ME13"] = m_ME13;
                row["ME14"] = m_ME14;
                row["ME15"] = m_ME15;
                row["ME16"] = m_ME16;
                row["ME17"] = m_ME17;
                row["ME18"] = m_ME18;
                row["ME19"] = m_ME19;

                // PR values are written as the decimals held in memory, without rounding.
                row["PR01"] = m_PR01;
                row["PR02"] = m_PR02;
                row["PR03"] = m_PR03;
                row["PR04"] = m_PR04;
                row["PR05"] = m_PR05;
                row["PR06"] = m_PR06;
                row["PR07"] = m_PR07;
                row["PR08"] = m_PR08;
                row["PR09"] = m_PR09;
                row["PR10"] = m_PR10;
                row["PR11"] = m_PR11;
                row["PR12"] = m_PR12;
                row["PR13"] = m_PR13;
                row["PR14"] = m_PR14;
                row["PR15"] = m_PR15;
                row["PR16"] = m_PR16;
                row["PR17"] = m_PR17;
                row["PR18"] = m_PR18;
                row["PR19"] = m_PR19;
                // These five columns are the only values outside the slots that Save copies back.
                // Other properties changed on the item, such as Positionsbemerkung, Termin or
                // Selected, stay in memory only.
                row["AnzahlSortimente"] = m_AnzahlSortimente;
                row["Artikelbemerkung"] = m_Artikelbemerkung;
                row["Kundenartikel"] = m_Kundenartikel;
                row["LfzKW"] = m_LfzKW;
                row["LfzText"] = m_LfzText;
            }
        }

        /// <summary>
        /// Adds one to the ME slot numbered gr, so Increase(3) raises ME03 by one and TotalMenge by
        /// AnzahlSortimente. Values outside 1 to 19 match no case and leave the item unchanged.
        /// Nothing reaches a table until Save is called.
        /// </summary>
        public void Increase(int gr)
        {
            switch (gr)
            {
                // Case labels map one to one onto the two-digit suffix: 1 to ME01, up to 19 to
                // ME19.
                case 1:
                    m_ME01++;
                    break;
                case 2:
                    m_ME02++;
                    break;
                case 3:
                    m_ME03++;
                    break;
                case 4:
                    m_ME04++;
                    break;
                case 5:
                    m_ME05++;
                    break;
                case 6:
                    m_ME06++;
                    break;
                case 7:
                    m_ME07++;
                    break;
                case 8:
                    m_ME08++;
                    break;
                case 9:
                    m_ME09++;
                    break;
                case 10:
                    m_ME10++;
                    break;
                case 11:
                    m_ME11++;
                    break;
                case 12:
                    m_ME12++;
                    break;
                case 13:
                    m_ME13++;
                    break;
                case 14:
                    m_ME14++;
                    break;
                case 15:
                    m_ME15++;
                    break;
                case 16:
                    m_ME16++;
                    break;
                case 17:
                    m_ME17++;
                    break;
                case 18:
                    m_ME18++;
                    break;
                case 19:
                    m_ME19++;
                    break;
            }
        }

    }
}
