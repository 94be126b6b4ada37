/*
 * Adds to PositionForm an immutable record of article group, delivery week and delivery text, a
 * type-named logger, and two helpers reading an XML element's "txt" child: one tests it for text,
 * one wraps its text in a k<string>.
 */
using System.Windows.Forms;
using LORDALIX;
using System.Data.SqlClient;
using System.Reflection;
using LORDALIX.Comeleo;
using System.ServiceModel;
using Valvivio.WinComeleo.Plugins.Shared;
using Valvivio.WinComeleo.Plugins.Shared.Util;
using Valvivio.WinComeleo.Plugins.OrderConfirmation;

namespace WinComeleo
{
    public partial class PositionForm : System.Windows.Forms.Form
    {
        /// <summary>
        /// Fields are set only by the constructor and read through getters, so instances never
        /// change.
        /// </summary>
        private class LieferKW
        {
            private string m_Artikelgruppe;
            private string m_LfzKW;
            private string m_LfzText;

            public string Artikelgruppe
            {
                get { return m_Artikelgruppe; }
            }
            /// <summary>
            /// Lieferzeit KW
            /// </summary>
            public string LfzKW
            {
                get { return m_LfzKW; }
            }
            /// <summary>
            /// Lieferzeit Text
            /// </summary>
            public string LfzText
            {
                get { return m_LfzText; }
            }
            /// <summary>
            /// Konstruktor
            /// </summary>
            public LieferKW(string Artikelgruppe, string LfzKW, string LfzText)
            {
                m_Artikelgruppe = Artikelgruppe;
                m_LfzKW = LfzKW;
                m_LfzText = LfzText;
            }
        }

        private static readonly log4net.ILog Log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

        private static bool HasText(System.Xml.Linq.XElement xEle)
        {
            // A missing "txt" child makes Element return null, so this throws instead of returning
            // false; an empty <txt/> returns false.
            return xEle.Element("txt").Value.Length > 0;
        }

        private static k<string> ToTextItem(System.Xml.Linq.XElement xEle)
        {
            // Needs a "txt" child just as HasText does.
            return new k<string>(xEle.Element("txt").Value.ToString());
        }
    }
}
