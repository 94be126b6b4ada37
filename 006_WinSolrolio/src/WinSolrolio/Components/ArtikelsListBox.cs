/*
 * Owner-drawn Windows Forms list that paints each article as a row with up to two thumbnail
 * images, five text lines and a two-row grid of size boxes showing size, quantity and price.
 * OnPaint works out row metrics and the scroll range through RecalcDrawingValues, then paints the
 * visible rows through DrawItem and DrawBoxItem. While drawing, those two methods record the
 * screen rectangles of thumbnails and size boxes in three hashtables, which are cleared at the
 * start of every paint. The mouse handlers hit-test against those tables, so they act on the last
 * painted state: a mouse down records which image was pressed, and a left mouse up selects the row
 * and adds one unit to any size box under the pointer. The scroll bar's value becomes the first
 * visible row at the next paint, and keyboard and wheel input move the selection and that value.
 */
namespace WinComeleo.Components
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Drawing.Text;
    using System.IO;
    using System.ComponentModel;

    /// <summary>
    /// Derives from Control rather than ListBox, so items, selection, scrolling and all painting
    /// are handled in this class.
    /// </summary>
    public class ArtikelsListBox : Control
    {
        // the ones to be exposed publicly:
        // items
        private List<ArtikelsListItem> m_Items;
        /// <summary>
        /// m_SelectedItems and m_SelectedItemIndices are kept in step: AddSelectedItem and
        /// RemoveSelectedItem change both, so entry k of one is the item at entry k of the other,
        /// and entry 0 is what SelectedItem and SelectedIndex return.
        /// </summary>
        private List<ArtikelsListItem> m_SelectedItems;
        private List<int> m_SelectedItemIndices;

        // for handling multi select with Ctrl key
        private bool m_CtrlPressed;
        /// <summary>
        /// m_CtrlPressed is refreshed on every key down and key up; OnMouseUp toggles a row in or
        /// out of the selection only when it and m_AllowMultiSelect are both true, otherwise a
        /// click replaces the selection.
        /// </summary>
        private bool m_AllowMultiSelect;

        /// <summary>
        /// Root folder for thumbnails; DrawItem looks for files named TN_ plus the image name plus
        /// .jpg in its Bild subfolder.
        /// </summary>
        private string m_ImageFolder = "";

        // for handling automatic scrolling
        private VScrollBar m_VScrollBar;

        // for holding the ColorProperties
        private Color m_SelectedBackColor;
        private Color m_SelectedForeColor;

        // type of border
        private BorderStyle m_BorderStyle;

        // for special icon painting
        private ImageAttributes m_IconAttributes;

        // fonts
        private Font m_Font1;
        /// <summary>
        /// Both fonts serve only for measuring in GetArtikelLayoutFromID: m_Font1 sets the text
        /// line height and m_Font2 the size-box height; that method rebuilds them on each call.
        /// </summary>
        private Font m_Font2;

        // for caching Brush and Pen objects
        private SortedList<BrushStyles, Brush> m_Brushes;
        /// <summary>
        /// Brushes and pens are created once and reused by every paint; the SelectedBackColor and
        /// SelectedForeColor setters dispose and replace their entries.
        /// </summary>
        private SortedList<PenStyles, Pen> m_Pens;

        // stuff for drawing
        private int m_ItemHeight;
        /// <summary>
        /// m_VisibleCount counts rows that fit at least partly (rounded up), m_FullVisibleCount
        /// rows that fit entirely (rounded down); both are recomputed on each paint.
        /// </summary>
        private int m_VisibleCount;
        private int m_FullVisibleCount;

        // selected item
        private int m_ActiveIndex;

        // stuff for handling scrolling
        private int m_FirstVisibleIndex;
        /// <summary>
        /// m_ScrollValue mirrors the scroll bar and is copied into m_FirstVisibleIndex by
        /// RecalcDrawingValues during paint, so the first visible row changes only when the control
        /// repaints.
        /// </summary>
        private int m_ScrollValue;

        private bool m_ExistingOrders;

        /// <summary>
        /// Size-box hit areas from the last paint, each a SortimentBox keyed by item index and size
        /// slot joined with a dot, for example "5.12" for slot 12 of item 5.
        /// </summary>
        private Hashtable Sortiments = new System.Collections.Hashtable();
        /// <summary>
        /// Set by OnMouseUp: true when the last left-button release fell on at least one size box
        /// and raised its quantity.
        /// </summary>
        private bool m_GroessenClick;
        public bool ExistingOrders
        {
            get { return m_ExistingOrders; }
            set { m_ExistingOrders = value; }
        }
        public bool GroessenClick
        {
            get { return m_GroessenClick; }
        }
        public bool AllowMultiSelect
        {
            get { return m_AllowMultiSelect; }
            set { m_AllowMultiSelect = value; }
        }
        /// <summary>The order's customer, whose pack-unit rule a click on a size box follows.</summary>
        public int KundenID { get; set; }

        /// <summary>
        /// Thumbnail hit areas from the last paint, one table per image position, keyed by the
        /// visible row slot (0 for the top row on screen) rather than by item index.
        /// </summary>
        private Hashtable Bild1Hash = new System.Collections.Hashtable();
        private Hashtable Bild2Hash = new System.Collections.Hashtable();
        /// <summary>
        /// Image name under the pointer at the last mouse down, or empty when none; OnMouseDown
        /// resets both before testing.
        /// </summary>
        private string m_Bild1Click;
        private string m_Bild2Click;
        public string Bild1Click { get { return m_Bild1Click; } }
        public string Bild2Click { get { return m_Bild2Click; } }

        /// <summary>
        /// Location of the last mouse down, exposed for callers.
        /// </summary>
        private Point m_MouseLocation;
        public Point MouseLocation { get { return m_MouseLocation; } }

        public string ImageFolder
        {
            set
            {
                m_ImageFolder = value;
            }
            get
            {
                return m_ImageFolder;
            }
        }

        [Category("Appearance"), Browsable(true)]
        public Color SelectedBackColor
        {
            get
            {
                return m_SelectedBackColor;
            }
            set
            {
                m_SelectedBackColor = value;
                // The old cached brush is disposed before it is replaced; DrawItem paints selected
                // rows with this brush, not with m_SelectedBackColor directly.
                m_Brushes[BrushStyles.BackSelected].Dispose();
                m_Brushes[BrushStyles.BackSelected] = new SolidBrush(value);
                Invalidate();
            }
        }

        [Category("Appearance"), Browsable(true)]
        public Color SelectedForeColor
        {
            get
            {
                return m_SelectedForeColor;
            }
            set
            {
                m_SelectedForeColor = value;
                // DrawItem draws the text of selected rows with the TextSelected brush, so
                // replacing it here changes the selected text colour on the next paint.
                m_Brushes[BrushStyles.TextSelected].Dispose();
                m_Brushes[BrushStyles.TextSelected] = new SolidBrush(value);
                Invalidate();
            }
        }

        [Category("Appearance"), Browsable(true)]
        public BorderStyle BorderStyle
        {
            get
            {
                return m_BorderStyle;
            }
            set
            {
                m_BorderStyle = value;
                Invalidate();
            }
        }

        // this is the activeitem (i.e. the first selected item)
        [Browsable(false)]
        public ArtikelsListItem SelectedItem
        {
            get
            {
                // Null when nothing is selected; with a multi-selection this is the earliest-added
                // row that is still selected.
                return m_SelectedItems.Count > 0 ? m_SelectedItems[0] : null;
            }
            set
            {
                // IndexOf finds the first list position holding an equal item; an item not in the
                // list leaves the selection unchanged. This setter does not repaint.
                int index = m_Items.IndexOf(value);
                if (index >= 0)
                {
                    m_SelectedItemIndices.Clear();
                    m_SelectedItems.Clear();
                    AddSelectedItem(index);
                }
            }

        }
        [Browsable(true)]
        public ArtikelsListItem Items(int i)
        {
            // Indexes at or past the count give null instead of throwing.
            if (i >= m_Items.Count) return null;
            return m_Items[i];
        }

        [Browsable(true)]
        public bool ItemHasPieces(int i)
        {
            // True when any of the nineteen quantity fields ME01 to ME19 is above zero; an index
            // at or past the count gives false.
            bool bret = false;

            if (m_Items.Count <= i) return false;

            if (m_Items[i].ME01 > 0) bret = true;
            if (m_Items[i].ME02 > 0) bret = true;
            if (m_Items[i].ME03 > 0) bret = true;
            if (m_Items[i].ME04 > 0) bret = true;
            if (m_Items[i].ME05 > 0) bret = true;
            if (m_Items[i].ME06 > 0) bret = true;
            if (m_Items[i].ME07 > 0) bret = true;
            if (m_Items[i].ME08 > 0) bret = true;
            if (m_Items[i].ME09 > 0) bret = true;
            if (m_Items[i].ME10 > 0) bret = true;
            if (m_Items[i].ME11 > 0) bret = true;
            if (m_Items[i].ME12 > 0) bret = true;
            if (m_Items[i].ME13 > 0) bret = true;
            if (m_Items[i].ME14 > 0) bret = true;
            if (m_Items[i].ME15 > 0) bret = true;
            if (m_Items[i].ME16 > 0) bret = true;
            if (m_Items[i].ME17 > 0) bret = true;
            if (m_Items[i].ME18 > 0) bret = true;
            if (m_Items[i].ME19 > 0) bret = true;

            return bret;
        }

        [Browsable(false)]
        public List<ArtikelsListItem> SelectedItems
        {
            get
            {
                // Returns the selection list field itself, not a copy, so a caller's changes alter
                // what this control treats as selected without touching m_SelectedItemIndices.
                return m_SelectedItems;
            }
        }

        // this is the active index (i.e. the first selected item)
        [Browsable(false)]
        public int SelectedIndex
        {
            get
            {
                // -1 means no selection.
                return m_SelectedItemIndices.Count > 0 ? m_SelectedItemIndices[0] : -1;
            }
            set
            {
                // Accepts -1 or an existing index; anything else is ignored. Reselecting the only
                // selected row does nothing, and any other valid value replaces the whole
                // selection with that one row, without repainting.
                if (value < m_Items.Count && value >= -1)
                {
                    if (m_SelectedItemIndices.Contains(value) && m_SelectedItemIndices.Count == 1)
                        return;

                    m_SelectedItemIndices.Clear();
                    m_SelectedItems.Clear();
                    // AddSelectedItem(-1) clears both lists, so -1 ends with nothing selected.
                    AddSelectedItem(value);
                }
            }
        }


        [Browsable(false)]
        public List<int> SelectedItemIndices
        {
            get
            {
                // Also the field itself, not a copy.
                return m_SelectedItemIndices;
            }
        }

        [Browsable(false)]
        public int SelectedCount
        {
            get
            {
                return m_SelectedItems.Count;
            }
        }

        [Browsable(false)]
        public ArtikelsListItem this[int index]
        {
            get
            {
                // No range check here: an index outside 0 to Count - 1 makes List<T> throw
                // ArgumentOutOfRangeException.
                return m_Items[index];
            }
        }

        int m_ArtikelLayoutID;
        ArtikelsLayout m_ArtikelLayout;

        [Browsable(false)]
        public int ArtikelLayoutID
        {
            get
            {
                return m_ArtikelLayoutID;
            }
            set
            {
                // The layout is rebuilt only when the ID changes, and the control then repaints
                // with the new layout's sizes.
                if (m_ArtikelLayoutID != value)
                {
                    m_ArtikelLayoutID = value;
                    m_ArtikelLayout = GetArtikelLayoutFromID();
                    Invalidate();
                }
            }
        }

        private int BorderWidth
        {
            get
            {
                // Both bordered styles count as one pixel; OnPaint insets the client area by twice
                // this value on each side.
                switch (m_BorderStyle)
                {
                    case BorderStyle.FixedSingle:
                        return 1;
                    case BorderStyle.Fixed3D:
                        return 1;
                    default:
                        return 0;
                }
            }
        }

        private int LastFullVisibleIndex
        {
            get
            {
                // Index of the last row fully inside the view, capped at the last item. For
                // example, first visible 5 and 3 full rows give 7, but with only 6 items the
                // result is 5.
                return Math.Min(m_FirstVisibleIndex + m_FullVisibleCount - 1, m_Items.Count - 1);
            }
        }

        public ArtikelsListBox()
        {
            // used SetStyle to avoid flickering
            // set styles and default values for the control
            SetStyle(ControlStyles.UserPaint |
                ControlStyles.Opaque |
                ControlStyles.ResizeRedraw |
                ControlStyles.StandardClick |
                ControlStyles.Selectable |
                ControlStyles.StandardDoubleClick |
                ControlStyles.AllPaintingInWmPaint |
                ControlStyles.OptimizedDoubleBuffer,
                true);

            m_ExistingOrders = false;
            m_GroessenClick = false;
            m_Bild1Click = "";
            m_Bild2Click = "";

            BackColor = SystemColors.Window;
            ForeColor = SystemColors.WindowText;
            m_SelectedBackColor = SystemColors.Highlight;
            m_SelectedForeColor = SystemColors.HighlightText;
            m_BorderStyle = BorderStyle.Fixed3D;

            // prepare vscrollbar
            m_VScrollBar = new VScrollBar();
            // The scroll bar is a child control; RecalcDrawingValues positions and sizes it on
            // every paint, and its ValueChanged handler triggers repainting.
            Controls.Add(m_VScrollBar);
            m_VScrollBar.ValueChanged += new EventHandler(m_VScrollBar_ValueChanged);

            // for rendering of resize color icons
            m_IconAttributes = new ImageAttributes();
            // SetColorKey makes pure yellow pixels of the drawn thumbnails transparent.
            m_IconAttributes.SetColorKey(Color.Yellow, Color.Yellow);

            m_ArtikelLayoutID = 0;
            // Built before the brushes; it opens a Graphics on the control's Handle, which creates
            // the window handle during construction, and measures with the current Font.
            m_ArtikelLayout = GetArtikelLayoutFromID();

            // create reusable objects
            m_Brushes = new SortedList<BrushStyles, Brush>();
            // These brushes copy the colours at construction time. Changing BackColor later does
            // not update them.
            m_Brushes.Add(BrushStyles.BackNormal, new SolidBrush(BackColor));
            m_Brushes.Add(BrushStyles.BackSelected, new SolidBrush(m_SelectedBackColor));
            m_Brushes.Add(BrushStyles.TextNormal, new SolidBrush(ForeColor));
            m_Brushes.Add(BrushStyles.TextSelected, new SolidBrush(m_SelectedForeColor));

            m_Pens = new SortedList<PenStyles, Pen>();
            m_Pens.Add(PenStyles.BoxDarkLine, new Pen(SystemColors.ControlDark));
            m_Pens.Add(PenStyles.BoxDarkDarkLine, new Pen(SystemColors.ControlDarkDark));
            m_Pens.Add(PenStyles.BoxLightLine, new Pen(SystemColors.ControlLight));
            m_Pens.Add(PenStyles.BoxLightLightLine, new Pen(SystemColors.ControlLightLight));
            m_Pens.Add(PenStyles.Separator, new Pen(Color.Black));

            m_Items = new List<ArtikelsListItem>();
            m_SelectedItems = new List<ArtikelsListItem>();
            m_SelectedItemIndices = new List<int>();
            // -1 marks an empty list; the first Add or AddRange moves it to 0 and selects the
            // first item.
            m_ActiveIndex = -1;
        }

        public void Add(ArtikelsListItem item)
        {
            m_Items.Add(item);
            // Only the first item added to an empty list moves the active index and selection to
            // item 0; later adds leave the selection alone.
            if (m_ActiveIndex == -1)
            {
                m_ActiveIndex = 0;
                SelectedIndex = 0;
            }
            Invalidate();
        }

        public int Count()
        {
            return m_Items.Count;
        }

        public void AddRange(ArtikelsListItem[] items)
        {
            for (int i = 0; i < items.Length; i++)
            {
                m_Items.Add(items[i]);
            }
            // AddRange applies the same first-item rule once, after all items are appended, and
            // repaints only once.
            if (m_ActiveIndex == -1)
            {
                m_ActiveIndex = 0;
                SelectedIndex = 0;
            }
            Invalidate();
        }
        public void Clear()
        {
            // Resetting m_ActiveIndex lets the next Add select item 0 again; the scroll value is
            // left unchanged.
            m_Items.Clear();
            m_ActiveIndex = -1;
            m_SelectedItemIndices.Clear();
            m_SelectedItems.Clear();
            Invalidate();
        }

        // returns -1 for no hit
        // returns itemindex of hit
        private int ItemHitTest(int X, int Y)
        {
            // Only Y is used: the loop sums row heights slot by slot from the top and returns the
            // first slot whose bottom edge is at or below Y, plus the first visible index. With
            // 100-pixel rows, first visible index 4 and Y = 150, slot 1 matches (150 <= 200) and 5
            // is returned; Y = 100 still hits slot 0.
            int runningTotal = 0;
            for (int i = 0; i < m_VisibleCount; i++)
            {
                runningTotal += m_ItemHeight;
                if (Y <= runningTotal)
                    return i + m_FirstVisibleIndex;
            }

            return -1;
        }

        private void AddSelectedItem(int index)
        {
            // -1 clears both lists instead of adding; any other index is appended to both lists in
            // step, with no duplicate check here, which the callers do themselves.
            if (index == -1)
            {
                m_SelectedItemIndices.Clear();
                m_SelectedItems.Clear();
                return;
            }

            m_SelectedItemIndices.Add(index);
            m_SelectedItems.Add(m_Items[index]);
        }

        private void RemoveSelectedItem(int index)
        {
            // List.Remove drops the first matching entry from each list, and the item is looked up
            // by the same index, so both lists lose the same row.
            m_SelectedItemIndices.Remove(index);
            m_SelectedItems.Remove(m_Items[index]);
        }

        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);

            Graphics graphics = pe.Graphics;

            // The hit tables are refilled while rows are drawn; clearing them first keeps
            // Hashtable.Add from meeting keys from the previous paint, which it would reject with
            // an exception, and drops areas of rows no longer on screen.
            Sortiments.Clear();
            Bild1Hash.Clear();
            Bild2Hash.Clear();

            Rectangle displayrect = this.DisplayRectangle;
            Rectangle clirect = displayrect;

            // Inflate with a negative amount shrinks every side, so a one-pixel border takes 2
            // pixels off each side and 4 off width and height.
            clirect.Inflate(-(BorderWidth * 2), -(BorderWidth * 2));
            // Metrics are computed before the scroll bar's width is taken off, so the bar sits at
            // the right edge of the inset area and the rows end at its left edge.
            RecalcDrawingValues(graphics, clirect);


            clirect.Width = clirect.Width - m_VScrollBar.Width;

            // repaint background
            using (Brush aBrush = new SolidBrush(this.BackColor))
            {
                // The Opaque style means the system paints no background, so the whole control is
                // filled here with the current BackColor.
                graphics.FillRectangle(aBrush, displayrect);
            }

            // repaint items
            int runningTotal = clirect.Top;
            Rectangle itemrect = new Rectangle(clirect.Left, runningTotal, clirect.Width, m_ItemHeight);
            // The last slot may be only partly visible, and slots past the last item get just a
            // background because DrawItem skips content for indexes outside the list.
            for (int i = 0; i < m_VisibleCount; i++)
            {
                itemrect.Location = new Point(clirect.Left, runningTotal);
                DrawItemEventArgs diea;
                // Selection is tested by absolute item index, the slot number plus the first
                // visible index.
                if (m_SelectedItemIndices.Contains(i + m_FirstVisibleIndex))
                    diea = new DrawItemEventArgs(graphics, this.Font, itemrect, i + m_FirstVisibleIndex, DrawItemState.Selected, m_SelectedForeColor, m_SelectedBackColor);
                else
                    diea = new DrawItemEventArgs(graphics, this.Font, itemrect, i + m_FirstVisibleIndex, DrawItemState.Default, this.ForeColor, this.BackColor);
                // The slot number is passed separately because the image hit tables are keyed by
                // slot, not by item.
                this.DrawItem(diea, i);
                runningTotal += m_ItemHeight;
            }


            // repaint border
            switch (m_BorderStyle)
            {
                // The border is drawn last so row backgrounds cannot paint over it.
                case BorderStyle.FixedSingle:
                    using (Pen aPen = new Pen(Color.Black))
                    {
                        aPen.Width = 1;
                        graphics.DrawRectangle(aPen, displayrect);
                    }
                    break;
                case BorderStyle.Fixed3D:
                    ControlPaint.DrawBorder3D(graphics, displayrect, Border3DStyle.Sunken);
                    break;
            }

        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);

            // Only the left button selects or changes quantities.
            if (e.Button != MouseButtons.Left) return;


            // Taking focus lets the key handlers receive arrow keys and Ctrl state afterwards.
            if (!this.Focused)
                this.Focus();

            SortimentBox asb;
            ArtikelsListItem ali;

            int index = ItemHitTest(e.X, e.Y);
            if (index >= 0)
            {

                m_ActiveIndex = index;
                // A Ctrl-click with multi-select enabled toggles the clicked row; otherwise
                // SelectedIndex replaces the selection with that single row.
                if (m_CtrlPressed && m_AllowMultiSelect)
                {
                    if (m_SelectedItemIndices.Contains(index))
                        RemoveSelectedItem(index);
                    else
                        AddSelectedItem(index);
                }
                else
                    SelectedIndex = index;

                // Every size box recorded at the last paint is tested against the pointer. Each
                // box containing it gets one unit added through Increase, with the box's size
                // slot, KundenID and the item's ProduktbereichID, and GroessenClick then reports
                // the hit. The row itself is selected first, since the size boxes lie inside it.
                m_GroessenClick = false;
                foreach (string key in Sortiments.Keys)
                {
                    asb = (SortimentBox)Sortiments[key];
                    if (asb.inRect(e.X, e.Y))
                    {
                        ali = this[asb.Index];

                        ali.Increase(asb.Groessen, 1, KundenID, ali.ProduktbereichID);
                        m_GroessenClick = true;
                    }
                }

                // The repaint shows the new selection and quantities and rebuilds the hit tables.
                this.Invalidate();
            }
        }




        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);

            m_MouseLocation = e.Location;

            // Both image results are reset on every press, so a press outside any thumbnail
            // reports empty strings. A mouse down comes before its mouse up, so these values
            // already hold this press's result when the release is handled.
            m_Bild1Click = "";
            m_Bild2Click = "";

            foreach (string key in Bild1Hash.Keys)
            {
                BildBox abox = (BildBox)Bild1Hash[key];
                if (abox.inRect(e.X, e.Y))
                {
                    m_Bild1Click = abox.Bild;
                }
            }

            foreach (string key in Bild2Hash.Keys)
            {
                BildBox abox = (BildBox)Bild2Hash[key];
                if (abox.inRect(e.X, e.Y))
                {
                    m_Bild2Click = abox.Bild;
                }
            }

            Invalidate();


        }


        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);

            // One notch gives e.Delta 120 divided by MouseWheelScrollDelta 120 = 1, times the
            // system's scroll lines (for example 3), negated so rolling away from the user scrolls
            // up 3 rows. Integer division drops partial notches, so a Delta of 60 scrolls nothing.
            int delta = -1 * (e.Delta / SystemInformation.MouseWheelScrollDelta) * SystemInformation.MouseWheelScrollLines;
            int newvalue = m_VScrollBar.Value + delta;
            // Clamped to 0 through Maximum, all of which the bar accepts since LargeChange is 1;
            // assigning Value raises ValueChanged, which repaints.
            if (newvalue < 0)
                newvalue = 0;
            else if (newvalue > m_VScrollBar.Maximum)
                newvalue = m_VScrollBar.Maximum;
            m_VScrollBar.Value = newvalue;
        }

        protected override bool IsInputKey(System.Windows.Forms.Keys keyData)
        {
            // These keys are reported as input keys so they reach OnKeyDown instead of being used
            // for dialog navigation.
            switch (keyData)
            {
                case Keys.Up:
                case Keys.Down:
                case Keys.Home:
                case Keys.End:
                case Keys.Return:
                    return true;
                default:
                    return base.IsInputKey(keyData);
            }
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Up:
                    // Moves one row up; if the new row lies above the view, the scroll bar steps
                    // up one and its ValueChanged repaints, otherwise a plain repaint shows the
                    // new selection.
                    if (m_ActiveIndex > 0)
                    {
                        m_ActiveIndex--;
                        SelectedIndex = m_ActiveIndex;
                        if (m_ActiveIndex < m_FirstVisibleIndex)
                            m_VScrollBar.Value = m_VScrollBar.Value - 1;
                        else
                            Invalidate();
                    }
                    break;
                case Keys.Down:
                    // Uses LastFullVisibleIndex, so a row only partly visible at the bottom also
                    // causes a one-row scroll.
                    if (m_ActiveIndex < m_Items.Count - 1)
                    {
                        m_ActiveIndex++;
                        SelectedIndex = m_ActiveIndex;
                        if (m_ActiveIndex > LastFullVisibleIndex)
                            m_VScrollBar.Value = m_VScrollBar.Value + 1;
                        else
                            Invalidate();
                    }
                    break;
                case Keys.PageUp:
                    if (m_ActiveIndex > 0)
                    {
                        // PageUp moves by LargeChange, which is 1 while scrolling is enabled, and
                        // then puts the active item at the top of the view as far as the scroll
                        // range allows.
                        m_ActiveIndex = m_ActiveIndex - this.m_VScrollBar.LargeChange;
                        if (m_ActiveIndex < 0)
                            m_ActiveIndex = 0;
                        SelectedIndex = m_ActiveIndex;

                        // Clamped to Maximum because rows near the end cannot be scrolled to the
                        // top of the view.
                        int newScrollValue = Math.Min(m_ActiveIndex, m_VScrollBar.Maximum);
                        if (m_VScrollBar.Value != newScrollValue)
                            m_VScrollBar.Value = newScrollValue;
                        else
                            Invalidate();
                    }
                    break;
                case Keys.PageDown:
                    if (m_ActiveIndex < m_Items.Count - 1)
                    {
                        // Moves by LargeChange, clamped to the last item.
                        m_ActiveIndex = m_ActiveIndex + m_VScrollBar.LargeChange;
                        if (m_ActiveIndex > m_Items.Count - 1)
                            m_ActiveIndex = m_Items.Count - 1;
                        SelectedIndex = m_ActiveIndex;

                        // Scrolls so the active row becomes the last fully visible one: active row
                        // 10 with 4 full rows gives 7, showing rows 7 to 10. It cannot exceed
                        // Maximum, because the active row is at most Count - 1.
                        int newScrollValue = Math.Max(m_ActiveIndex - m_FullVisibleCount + 1, 0);
                        if (m_VScrollBar.Value != newScrollValue)
                            m_VScrollBar.Value = newScrollValue;
                        else
                            Invalidate();
                    }
                    break;
                case Keys.Home:
                    if (m_ActiveIndex > 0)
                    {
                        m_ActiveIndex = 0;
                        SelectedIndex = 0;

                        // Repaints directly only when already at the top, since changing Value
                        // repaints through ValueChanged.
                        if (m_VScrollBar.Value != 0)
                            m_VScrollBar.Value = 0;
                        else
                            Invalidate();
                    }
                    break;
                case Keys.End:
                    if (m_ActiveIndex < m_Items.Count - 1)
                    {
                        m_ActiveIndex = m_Items.Count - 1;
                        SelectedIndex = m_ActiveIndex;

                        // Same formula as PageDown, placing the last item as the last fully
                        // visible row.
                        int newScrollValue = Math.Max(m_ActiveIndex - m_FullVisibleCount + 1, 0);
                        if (m_VScrollBar.Value != newScrollValue)
                            m_VScrollBar.Value = newScrollValue;
                        else
                            Invalidate();
                    }
                    break;
            }
            base.OnKeyDown(e);
            // Ctrl state is recorded after the key is handled, so OnMouseUp knows whether Ctrl is
            // held during a later click; the key up handler clears it again.
            m_CtrlPressed = e.Control;
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);
            m_CtrlPressed = e.Control;
        }

        private void m_VScrollBar_ValueChanged(object sender, System.EventArgs e)
        {

            // Only stores the value; m_FirstVisibleIndex picks it up in RecalcDrawingValues during
            // the repaint requested here.
            m_ScrollValue = m_VScrollBar.Value;
            Invalidate();
        }

        private void DrawItem(DrawItemEventArgs e, int visiblecount)
        {
            // The chosen background brush is also passed to DrawBoxItem, so empty size boxes take
            // the row's background.
            Brush backBrush;
            BrushStyles textBrush;
            if ((e.State & DrawItemState.Selected) == DrawItemState.Selected)
            {
                backBrush = m_Brushes[BrushStyles.BackSelected];
                e.Graphics.FillRectangle(backBrush, e.Bounds);
                textBrush = BrushStyles.TextSelected;
            }
            else
            {
                backBrush = m_Brushes[BrushStyles.BackNormal];
                e.Graphics.FillRectangle(backBrush, e.Bounds);
                textBrush = BrushStyles.TextNormal;
            }

            // Slots beyond the last item keep just the filled background.
            if (e.Index > -1 && e.Index < m_Items.Count)
            {
                ArtikelsListItem ali = this[e.Index];

                // Thumbnails are read from the Bild subfolder as TN_ plus the image name plus
                // .jpg; a missing file leaves that image out and records no hit area for it.
                string BildFolder = m_ImageFolder + "\\Bild";

                string BildFile1 = System.IO.Path.Combine(BildFolder, "TN_" + ali.Bild1 + ".jpg");
                string BildFile2 = System.IO.Path.Combine(BildFolder, "TN_" + ali.Bild2 + ".jpg");


                if (System.IO.File.Exists(BildFile1))
                {
                    // The file is loaded on every paint and disposed right after drawing. Source
                    // and destination are both ImageSize pixels square, so a larger file is
                    // cropped to its top-left corner rather than scaled.
                    Image image1 = new Bitmap(BildFile1);
                    Rectangle destinationRectangle1 = new Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 2, m_ArtikelLayout.ImageSize, m_ArtikelLayout.ImageSize);
                    e.Graphics.DrawImage(image1, destinationRectangle1, 0, 0, m_ArtikelLayout.ImageSize, m_ArtikelLayout.ImageSize, System.Drawing.GraphicsUnit.Pixel, m_IconAttributes);
                    image1.Dispose();
                    // The hit area matches the rectangle just drawn and is keyed by the visible
                    // slot.
                    Bild1Hash.Add(visiblecount.ToString(),
                        new BildBox(
                            ali.Bild1,
                            e.Bounds.Left + 2, e.Bounds.Top + 2, e.Bounds.Left + 2 + m_ArtikelLayout.ImageSize, e.Bounds.Top + 2 + m_ArtikelLayout.ImageSize));

                }
                if (System.IO.File.Exists(BildFile2))
                {
                    Image image2 = new Bitmap(BildFile2);
                    // The second image sits 40 pixels below the first, at offset 42 versus 2.
                    Rectangle destinationRectangle2 = new Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 42, m_ArtikelLayout.ImageSize, m_ArtikelLayout.ImageSize);
                    e.Graphics.DrawImage(image2, destinationRectangle2, 0, 0, m_ArtikelLayout.ImageSize, m_ArtikelLayout.ImageSize, System.Drawing.GraphicsUnit.Pixel, m_IconAttributes);
                    image2.Dispose();
                    Bild2Hash.Add(visiblecount.ToString(),
                        new BildBox(
                            ali.Bild2,
                            e.Bounds.Left + 2, e.Bounds.Top + 42, e.Bounds.Left + 2 + m_ArtikelLayout.ImageSize, e.Bounds.Top + 42 + m_ArtikelLayout.ImageSize));

                }



                // The size grid is anchored 50 pixels left of the row's right edge and spans nine
                // box widths plus one pixel; a box width of 30 would give 271 pixels.
                int RightEdge = e.Bounds.Right - 50;
                int LeftEdge = RightEdge - 9 * m_ArtikelLayout.BoxWidth - 1;
                Point Left = new Point(LeftEdge, e.Bounds.Top + 2);
                Point Right = new Point(RightEdge, Left.Y);
                Rectangle ReghtR = new Rectangle(Left, new Size(RightEdge - LeftEdge, m_ArtikelLayout.BoxHeight * 2 + 2));
                // The grid area is cleared with the normal background even on a selected row.
                e.Graphics.FillRectangle(m_Brushes[BrushStyles.BackNormal], ReghtR);

                // Three pairs of horizontal lines, dark at the top, light at the bottom and a
                // separator between the two box rows, frame the grid with a sunken look.
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxDarkLine], Left, Right);
                Left.Y = Left.Y + 1; Right.Y = Right.Y + 1; Left.X = Left.X + 1; Right.X = Right.X - 1;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxDarkDarkLine], Left, Right);

                Left.Y = Left.Y + m_ArtikelLayout.BoxHeight; Right.Y = Right.Y + m_ArtikelLayout.BoxHeight;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxLightLine], Left, Right);
                Left.Y = Left.Y + 1; Right.Y = Right.Y + 1;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxDarkLine], Left, Right);

                Left.Y = Left.Y + m_ArtikelLayout.BoxHeight; Right.Y = Right.Y + m_ArtikelLayout.BoxHeight;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxLightLightLine], Left, Right);
                Left.Y = Left.Y + 1; Right.Y = Right.Y + 1; Left.X = Left.X - 1; Right.X = Right.X + 1;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxLightLine], Left, Right);

                Left.Y = e.Bounds.Top + 2;
                Right.Y = Left.Y + m_ArtikelLayout.BoxHeight * 2 + 3;
                // Columns are drawn right to left: i = 0 draws the right frame, and i = 1 to 9
                // draws the column whose left edge is RightEdge after i steps. The top row gets
                // slot 10 - i and the bottom row 19 - i, so slots 1 to 9 read left to right on top
                // and 10 to 18 below; i = 1 is the rightmost column with slots 9 and 18.
                for (int i = 0; i < 10; i++)
                {
                    Left.X = RightEdge;
                    Right.X = RightEdge;
                    if (i == 0)
                    {
                        e.Graphics.DrawLine(m_Pens[PenStyles.BoxLightLine], Left, Right);
                        Left.X = Left.X - 1; Right.X = Right.X - 1; Left.Y = Left.Y + 1; Right.Y = Right.Y - 1;
                        e.Graphics.DrawLine(m_Pens[PenStyles.BoxLightLightLine], Left, Right);
                    }
                    else
                    {
                        DrawBoxItem(ali, e.Graphics, e.Index, 10 - i, i, Left.X, Left.Y, backBrush);
                        // The bottom row starts one box height plus 2 pixels lower, below the
                        // middle separator lines.
                        DrawBoxItem(ali, e.Graphics, e.Index, 10 - i + 9, 8 - i, Left.X, Left.Y + m_ArtikelLayout.BoxHeight + 2, backBrush);
                        e.Graphics.DrawLine(m_Pens[PenStyles.BoxDarkLine], Left, Right);
                        Left.X = Left.X - 1; Right.X = Right.X - 1;
                        e.Graphics.DrawLine(m_Pens[PenStyles.BoxLightLine], Left, Right);

                    }
                    RightEdge = RightEdge - m_ArtikelLayout.BoxWidth;

                }
                // After the loop RightEdge is one box width left of the grid, so adding it back
                // lands on the left frame.
                RightEdge = RightEdge + m_ArtikelLayout.BoxWidth;
                Left.X = RightEdge; Right.X = RightEdge;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxDarkDarkLine], Left, Right);
                Left.X = Left.X - 1; Right.X = Right.X - 1;
                Left.Y = Left.Y - 1; Right.Y = Right.Y + 1;
                e.Graphics.DrawLine(m_Pens[PenStyles.BoxDarkLine], Left, Right);


                int XStart;
                // Text starts right of the thumbnails, at image size plus 7 pixels, or 2 pixels in
                // when the layout has no image size.
                if (m_ArtikelLayout.ImageSize > 0) XStart = m_ArtikelLayout.ImageSize + 2 + 5; else XStart = 2;

                int YStart = 2;

                // The title line uses Arial 12 and the rest use the control's Font, each line
                // stepping down by the measured LineHeight, with 4 extra pixels under the title.
                Font aFont = new Font("Arial", 12);
                e.Graphics.DrawString(ali.Bezeichnung1.ToString(), aFont, m_Brushes[textBrush], e.Bounds.Left + XStart, e.Bounds.Top + YStart);
                YStart = YStart + m_ArtikelLayout.LineHeight + 4;
                e.Graphics.DrawString(ali.Bezeichnung2.ToString() + ", " + ali.Bezeichnung3.ToString(), this.Font, m_Brushes[textBrush], e.Bounds.Left + XStart, e.Bounds.Top + YStart);
                YStart = YStart + m_ArtikelLayout.LineHeight;
                e.Graphics.DrawString(ali.Artikelgruppe.ToString() + "    " + ali.Farbnummer.ToString() + " " + ali.Farbe.ToString(), this.Font, m_Brushes[textBrush], e.Bounds.Left + XStart, e.Bounds.Top + YStart);
                YStart = YStart + m_ArtikelLayout.LineHeight;
                e.Graphics.DrawString(ali.LfzText.ToString(), this.Font, m_Brushes[textBrush], e.Bounds.Left + XStart, e.Bounds.Top + YStart);
                YStart = YStart + m_ArtikelLayout.LineHeight;
                // TotalWert is formatted with thousands grouping and two decimals under the
                // current culture, so 1234.5 shows as 1,234.50 with English settings.
                e.Graphics.DrawString("Gesamt " + ali.TotalMenge.ToString() + " ,  " + ali.TotalWert.ToString("#,##0.00") + " " + ali.Waehrung.ToString(), this.Font, m_Brushes[textBrush], e.Bounds.Left + XStart, e.Bounds.Top + YStart);
            }
        }

        private void DrawBoxItem(ArtikelsListItem i, Graphics g, int itemIndex, int ln, int nr, int X, int Y, Brush bbrush)
        {
            string aString = "";
            int Menge = 0;
            decimal dPrice = 0;

            // Picks the size label, quantity and price of slot ln; an ln outside 1 to 19 keeps the
            // empty label and so draws a blank box.
            switch (ln)
            {
                case 1:
                    aString = i.GR01;
                    Menge = i.ME01;
                    dPrice = i.PR01;
                    break;
                case 2:
                    aString = i.GR02;
                    Menge = i.ME02;
                    dPrice = i.PR02;
                    break;
                case 3:
                    aString = i.GR03;
                    Menge = i.ME03;
                    dPrice = i.PR03;
                    break;
                case 4:
                    aString = i.GR04;
                    Menge = i.ME04;
                    dPrice = i.PR04;
                    break;
                case 5:
                    aString = i.GR05;
                    Menge = i.ME05;
                    dPrice = i.PR05;
                    break;
                case 6:
                    aString = i.GR06;
                    Menge = i.ME06;
                    dPrice = i.PR06;
                    break;
                case 7:
                    aString = i.GR07;
                    Menge = i.ME07;
                    dPrice = i.PR07;
                    break;
                case 8:
                    aString = i.GR08;
                    Menge = i.ME08;
                    dPrice = i.PR08;
                    break;
                case 9:
                    aString = i.GR09;
                    Menge = i.ME09;
                    dPrice = i.PR09;
                    break;
                case 10:
                    aString = i.GR10;
                    Menge = i.ME10;
                    dPrice = i.PR10;
                    break;

                case 11:
                    aString = i.GR11;
                    Menge = i.ME11;
                    dPrice = i.PR11;
                    break;
                case 12:
                    aString = i.GR12;
                    Menge = i.ME12;
                    dPrice = i.PR12;
                    break;
                case 13:
                    aString = i.GR13;
                    Menge = i.ME13;
                    dPrice = i.PR13;
                    break;
                case 14:
                    aString = i.GR14;
                    Menge = i.ME14;
                    dPrice = i.PR14;
                    break;
                case 15:
                    aString = i.GR15;
                    Menge = i.ME15;
                    dPrice = i.PR15;
                    break;
                case 16:
                    aString = i.GR16;
                    Menge = i.ME16;
                    dPrice = i.PR16;
                    break;
                case 17:
                    aString = i.GR17;
                    Menge = i.ME17;
                    dPrice = i.PR17;
                    break;
                case 18:
                    aString = i.GR18;
                    Menge = i.ME18;
                    dPrice = i.PR18;
                    break;
                case 19:
                    aString = i.GR19;
                    Menge = i.ME19;
                    dPrice = i.PR19;
                    break;

            }
            // Only a box with a non-empty size label is drawn with bands and made clickable; an
            // empty one just takes the row background.
            if (aString.Length > 0)
            {

                // A light 10-pixel band holds the size label at the top, the quantity sits in the
                // middle, and a gray band from 23 pixels holds the price in white.
                g.FillRectangle(new SolidBrush(Color.Gainsboro), X, Y + 0, m_ArtikelLayout.BoxWidth, 10);
                g.FillRectangle(new SolidBrush(Color.Gray), X, Y + 23, m_ArtikelLayout.BoxWidth, 10);

                Font QFont = new Font("Arial", 8);
                Font PFont = new Font("Arial", 7);
                g.DrawString(aString, PFont, m_Brushes[BrushStyles.TextNormal], X, Y - 1);
                g.DrawString(Menge.ToString(), QFont, m_Brushes[BrushStyles.TextNormal], X, Y + 10);
                // decimal.ToString keeps the value's stored scale, so 12.50 prints as 12.50 and 12
                // as 12, with the current culture's decimal separator.
                g.DrawString(dPrice.ToString(), PFont, new SolidBrush(Color.White), X, Y + 23);


                // Each slot of an item is drawn once per paint, so after OnPaint's clear the
                // "itemIndex.slot" keys stay unique. The area spans BoxWidth by BoxHeight from the
                // box's top-left corner.
                Sortiments.Add(itemIndex.ToString() + "." + ln.ToString(), new SortimentBox(itemIndex, ln, X, Y, X + m_ArtikelLayout.BoxWidth, Y + m_ArtikelLayout.BoxHeight));
            }
            else
            {
                g.FillRectangle(bbrush, X, Y, m_ArtikelLayout.BoxWidth, m_ArtikelLayout.BoxHeight);
            }
        }


        /// <summary>
        /// Draws only the slot number as text at X, Y with the normal text brush.
        /// </summary>
        private void DrawBoxItemOrig(Graphics g, int ln, int nr, int X, int Y)
        {
            g.DrawString(ln.ToString(), this.Font, m_Brushes[BrushStyles.TextNormal],
                X, Y);
        }
        private ArtikelsLayout GetArtikelLayoutFromID()
        {
            ArtikelsLayout ali = new ArtikelsLayout(32, 2, 32, 2, 6.0f);
            ali.AddField(new ArtikelsLayoutField(1, 1, 0));
            ali.AddField(new ArtikelsLayoutField(2, 1, 0));

            // Both measuring fonts are replaced on each call and follow the control's current
            // Font.
            m_Font1 = new Font(this.Font, FontStyle.Bold);
            m_Font2 = new Font(this.Font.FontFamily, ali.BoxFontSize);
            // Graphics.FromHwnd needs the control's Handle, so the window handle is created here
            // if it does not exist yet.
            using (Graphics g = Graphics.FromHwnd(this.Handle))
            {
                // Line height is the measured height of "W" in the bold font, truncated to whole
                // pixels by ToSize. Box height is three lines of the box font plus 2, room for
                // label, quantity and price: a 10-pixel "W" gives 32.
                ali.LineHeight = g.MeasureString("W", m_Font1).ToSize().Height;
                ali.BoxHeight = g.MeasureString("W", m_Font2).ToSize().Height * 3 + 2;
            }
            return ali;
        }
        private void RecalcDrawingValues(Graphics theGraphics, Rectangle clirect)
        {
            // Row height is the tallest of image, text block and box rows plus 5, then 4 pixels of
            // padding. For example, image 40, five 15-pixel lines = 75, two 47-pixel box rows + 5
            // = 99, giving 103.
            m_ItemHeight = Math.Max(m_ArtikelLayout.ImageSize, m_ArtikelLayout.LineHeight * m_ArtikelLayout.LineCount);
            m_ItemHeight = Math.Max(m_ItemHeight, m_ArtikelLayout.BoxLineCount * m_ArtikelLayout.BoxHeight + 5) + 4;
            // Ceiling counts partial rows and floor only full ones: a 250-pixel area with
            // 100-pixel rows gives 3 and 2.
            m_VisibleCount = (int)Math.Ceiling((decimal)clirect.Height / (decimal)m_ItemHeight);
            m_FullVisibleCount = (int)Math.Floor((decimal)clirect.Height / (decimal)m_ItemHeight);
            m_FirstVisibleIndex = m_ScrollValue;

            m_VScrollBar.Top = clirect.Top;
            m_VScrollBar.Left = clirect.Right - m_VScrollBar.Width;
            m_VScrollBar.Height = clirect.Height;

            // setup vscrollbar
            if (m_Items.Count - m_FullVisibleCount > 0)
            {
                // Maximum is items minus full rows, so with LargeChange 1 the largest value leaves
                // the last item as the last full row: 10 items and 2 full rows give 8, showing
                // rows 8 and 9.
                m_VScrollBar.Maximum = m_Items.Count - m_FullVisibleCount;
                m_VScrollBar.LargeChange = 1;
                m_VScrollBar.SmallChange = 1;
                m_VScrollBar.Enabled = true;
                // The stored scroll value is reapplied after the range is set.
                m_VScrollBar.Value = m_ScrollValue;
            }
            else
            {
                // When all items fit, the bar is disabled with a zero range, and m_ScrollValue is
                // left as it is.
                m_VScrollBar.Maximum = 0;
                m_VScrollBar.SmallChange = 0;
                m_VScrollBar.LargeChange = 0;
                m_VScrollBar.Enabled = false;
            }
        }
    }
}
