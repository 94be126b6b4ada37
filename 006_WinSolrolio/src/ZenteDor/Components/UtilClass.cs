/*
 * Holds rectangle hit-test records and helpers for names that end in a number. SortimentBox and
 * BildBox each store a rectangle plus a payload, either two ints or a string, and report whether a
 * point lies strictly inside it. StrUtils splits a name ending in a fixed-width number into its
 * base and its numeric suffix.
 */
using System;
using System.Windows.Forms;

namespace ZenteDor.Components
{
    class SortimentBox
    {
        private int idx;
        private int gr;
        private int x;
        private int y;
        private int x2;
        private int y2;

        public int Index
        {
            get { return idx; }
            set { idx = value; }
        }
        
        public int Groessen
        {
            get { return gr; }
            set { gr = value; }
        }

        /// <summary>
        /// Bounds are exclusive: with x=10 and x2=20, ex of 10 or 20 misses and only 11..19 hits;
        /// corners are not reordered, so a box built with X &gt; X2 never hits.
        /// </summary>
        public bool inRect(int ex, int ey)
        {
            if ((ex > x) && (ex < x2) && (ey > y) && (ey < y2))
                return true;
            else
                return false;
        }

        public SortimentBox(int itemIndex, int Gr, int X, int Y, int X2, int Y2)
        {
            idx = itemIndex;
            gr = Gr;
            x = X;
            x2 = X2;
            y = Y;
            y2 = Y2;
        }
    }  // class SortimentBox

    class BildBox
    {
        private int x;
        private int y;
        private int x2;
        private int y2;
        private string bild;

        public string Bild
        {
            get { return bild; }
            set { bild = value; }
        }

        public bool inRect(int ex, int ey)
        {
            if ((ex > x) && (ex < x2) && (ey > y) && (ey < y2))
                return true;
            else
                return false;
        }

        public BildBox(string Bild, int X, int Y, int X2, int Y2)
        {
            bild = Bild;
            x = X;
            x2 = X2;
            y = Y;
            y2 = Y2;
        }
    }  // class BildBox
}  // namespace


namespace ZenteDor.Components
{
    public static class StrUtils
    {
        public static bool IsNull(string s)
        {
            return ((s == null) || (s.Length == 0));
        }

        /// <summary>
        /// Reads the last numlen characters as an int, e.g. "button03" with 2 gives 3; throws if
        /// the name is shorter than numlen or the suffix is not digits.
        /// </summary>
        public static int IndexOfObjectName(string name, int numlen)
        {
            return int.Parse(name.Substring(name.Length - numlen, numlen));
        }

        public static string StrIndexOfObjectName(string name, int numlen)
        {
            return name.Substring(name.Length - numlen, numlen);
        }

        /// <summary>
        /// Complements the suffix helpers: "button03" with 2 gives "button", so the base plus
        /// StrIndexOfObjectName rebuilds the name.
        /// </summary>
        public static string ObjectBaseName(string name, int numlen)
        {
            return name.Substring(0, name.Length - numlen);
        }
    } // class StrUtils
}  // namespace
