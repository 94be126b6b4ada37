/*
 * Holds static state shared across the application: a list of selected article list items, a data
 * row for a chosen order, and a collection of rows for that order's positions. SelectedItems
 * creates an empty list the first time it is read, so it never returns null. OrderItem and
 * OrderPositions return whatever was last assigned and stay null until then.
 */
using System.Collections.Generic;
using System.Data;

namespace WinComeleo.Components
{
    /// <summary>
    /// Stellt Strukturen für verschiedene Funktionen (Drag&Drop, Strg+C etc) bereit
    /// Beinhaltet zuletzt ausgewählte Artikel & Infos des gewählten Beleges
    /// </summary>
    public static class GlobalClipboard
    {
        private static List<ArtikelsListItem> m_Items = null;
        private static List<ArtikelsListItem> m_SelectedItems = null;
        private static List<int> m_SelectedItemIndices = null;
        private static DataRow m_OrderItem = null;
        private static DataRowCollection m_OrderPositions = null;

        public static List<ArtikelsListItem> SelectedItems
        {
            get
            {
                // Assigning null to SelectedItems is allowed, and the next read replaces it with a
                // fresh empty list.
                if (m_SelectedItems == null)
                {
                    m_SelectedItems = new List<ArtikelsListItem>();
                }
                return m_SelectedItems;
            }
            set
            {
                m_SelectedItems = value;
            }
        }

        public static DataRow OrderItem
        {
            get
            {
                return m_OrderItem;
            }
            set
            {
                m_OrderItem = value;
            }
        }

        /// <summary>
        /// Held separately from OrderItem, so setting one does not update the other; callers must
        /// assign both.
        /// </summary>
        public static DataRowCollection OrderPositions
        {
            get
            {
                return m_OrderPositions;
            }
            set
            {
                m_OrderPositions = value;
            }
        }
    }
}
