/*
 * Describes how article information is laid out and where on screen its boxes sit. ArtikelsLayout
 * holds overall sizes and a set of ArtikelsLayoutField entries, which it keeps ordered by line and
 * then position using LayoutPosition keys and LayoutComparer. SortimentBox and BildBox are
 * rectangles whose inRect method tests whether a point falls inside. A SortimentBox also carries
 * an index and a Groessen value, and a BildBox carries an image name with an offset and a length.
 */
namespace WinComeleo.Components {
   using System;
   using System.Collections.Generic;

   /// <summary>
   /// Immutable field description: its line number, position and width are set only by the
   /// constructor.
   /// </summary>
   internal class ArtikelsLayoutField {
      #region Fields
      private int m_LineNo;
      private int m_Position;
      private int m_Width;
      #endregion
      #region Properties
      public int LineNo {
         get {
            return m_LineNo;
         }
      }

      public int Position {
         get {
            return m_Position;
         }
      }

      public int Width {
         get {
            return m_Width;
         }
      }
      #endregion
      #region Ctor
      public ArtikelsLayoutField(int lineNo, int position, int width) {
         m_LineNo = lineNo;
         m_Position = position;
         m_Width = width;
      }
      #endregion
   }


   internal class ArtikelsLayout {
      #region Fields
      /// <summary>
      /// An ImageSize of zero or less makes HasImage false.
      /// </summary>
      private int m_ImageSize;
      private int m_LineCount;
      private int m_LineHeight;
      private float m_BoxFontSize;
      private int m_BoxWidth;
      private int m_BoxHeight;
      private int m_BoxLineCount;

      private LayoutComparer m_Comparer;
      /// <summary>
      /// LayoutPosition does not override equality, so SortedList uses m_Comparer both to order
      /// keys and to detect duplicates.
      /// </summary>
      private SortedList<LayoutPosition, ArtikelsLayoutField> m_Fields;
      #endregion
      #region Properties
      public bool HasImage {
         get {
            return m_ImageSize > 0;
         }
      }
      public int ImageSize {
         get {
            return m_ImageSize;
         }
      }
      public int LineCount {
         get {
            return m_LineCount;
         }
      }
      public float BoxFontSize {
         get {
            return m_BoxFontSize;
         }
      }
      public int BoxWidth {
         get {
            return m_BoxWidth;
         }
      }
      public int BoxLineCount {
         get {
            return m_BoxLineCount;
         }
      }
      /// <summary>
      /// LineHeight and BoxHeight start at 0 in the constructor and are the only settable values,
      /// so they must be assigned before they carry a real size.
      /// </summary>
      public int LineHeight {
         get {
            return m_LineHeight;
         }
         set {
            m_LineHeight = value;
         }
      }
      public int BoxHeight {
         get {
            return m_BoxHeight;
         }
         set {
            m_BoxHeight = value;
         }
      }
      /// <summary>
      /// Fields come back in sorted order rather than insertion order, so index 0 is the field with
      /// the lowest line and, within that line, the lowest position. An index out of range makes
      /// SortedList throw ArgumentOutOfRangeException.
      /// </summary>
      public ArtikelsLayoutField this[int index] {
         get {
            return m_Fields.Values[index];
         }
      }
      #endregion
      #region Ctor
      public ArtikelsLayout(int imageSize, int lineCount, int boxWidth, int boxLineCount, float boxFontSize) {
         m_ImageSize = imageSize;
         m_LineCount = lineCount;
         m_LineHeight = 0;
         m_BoxWidth = boxWidth;
         m_BoxLineCount = boxLineCount;
         m_BoxFontSize = boxFontSize;
         m_BoxHeight = 0;

         m_Comparer = new LayoutComparer();
         m_Fields = new SortedList<LayoutPosition, ArtikelsLayoutField>(m_Comparer);
      }
      #endregion
      #region public Functions
      public void AddField(ArtikelsLayoutField field) {
         m_Fields.Add(new LayoutPosition(field.LineNo, field.Position), field);
      }
      #endregion
   }

   internal class LayoutPosition {
      #region Fields
      private int m_LineNo;
      private int m_Position;
      #endregion
      #region Properties
      public int LineNo {
         get {
            return m_LineNo;
         }
      }

      public int Position {
         get {
            return m_Position;
         }
      }
      #endregion
      #region Ctor
      public LayoutPosition(int lineNo, int position) {
         m_LineNo = lineNo;
         m_Position = position;
      }
      #endregion
   }

   /// <summary>
   /// Orders layout positions by line, then by position within the line.
   /// </summary>
   internal class LayoutComparer : IComparer<LayoutPosition> {
      /// <summary>
      /// Line decides first, and position only breaks ties: (1, 9) sorts before (2, 0), and (3, 4)
      /// sorts before (3, 7).
      /// </summary>
      public int Compare(LayoutPosition x, LayoutPosition y) {
         int result = x.LineNo.CompareTo(y.LineNo);
         return result != 0 ? result : x.Position.CompareTo(y.Position);
      }
   }

   internal class SortimentBox {
      private int idx;
      private int gr;
      private int x;
      private int y;
      private int x2;
      private int y2;

      public int Index {
         get {
            return idx;
         }
         set {
            idx = value;
         }
      }
      public int Groessen {
         get {
            return gr;
         }
         set {
            gr = value;
         }
      }

      /// <summary>
      /// Uses strict comparisons, so points exactly on an edge are outside. For a box from (10, 10)
      /// to (20, 20), (15, 15) is inside and (10, 15) is not. If x &gt;= x2 or y &gt;= y2, no point
      /// is ever inside.
      /// </summary>
      public bool inRect(int ex, int ey) {
         if (ex > x && ex < x2 && ey > y && ey < y2) {
            return true;
         } else {
            return false;
         }
      }

      /// <summary>
      /// Parameters come as X, Y, X2, Y2, and inRect treats X, Y as the lower bounds and X2, Y2 as
      /// the upper bounds.
      /// </summary>
      public SortimentBox(int itemIndex, int Gr, int X, int Y, int X2, int Y2) {
         idx = itemIndex;
         gr = Gr;
         x = X;
         x2 = X2;
         y = Y;
         y2 = Y2;
      }
   }

   internal class BildBox {
      private int x;
      private int y;
      private int x2;
      private int y2;
      private string bild;
      private long ofs;
      private long length;

      public string Bild {
         get {
            return bild;
         }
         set {
            bild = value;
         }
      }

      public long Ofs {
         get {
            return ofs;
         }
         set {
            ofs = value;
         }
      }
      public long Length {
         get {
            return length;
         }
         set {
            length = value;
         }
      }

      /// <summary>
      /// Applies the same strict, edge-excluding hit test as SortimentBox.inRect.
      /// </summary>
      public bool inRect(int ex, int ey) {
         if (ex > x && ex < x2 && ey > y && ey < y2) {
            return true;
         } else {
            return false;
         }
      }

      /// <summary>
      /// Sets offset and length to 0.
      /// </summary>
      public BildBox(string Bild, int X, int Y, int X2, int Y2) {
         bild = Bild;
         x = X;
         x2 = X2;
         y = Y;
         y2 = Y2;
         ofs = 0;
         length = 0;
      }

      /// <summary>
      /// Stores the given offset and length exactly as passed.
      /// </summary>
      public BildBox(string Bild, int X, int Y, int X2, int Y2, long OFS, long LENGTH) {
         bild = Bild;
         x = X;
         x2 = X2;
         y = Y;
         y2 = Y2;
         ofs = OFS;
         length = LENGTH;
      }
   }
}
