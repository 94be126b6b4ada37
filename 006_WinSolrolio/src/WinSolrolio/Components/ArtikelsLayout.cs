/*
 * Holds a layout description for article rows: an optional image size, line counts, box sizes and
 * a font size, plus a set of fields, each placed by line number, horizontal position and width.
 * Each field goes into a SortedList keyed by a LayoutPosition built from its line and position.
 * The indexer therefore returns fields in the order LayoutComparer defines, not in the order they
 * were added.
 */
using System.Collections.Generic;

namespace WinSolrolio.Components
{
    class ArtikelsLayoutField
    {
        private int m_LineNo;
        private int m_Position;
        private int m_Width;

        public int LineNo
        {
            get { return m_LineNo; }
        }

        public int Position
        {
            get { return m_Position; }
        }

        public int Width
        {
            get { return m_Width; }
        }

        public ArtikelsLayoutField(int lineNo, int position, int width)
        {
            m_LineNo = lineNo;
            m_Position = position;
            m_Width = width;
        }
    }

    class ArtikelsLayout
    {
        private int m_ImageSize;
        private int m_LineCount;
        private int m_LineHeight;
        private float m_BoxFontSize;
        private int m_BoxWidth;
        private int m_BoxHeight;
        private int m_BoxLineCount;
        private LayoutComparer m_Comparer;
        /// <summary>
        /// Ordered only by m_Comparer. LayoutPosition defines no equality of its own, so the
        /// comparer alone decides whether two keys clash.
        /// </summary>
        private SortedList<LayoutPosition, ArtikelsLayoutField> m_Fields;

        public bool HasImage
        {
            // A size of zero or a negative size both count as no image.
            get { return m_ImageSize > 0; }
        }

        public int ImageSize
        {
            get { return m_ImageSize; }
        }

        public int LineCount
        {
            get { return m_LineCount; }
        }

        public float BoxFontSize
        {
            get { return m_BoxFontSize; }
        }

        public int BoxWidth
        {
            get { return m_BoxWidth; }
        }

        public int BoxLineCount
        {
            get { return m_BoxLineCount; }
        }

        public int LineHeight
        {
            get { return m_LineHeight; }
            // LineHeight and BoxHeight start at 0 in the constructor and are the only layout
            // values that can change after construction.
            set { m_LineHeight = value; }
        }

        public int BoxHeight
        {
            get { return m_BoxHeight; }
            set { m_BoxHeight = value; }
        }

        public ArtikelsLayoutField this[int index]
        {
            get
            {
                // The index counts in sorted key order, from 0 to the field count minus one;
                // SortedList throws ArgumentOutOfRangeException outside that range.
                return m_Fields.Values[index];     
            }
        }

        public ArtikelsLayout(int imageSize, int lineCount, int boxWidth, int boxLineCount, float boxFontSize)
        {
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

        public void AddField(ArtikelsLayoutField field)
        {
            // SortedList.Add throws ArgumentException when the comparer reports the same line and
            // position as an existing field, so each slot holds at most one field.
            m_Fields.Add(new LayoutPosition(field.LineNo, field.Position), field);
        }
    }

    class LayoutPosition
    {
        private int m_LineNo;
        private int m_Position;

        public int LineNo
        {
            get { return m_LineNo; }
        }

        public int Position
        {
            get { return m_Position; }
        }

        public LayoutPosition(int lineNo, int position)
        {
            m_LineNo = lineNo;
            m_Position = position;
        }   
    }
}
