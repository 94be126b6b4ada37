/*
 * Builds the order totals view and reads and writes per-user program settings in the Windows
 * registry. BuildFilteredTable scans the default view of the Auftragspositionen table and returns
 * one group row per distinct value of a chosen column, plus grand totals of pieces and value.
 * BuildGroups turns a table linked by ID and ParentID into a TreeView of up to three levels
 * through PopulateTree and BuildTreeNodeText. The two ShowTotalPerSize overloads work from a
 * third-level tree node and return a size header row and a quantity row, which SetTotalPerSizeGrid
 * then formats. BuildFilteredTable and the second ShowTotalPerSize set RowFilter on the dataset's
 * shared default views, so that filter stays in place after they return.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.Drawing;
using System.Data.OleDb;
using Ionic.Zip;
using log4net;
using Microsoft.Win32;
using WinComeleo.winComeleoVersions;

using System.Collections.Concurrent;
using System.Collections;

using System.Data.SqlClient;
using WinComeleo.Components;
using System.IO;

namespace WinComeleo
{
    public static partial class Orders
    {
        #region Form Totalview

        /// <summary>
        /// Shows or hides the gbTotals group box according to the ShowOrderDetails setting and
        /// returns true when details are shown. When they are hidden, the form shrinks by the box's
        /// height so no empty band is left. For example, a 600-pixel form with a 150-pixel box ends
        /// up 450 pixels high. Find(...)[0] expects a control named gbTotals somewhere in the
        /// form's control tree and throws if there is none.
        /// </summary>
        public static bool HandleTotalShowing(Form f)
        {
            bool showDetails = true;

            // GetSettingString returns an object, and it is unboxed straight to Boolean. The
            // stored setting must therefore hold a bool, or the cast throws InvalidCastException.
            if (!((Boolean)GetSettingString("ShowOrderDetails", Properties.Settings.Default.ShowOrderDetails)))
            {
                showDetails = false;
            }

            if (!showDetails)
            {
                // The height is reduced before the box is hidden, while the box still reports its
                // own height.
                f.Height = f.Height - f.Controls.Find("gbTotals", true)[0].Height;
                f.Controls.Find("gbTotals", true)[0].Visible = false;
            }

            return showDetails;
        }

        /// <summary>
        /// Restores the three level check boxes from the registry. Only the exact string "1" checks
        /// a box, so a missing or empty value, "0", or any other text leaves it unchecked.
        /// SaveProperties writes the values in the matching format.
        /// </summary>
        public static void ReadProperties(ref CheckBox chkFilter1,
                                          ref CheckBox chkFilter2,
                                          ref CheckBox chkFilter3)
        {
            chkFilter1.Checked = Global.RegRead("ShowAuftragGroup1").Equals("1") ? true : false;
            chkFilter2.Checked = Global.RegRead("ShowAuftragGroup2").Equals("1") ? true : false;
            chkFilter3.Checked = Global.RegRead("ShowAuftragGroup3").Equals("1") ? true : false;
        }

        /// <summary>
        /// Writes the check states under the same registry names that ReadProperties reads, as "1"
        /// or "0", so a save followed by a read restores the same states.
        /// </summary>
        public static void SaveProperties(CheckBox chkFilter1,
                                          CheckBox chkFilter2,
                                          CheckBox chkFilter3)
        {
            Global.RegWrite("ShowAuftragGroup1", chkFilter1.Checked ? "1" : "0");
            Global.RegWrite("ShowAuftragGroup2", chkFilter2.Checked ? "1" : "0");
            Global.RegWrite("ShowAuftragGroup3", chkFilter3.Checked ? "1" : "0");
        }

        /// <summary>
        /// Labels the three level check boxes from the language array. The text id is taken first
        /// from the stored setting and then from the compiled default id, and the fixed words
        /// Level1, Level2 and Level3 are the last resort. The gbTotals parameter is passed but not
        /// read here.
        /// </summary>
        public static void SetLangTexts(ref CheckBox chkFilter1,
                                        ref CheckBox chkFilter2,
                                        ref CheckBox chkFilter3,
                                        ref GroupBox gbTotals)
        {
            // These placeholder texts are overwritten by the lookups below, and they match the
            // final fallbacks used there.
            chkFilter1.Text = "Level1";
            chkFilter2.Text = "Level2";
            chkFilter3.Text = "Level3";

            // Three-step fallback. If LangArr holds text at the configured id, that text is used.
            // If that slot is null, the text at the compiled default id is used. If that slot is
            // also null, the label is "Level1". The configured id is looked up twice, once for the
            // test and once for the result.
            chkFilter1.Text = Orders.LangArr[(int)GetSettingString("OrderDetailFilter1LabelTextID", Properties.Settings.Default.OrderDetailFilter1LabelTextID)] == null
                            ? (Orders.LangArr[Properties.Settings.Default.OrderDetailFilter1LabelTextID] == null
                                    ? "Level1"
                                    : Orders.LangArr[Properties.Settings.Default.OrderDetailFilter1LabelTextID])
                            : Orders.LangArr[(int)GetSettingString("OrderDetailFilter1LabelTextID", Properties.Settings.Default.OrderDetailFilter1LabelTextID)];


            // Follows the same fallback chain as the first label, with the Filter2 setting ids and
            // "Level2" as the last resort.
            chkFilter2.Text = Orders.LangArr[(int)GetSettingString("OrderDetailFilter2LabelTextID", Properties.Settings.Default.OrderDetailFilter2LabelTextID)] == null
                            ? (Orders.LangArr[Properties.Settings.Default.OrderDetailFilter2LabelTextID] == null
                                    ? "Level2"
                                    : Orders.LangArr[Properties.Settings.Default.OrderDetailFilter2LabelTextID])
                            : Orders.LangArr[(int)GetSettingString("OrderDetailFilter2LabelTextID", Properties.Settings.Default.OrderDetailFilter2LabelTextID)];

            // Follows the same fallback chain again, with the Filter3 setting ids and "Level3" as
            // the last resort.
            chkFilter3.Text = Orders.LangArr[(int)GetSettingString("OrderDetailFilter3LabelTextID", Properties.Settings.Default.OrderDetailFilter3LabelTextID)] == null
                            ? (Orders.LangArr[Properties.Settings.Default.OrderDetailFilter3LabelTextID] == null
                                    ? "Level3"
                                    : Orders.LangArr[Properties.Settings.Default.OrderDetailFilter3LabelTextID])
                            : Orders.LangArr[(int)GetSettingString("OrderDetailFilter3LabelTextID", Properties.Settings.Default.OrderDetailFilter3LabelTextID)];
        }

        /// <summary>
        /// Returns one row per distinct run of columntoselect values in the filtered, sorted
        /// position view, and sums TotalMenge and TotalWertMitPositionsrabatt over every view row
        /// into pieces and value. Each group row gets TotalPieces and TotalValue set to 0. Only the
        /// ref totals carry amounts. filter1 and filter2 are copied into the Filter columns of
        /// deeper levels so a row records its whole path.
        /// </summary>
        public static DataTable BuildFilteredTable(int levelid, object parentid, string rowfilter, string sorter, object filter1, object filter2, object filter3, string columntoselect,
                                                   ref int pieces, ref double value)
        {
            DataView dvTotals = AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            try
            {
                // An invalid filter expression is caught and ignored, and the method then
                // continues with the view as it stands.
                dvTotals.RowFilter = rowfilter.ToString();
            }
            catch (Exception ex)
            {
                ex.Message.ToString();
            }
            // The sort is what makes equal key values adjacent. The loop below starts a new group
            // only when the key changes between neighbouring rows. Sorted values A, A, B give two
            // rows, A and B, while an unsorted A, B, A would give three.
            dvTotals.Sort = sorter;

            // Both ref totals are reset here. If the view is empty they come back as 0.
            pieces = 0;
            value = 0;

            // The result table has a fixed shape: level, parent, display text, the three filter
            // path values and two total columns.
            DataTable dtTotals = new DataTable();

            dtTotals.Columns.Add("LevelID", typeof(int));
            dtTotals.Columns.Add("ParentID", typeof(int));
            dtTotals.Columns.Add("NodeText", typeof(string));
            dtTotals.Columns.Add("Filter1", typeof(string));
            dtTotals.Columns.Add("Filter2", typeof(string));
            dtTotals.Columns.Add("Filter3", typeof(string));
            dtTotals.Columns.Add("TotalPieces", typeof(int));
            dtTotals.Columns.Add("TotalValue", typeof(double));

            try
            {
                // The first row's key seeds the first group. With an empty view, Rows[0] throws.
                // The catch below swallows that, and the caller receives the table with columns
                // but no rows. ToTable builds a fresh snapshot of the view each time it is called.
                string keyValue = dvTotals.ToTable().Rows[0][columntoselect].ToString();

                DataRow newRow = dtTotals.NewRow();
                {
                    newRow["LevelID"] = levelid;
                    // A null parentid is stored as DBNull. BuildGroups treats rows with a DBNull
                    // ParentID as tree roots.
                    newRow["ParentID"] = parentid == null ? DBNull.Value : parentid;
                    newRow["NodeText"] = keyValue;

                    // The level decides which Filter column takes the key. Level 0 puts it in
                    // Filter1. Level 1 keeps filter1 and puts the key in Filter2. Any higher level
                    // keeps filter1 and filter2 and puts the key in Filter3.
                    if (levelid == 0)
                    {
                        newRow["Filter1"] = keyValue;
                        newRow["Filter2"] = DBNull.Value;
                        newRow["Filter3"] = DBNull.Value;
                    }
                    else if (levelid == 1)
                    {
                        newRow["Filter1"] = filter1;
                        newRow["Filter2"] = keyValue;
                        newRow["Filter3"] = DBNull.Value;
                    }
                    else
                    {
                        newRow["Filter1"] = filter1;
                        newRow["Filter2"] = filter2;
                        newRow["Filter3"] = keyValue;
                    }

                    newRow["TotalPieces"] = 0;
                    newRow["TotalValue"] = 0;
                    dtTotals.Rows.Add(newRow);
                }

                // The first row is visited again here. It adds to the totals, but its key equals
                // keyValue, so no duplicate group row is made for it.
                foreach (DataRow rowAbstract in dvTotals.ToTable().Rows)
                {
                    // The totals count every view row, not just the first of each group. For
                    // example, rows with TotalMenge 3 and 5 give pieces 8.
                    pieces = pieces + Convert.ToInt32(rowAbstract["TotalMenge"]);
                    value = value + Convert.ToDouble(rowAbstract["TotalWertMitPositionsrabatt"]);

                    // Keys are compared as strings, so values that differ only in type but print
                    // alike fall into one group.
                    if (keyValue != rowAbstract[columntoselect].ToString())
                    {
                        keyValue = rowAbstract[columntoselect].ToString();
                        newRow = dtTotals.NewRow();
                        {
                            newRow["LevelID"] = levelid;
                            newRow["ParentID"] = parentid == null ? DBNull.Value : parentid;
                            newRow["NodeText"] = keyValue;

                            if (levelid == 0)
                            {
                                newRow["Filter1"] = keyValue;
                                newRow["Filter2"] = DBNull.Value;
                                newRow["Filter3"] = DBNull.Value;
                            }
                            else if (levelid == 1)
                            {
                                newRow["Filter1"] = filter1;
                                newRow["Filter2"] = keyValue;
                                newRow["Filter3"] = DBNull.Value;
                            }
                            else
                            {
                                newRow["Filter1"] = filter1;
                                newRow["Filter2"] = filter2;
                                newRow["Filter3"] = keyValue;
                            }

                            newRow["TotalPieces"] = 0;
                            newRow["TotalValue"] = 0;
                            dtTotals.Rows.Add(newRow);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The caught exception is discarded. The method returns whatever rows were built
                // before the failure.
                ex.Message.ToString();
            }

            return dtTotals;
        }

        /// <summary>
        /// Formats a node caption as name, then in brackets the pieces word, the count, the
        /// currency and the value. For example, "Shirts [Pcs 12, EUR 1.234,50]", with the
        /// separators taken from the caller's number format. The currency always comes from the
        /// first row of the Auftraege default view, so that view must not be empty or filtered down
        /// to no rows.
        /// </summary>
        private static string BuildTreeNodeText(string name,
                                                string pieces,
                                                string value)
        {
            string txt = string.Empty;
            // This takes a full snapshot of the default view on every call, which means once per
            // tree node.
            DataView dvTotals = AuftragsDataset.Tables["Auftraege"].DefaultView;
            DataTable dtTotals = dvTotals.ToTable();

            // Language entry 610 supplies the word for pieces. When that entry is null, "Pcs" is
            // used.
            txt = name + " [" + (Orders.LangArr[610] == null ? "Pcs" : Orders.LangArr[610]) +
                                                                                    " " + pieces +
                                                                                    ", " + dtTotals.Rows[0]["KundeWaehrung"].ToString() +
                                                                                    " " + value +
                                                                                    "]";

            return txt;
        }

        /// <summary>
        /// Call this procedure when a new filter mode is selected
        /// </summary>
        /// <param name="dtTotals"></param>
        /// <param name="tvTotals"></param>
        public static void BuildGroups(DataTable dtTotals,
                                       bool ischecked1level,
                                       bool ischecked2level,
                                       bool ischecked3level,
                                       ref TreeView tvTotals)
        {
            // A null table or an unchecked first level leaves an empty tree. The second check
            // repeats the level test and adds the empty-table case.
            if (dtTotals == null || !ischecked1level)
            {
                tvTotals.Nodes.Clear();
                return;
            }

            if (dtTotals.Rows.Count == 0 || !ischecked1level)
            {
                tvTotals.Nodes.Clear();
                return;
            }

            tvTotals.Nodes.Clear();
            // The table is copied because a DataTable can belong to only one DataSet. Adding the
            // caller's table here would throw if it already had a dataset, and would attach the
            // relation to it otherwise.
            DataTable tblTotal = dtTotals.Copy();

            DataSet ds = new DataSet();
            ds.Tables.Add(tblTotal);
            // The relation links each row's ParentID to another row's ID, so the table must have
            // both columns. Adding the relation also places a unique constraint on ID, so
            // duplicate IDs make this call throw.
            ds.Relations.Add("rsParentChild", ds.Tables[0].Columns["ID"], ds.Tables[0].Columns["ParentID"]);

            foreach (DataRow dr in ds.Tables[0].Rows)
            {
                // Only rows without a parent become top-level nodes. Their descendants are reached
                // through the relation in PopulateTree.
                if (dr["ParentID"] == DBNull.Value)
                {
                    double valueNumeric = Convert.ToDouble(dr["TotalValue"]);

                    string nodeTxt = BuildTreeNodeText(dr["NodeText"].ToString(),
                                                        dr["TotalPieces"].ToString(),
                                                        valueNumeric.ToString("#,##0.00"));

                    TreeNode parentNode = new TreeNode(nodeTxt);
                    parentNode.Tag = dr["NodeText"];
                    tvTotals.Nodes.Add(parentNode);

                    // The second level is added only when it is checked. Third-level nodes come
                    // from the recursion inside PopulateTree.
                    if (ischecked2level)
                    {
                        PopulateTree(dr, parentNode, ischecked2level, ischecked3level);
                    }
                }
            }

            {
                int i, j;

                // Expansion follows the checked levels. Roots are opened when level two is shown,
                // and second-level nodes are opened as well when level three is shown.
                if (ischecked2level)
                {
                    for (i = 0; i < tvTotals.Nodes.Count; i++)
                    {
                        tvTotals.Nodes[i].Expand();

                        if (ischecked3level)
                        {
                            for (j = 0; j < tvTotals.Nodes[i].Nodes.Count; j++)
                            {
                                tvTotals.Nodes[i].Nodes[j].Expand();
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Recursive to populate tree
        /// </summary>
        /// <param name="row"></param>
        /// <param name="parent"></param>
        /// <param name="ischecked2level"></param>
        /// <param name="ischecked3level"></param>
        private static void PopulateTree(DataRow row,
                                         TreeNode parent,
                                         bool ischecked2level,
                                         bool ischecked3level)
        {
            // Adds a node for each child row under the given tree node, and its caption and Tag
            // use the same format as the root nodes. The recursion is controlled only by
            // ischecked3level. Once that is set, it goes through every generation the relation
            // holds, not just to a third level.
            foreach (DataRow rowChild in row.GetChildRows("rsParentChild"))
            {
                double valueNumeric = Convert.ToDouble(rowChild["TotalValue"]);

                string nodeTxt = BuildTreeNodeText(rowChild["NodeText"].ToString(),
                                                    rowChild["TotalPieces"].ToString(),
                                                    valueNumeric.ToString("#,##0.00"));

                TreeNode childNode = new TreeNode(nodeTxt);
                childNode.Tag = rowChild["NodeText"];
                parent.Nodes.Add(childNode);

                //Recursive call for child node
                if (ischecked3level)
                {
                    // When ischecked3level is false, only direct children are added, which stops
                    // the tree at two levels.
                    PopulateTree(rowChild, childNode, ischecked2level, ischecked3level);
                }
            }
        }

        /// <summary>
        /// Finds the size labels and summed quantities for the article list items that match a
        /// third-level node. The node's grandparent, parent and own Tag must equal the item's three
        /// configured filter properties. The node must therefore have two ancestors, or
        /// node.Parent.Parent throws. The result has one column per non-empty size label, with the
        /// labels in row 0 and the totals in row 1.
        /// </summary>
        public static System.Data.DataTable ShowTotalPerSize(WCArtikelsListBox artikelsList, System.Windows.Forms.TreeNode node)
        {
            System.Data.DataTable dt = new System.Data.DataTable();
            System.Collections.ArrayList sizes = new System.Collections.ArrayList();
            // There are nineteen slots, one for each ME01 to ME19 property. Column number n adds
            // into itotals[n - 1].
            int[] itotals = new int[19];
            int iLabel;
            int iLabelTotal;

            string filter1 = Orders.GetSettingString("FilterColumn1Name", Properties.Settings.Default.FilterColumn1Name).ToString();
            string filter2 = Orders.GetSettingString("FilterColumn2Name", Properties.Settings.Default.FilterColumn2Name).ToString();
            string filter3 = Orders.GetSettingString("FilterColumn3Name", Properties.Settings.Default.FilterColumn3Name).ToString();

            // The item properties are read by reflection from the type
            // WinComeleo.Components.ArtikelsListItem in the first module of the calling assembly.
            // If that type is not found there, t is null and the later GetProperty calls throw.
            System.Reflection.Assembly o = System.Reflection.Assembly.GetCallingAssembly();
            // The filter settings hold property names of that type. A name that does not exist
            // makes GetProperty return null, and GetValue then throws.
            Type t = o.GetLoadedModules()[0].GetType(String.Format("{0}.{1}", "WinComeleo.Components", "ArtikelsListItem"));

            for (iLabel = 0; iLabel < artikelsList.Count(); iLabel++)
            {
                // Items with no pieces are skipped in both passes, so they add neither size labels
                // nor quantities.
                if (artikelsList.ItemHasPieces(iLabel))
                {
                    var value1 = t.GetProperty(filter1).GetValue(artikelsList.Items(iLabel), null);
                    var value2 = t.GetProperty(filter2).GetValue(artikelsList.Items(iLabel), null);
                    var value3 = t.GetProperty(filter3).GetValue(artikelsList.Items(iLabel), null);

                    // The values are compared as strings against the Tags set by BuildGroups,
                    // which hold each node's NodeText.
                    if (value1.ToString().Equals(node.Parent.Parent.Tag.ToString()) &&
                        value2.ToString().Equals(node.Parent.Tag.ToString()) &&
                        value3.ToString().Equals(node.Tag.ToString()))
                    {
                        // This reads GR01 to GR19. The char '0' concatenated with the number
                        // string gives, for example, "GR05" for column 5 and "GR12" for column 12.
                        for (int iLabelColumn = 1; iLabelColumn < 20; iLabelColumn++)
                        {
                            // Empty size labels are left out, so the list of sizes can be shorter
                            // than nineteen entries.
                            var GR_Value = t.GetProperty("GR" + (iLabelColumn < 10 ? '0' + iLabelColumn.ToString() : iLabelColumn.ToString())).GetValue(artikelsList.Items(iLabel), null);

                            if (!string.IsNullOrEmpty(GR_Value.ToString()))
                            {
                                sizes.Add(GR_Value.ToString().Trim());
                            }
                        }

                        // Labels are taken only from the first matching item. All matching items
                        // are assumed to share the same size run.
                        break;
                    }
                }
            }

            // The second pass sums ME01 to ME19 over every matching item. For example, two items
            // with ME03 values 2 and 4 leave itotals[2] at 6.
            for (iLabelTotal = 0; iLabelTotal < artikelsList.Count(); iLabelTotal++)
            {
                if (artikelsList.ItemHasPieces(iLabelTotal))
                {
                    var value1 = t.GetProperty(filter1).GetValue(artikelsList.Items(iLabelTotal), null);
                    var value2 = t.GetProperty(filter2).GetValue(artikelsList.Items(iLabelTotal), null);
                    var value3 = t.GetProperty(filter3).GetValue(artikelsList.Items(iLabelTotal), null);

                    if (value1.ToString().Equals(node.Parent.Parent.Tag.ToString()) &&
                        value2.ToString().Equals(node.Parent.Tag.ToString()) &&
                        value3.ToString().Equals(node.Tag.ToString()))
                    {
                        for (int iLabelColumn = 1; iLabelColumn < 20; iLabelColumn++)
                        {
                            var ME_Value = t.GetProperty("ME" + (iLabelColumn < 10 ? '0' + iLabelColumn.ToString() : iLabelColumn.ToString())).GetValue(artikelsList.Items(iLabelTotal), null);
                            // Convert.ToInt32 turns a null property value into 0.
                            itotals[iLabelColumn - 1] += Convert.ToInt32(ME_Value);
                        }
                    }
                }
            }

            // One output column is created for each collected label. For example, the first is
            // named GR01.
            for (int i = 0; i < sizes.Count; i++)
            {
                // The column names repeat the two-digit pattern of the source properties, starting
                // at 1.
                dt.Columns.Add("GR" + (i < 10 ? '0' + (i + 1).ToString() : (i + 1).ToString()), typeof(System.String));
            }

            System.Data.DataRow row = dt.NewRow();

            int j = 0;

            foreach (var item in sizes)
            {
                row[j] = item.ToString().Trim();
                j++;
            }

            dt.Rows.Add(row);

            row = dt.NewRow();

            // The totals row takes the first sizes.Count slots in column order. With labels in
            // GR01 to GR03, it shows the ME01 to ME03 sums.
            for (int k = 0; k < sizes.Count; k++)
            {
                row[k] = itotals[k];
            }

            dt.Rows.Add(row);

            return dt;
        }

        /// <summary>
        /// Builds the same label and total rows as the overload above, but from the stored
        /// positions of one order instead of the article list. The node must be on the third tree
        /// level. Labels come from the first matching position row, and quantities are summed over
        /// all matching rows.
        /// </summary>
        public static System.Data.DataTable ShowTotalPerSize(System.Windows.Forms.TreeNode node, int auftragsid)
        {
            System.Data.DataTable dt = new System.Data.DataTable();
            System.Collections.ArrayList sizes = new System.Collections.ArrayList();
            int[] itotals = new int[19];

            string filter1 = Orders.GetSettingString("FilterColumn1Name", Properties.Settings.Default.FilterColumn1Name).ToString();
            string filter2 = Orders.GetSettingString("FilterColumn2Name", Properties.Settings.Default.FilterColumn2Name).ToString();
            string filter3 = Orders.GetSettingString("FilterColumn3Name", Properties.Settings.Default.FilterColumn3Name).ToString();

            // This is the dataset's shared default view, so the filter set here replaces any
            // earlier filter and stays after the method returns.
            System.Data.DataView dvTotals = AuftragsDataset.Tables["Auftragspositionen"].DefaultView;
            // The filter matches the order id and the three configured columns against the node,
            // parent and grandparent Tags. Single quotes are doubled so a Tag such as O'Neil stays
            // a valid string literal in the expression.
            dvTotals.RowFilter =
                                    "AuftragsID = " + auftragsid.ToString() + " and " +
                                    filter1 + " = '" + node.Parent.Parent.Tag.ToString().Replace("'", "''") + "' " +
                                    " and " +
                                    filter2 + " = '" + node.Parent.Tag.ToString().Replace("'", "''") + "' " +
                                    " and " +
                                    filter3 + " = '" + node.Tag.ToString().Replace("'", "''") + "'";

            // If no position matches, Rows[0] below throws IndexOutOfRangeException.
            System.Data.DataTable dtTotals = dvTotals.ToTable();

            foreach (System.Data.DataColumn col in dtTotals.Columns)
            {
                if (col.ColumnName.IndexOf("GR") != -1)
                {
                    // Any column whose name contains "GR" counts as a size column, and its
                    // first-row value becomes a label unless it is empty.
                    if (!string.IsNullOrEmpty(dtTotals.Rows[0][col.ColumnName].ToString()))
                    {
                        sizes.Add(dtTotals.Rows[0][col.ColumnName].ToString());
                    }
                }
            }

            int i = 0;

            foreach (System.Data.DataColumn col in dtTotals.Columns)
            {
                if (col.ColumnName.IndexOf("GR") != -1)
                {
                    foreach (System.Data.DataRow row in dtTotals.Rows)
                    {
                        // The quantity column is derived from the size column's name. GR05 gives
                        // the suffix "05" and so reads ME05. Each GR column moves to the next
                        // itotals slot, empty label or not.
                        itotals[i] += System.Convert.ToInt32(row["ME" + col.ColumnName.Substring(2)]);
                    }

                    i++;
                }
            }

            // One output column is added per label, named from GR01 upward, as in the first
            // overload.
            for (i = 0; i < sizes.Count; i++)
            {
                dt.Columns.Add("GR" + (i < 10 ? '0' + (i + 1).ToString() : (i + 1).ToString()), typeof(System.String));
            }

            System.Data.DataRow row1 = dt.NewRow();

            int j = 0;

            foreach (var item in sizes)
            {
                row1[j] = item.ToString().Trim();
                j++;
            }

            dt.Rows.Add(row1);

            row1 = dt.NewRow();

            // As in the first overload, the totals row takes the first sizes.Count slots in column
            // order.
            for (int k = 0; k < sizes.Count; k++)
            {
                row1[k] = itotals[k];
            }

            dt.Rows.Add(row1);

            return dt;
        }

        /// <summary>
        /// Formats a grid filled from a ShowTotalPerSize table. Every cell is centred, every column
        /// is 35 pixels wide and every row is 18 pixels high.
        /// </summary>
        public static void SetTotalPerSizeGrid(ref DataGridView gr)
        {
            gr.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;

            for (int col = 0; col < gr.ColumnCount; col++)
            {
                gr.Columns[col].Width = 35;
            }

            // A new Font object is created for every cell on each call.
            for (int row = 0; row < gr.RowCount; row++)
            {
                gr.Rows[row].Height = 18;
                for (int col = 0; col < gr.ColumnCount; col++)
                {
                    // Row 0 holds the size labels and is drawn bold blue. The following rows hold
                    // quantities and are drawn red.
                    if (row == 0)
                    {
                        gr.Rows[row].Cells[col].Style.Font = new Font("Tahoma", 8F, FontStyle.Bold);
                        gr.Rows[row].Cells[col].Style.ForeColor = Color.Blue;
                    }
                    else
                    {
                        gr.Rows[row].Cells[col].Style.Font = new Font("Tahoma", 8F);
                        gr.Rows[row].Cells[col].Style.ForeColor = Color.Red;
                    }
                }
            }
        }

        /// <summary>
        /// Sends a log e-mail with the given attachments through the versions service
        /// </summary>
        /// <param name="strEmailAddress"></param>
        /// <param name="strKundeP"></param>
        /// <param name="strBenutzerP"></param>
        /// <param name="strWinComVersionP"></param>
        /// <param name="lstAttachements"></param>
        private static bool CallsendEmailService(string strEmailAddress, string strKundeP, string strBenutzerP, string strWinComVersionP, List<string> lstAttachements)
        {
            // Stays false unless the service call returns true. Any exception on the way leaves it
            // false.
            bool sendOk = false;
            try
            {
                string _emailAddress = strEmailAddress;
                string _kunde = strKundeP;
                string _benutzer = strBenutzerP;
                string _winComVersion = strWinComVersionP;

                // Each attachment path becomes one MemoryStream holding the whole file, in list
                // order. A missing or locked file throws, is caught below, and no mail is sent.
                var _attachement = new System.IO.MemoryStream[lstAttachements.Count];
                int intIndex = 0;
                foreach (string strFilePath in lstAttachements)
                {
                    // File.ReadAllBytes loads the entire file into memory before the stream wraps
                    // it.
                    _attachement[intIndex] = new System.IO.MemoryStream(System.IO.File.ReadAllBytes(strFilePath));
                    intIndex++;
                }

                string baseAddress = "http://versions.example:8081/CSWINCOMVERSIONS/winSolrolioVersions.svc";
                // The generated client proxy is created with its configured binding, and its
                // endpoint address is then replaced with the fixed service address above.
                IwinComeleoVersionsClient proxy = new IwinComeleoVersionsClient();
                proxy.Endpoint.Address = new System.ServiceModel.EndpointAddress(baseAddress);
                sendOk = proxy.sendWinComeleoLog(_emailAddress, _kunde, _benutzer, _winComVersion, _attachement);
            }
            catch (Exception ex)
            {
                // The error is logged with its exception and the method returns false, so callers
                // see a failure instead of an exception.
                Log.Error("Fehler in CallsendEmailService(): " + ex.Message, ex);
            }
            return sendOk;
        }
        #endregion

        /// <summary>
        /// Holds registry value names as string fields, and each field's text is the same as its
        /// name. Most of these names also exist as ProgamSettings members, so GetSetting_ with a
        /// string and GetSetting with the enum reach the same registry value. All methods work
        /// under one per-user key whose path joins ProgramVersionString and ClientString.
        /// </summary>
        public static class Settings
        {
            public static string LoginName = "LoginName";
            public static string LoginPassword = "LoginPassword";
            public static string LanguageSelection = "LanguageSelection";
            public static string DBLanguageSelection = "DBLanguageSelection";

            public static string ServerName = "ServerName";
            public static string BenutzerID = "BenutzerID";
            public static string BenutzerVollname = "BenutzerVollname";
            public static string BenutzerEmail = "BenutzerEmail";
            public static string Kunde = "Kunde";
            public static string ZeigeServerAuftraegeTage = "ZeigeServerAuftraegeTage";
            public static string DataServiceLocation = "DataServiceLocation";
            public static string ConfirmServiceLocation = "ConfirmServiceLocation";
            public static string WebServer = "WebServer";
            public static string ServiceTimeout = "ServiceTimeout";

            public static string LetzterVertreter = "LetzterVertreter";
            public static string LetzterDBVertreter = "LetzterDBVertreter";
            public static string VertreterEmail = "VertreterEmail";
            public static string VertreterPreisliste = "VertreterPreisliste";
            public static string PreiseAendern = "PreiseAendern";
            public static string GroessenPreiseAendern = "GroessenPreiseAendern";
            public static string KundePreislisteAendern = "KundePreislisteAendern";

            public static string BarcodeScannerAktiv = "BarcodeScannerAktiv";
            public static string BaracodaScannerAktiv = "BaracodaScannerAktiv";

            public static string SavePositions = "SavePositions";
            public static string MengeWertPruefung = "MengeWertPruefung";
            public static string EinProdBerProAuftrag = "EinProdBerProAuftrag";
            public static string MWPruefungFuerAuftragsartID = "MWPruefungFuerAuftragsartID";
            public static string VerfuegbarkeitsCheckErzwingen = "VerfuegbarkeitsCheckErzwingen";

            public static string ArtikelBearbeitenErlaubt = "ArtikelBearbeitenErlaubt";
            public static string ArtikelBearbeitenLiefertage = "ArtikelBearbeitenLiefertage";

            public static string PositionenListeFarbeStart = "PositionenListeFarbeStart";
            public static string PositionenListeFarbeLaenge = "PositionenListeFarbeLaenge";
            public static string BildFarbenformat = "BildFarbenformat";

            public static string IsValutaDate = "IsValutaDate";

            public static string EmailKopie1 = "EmailKopie1";
            public static string EmailKopie2 = "EmailKopie2";

            public static string MinUpdateArtikelStunden = "MinUpdateArtikelStunden";
            public static string MinUpdateKundenStunden = "MinUpdateKundenStunden";
            public static string MinUpdateLagerStunden = "MinUpdateLagerStunden";

            public static string VolltextsucheAktiv = "VolltextsucheAktiv";

            public static string ZeigeValuta = "ZeigeValuta";
            public static string ZeigeLfzAb = "ZeigeLfzAb";
            public static string ZeigeLfzBis = "ZeigeLfzBis";
            public static string ZeigeLfzKW = "ZeigeLfzKW";
            public static string ZeigeVersandart = "ZeigeVersandart";
            public static string ZeigeTerminauftrag = "ZeigeTerminauftrag";
            public static string ZeigeSofortauftrag = "ZeigeSofortauftrag";

            public static string ZeigeBild2 = "ZeigeBild2";
            public static string ZeigeArtikelgruppesuche = "ZeigeArtikelgruppesuche";
            public static string ZeigeBezeichnungsuche = "ZeigeBezeichnungsuche";

            public static string LetztePositionenAnzeige = "LetztePositionenAnzeige";
            public static string LetztePositionenAnzeigeSortiment = "LetztePositionenAnzeigeSortiment";
            public static string LetztePositionenAnzeigeNummern = "LetztePositionenAnzeigeNummern";
            public static string LetztePositionenAnzeigeBild1 = "LetztePositionenAnzeigeBild1";
            public static string LetztePositionenAnzeigeBild2 = "LetztePositionenAnzeigeBild2";

            public static string NeuPositionenAnzeigeTermin = "NeuPositionenAnzeigeTermin";
            public static string NeuPositionenAnzeigeSofort = "NeuPositionenAnzeigeSofort";
            public static string NeuPositionenAnzeigeSortiment = "NeuPositionenAnzeigeSortiment";
            public static string NeuPositionenAnzeigeNummern = "NeuPositionenAnzeigeNummern";
            public static string NeuPositionenAnzeigeBild1 = "NeuPositionenAnzeigeBild1";
            public static string NeuPositionenAnzeigeBild2 = "NeuPositionenAnzeigeBild2";

            public static string ZeigeKundeninfo = "ZeigeKundeninfo";
            public static string ZeigeAdressinfo = "ZeigeAdressinfo";
            public static string ZeigeArtikelsucheInfo = "ZeigeArtikelsucheInfo";
            public static string ZeigePositioninfo = "ZeigePositioninfo";

            public static string RDAInternetURL = "RDAInternetURL";
            public static string RDASQLDataSource = "RDASQLDataSource";
            public static string RDASQLInitialCatalog = "RDASQLInitialCatalog";

            public static string LoginSavePassword = "LoginSavePassword";
            public static string LoginAutomatically = "LoginAutomatically";

            public static string SelectionMode = "SelectionMode";

            public static string VertreterList = "VertreterList";

            public static string PDFPrinting = "PDFPrinting";

            public static string SetTerminFirst = "SetTerminFirst";

            public static string ImagesFolder = "ImagesFolder";


            #region New values for serchtext box in Kunden/address screen

            public static string SearchActivation = "SearchActivation";

            #endregion

            #region Barcode scanner radio button choice in Settings screen

            public static string BaracodaSwitch = "BaracodaSwitch";

            #endregion

            #region Full Status radio button in Settings screen

            public static string FullStatusSwitch = "FullStatusSwitch";

            #endregion


            #region New value for Bearbeitung Auftraegekopf to force obligatory fields

            public static string KopfMandatory = "KopfMandatory";

            #endregion


            #region New values for check timeframe switches

            public static string TimeFrameMode = "TimeFrameMode";

            public static string LastKopfIsSaved = "LastKopfIsSaved";
            public static string LastKopfTerminAb = "LastKopfTerminAb";
            public static string LastKopfTerminBis = "LastKopfTerminBis";

            #endregion

            #region New values for using last Price Lists

            public static string UseLastPriceList = "UseLastPriceList";

            public static string LastPriceListTerminAuftrag = "LastPriceListTerminAuftrag";
            public static string LastPriceListSofortAuftrag = "LastPriceListSofortAuftrag";

            #endregion


            #region New value for Set Calendar to the order date

            public static string DefaultOrderDate = "DefaultOrderDate";

            #endregion



            /// <summary>
            /// Returns the named value from the settings key as a string, or an empty string when
            /// the value does not exist. The key is opened writable and created when missing, so
            /// even a read makes sure the key exists.
            /// </summary>
            public static string GetSetting_(string SettingsName)
            {
                RegistryKey RegKeyFolder = null;

                // The second argument true opens the key for writing. CreateSubKey is the fallback
                // for a first run, when the key does not exist yet.
                RegKeyFolder = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + Orders.ClientString, true);
                if (RegKeyFolder == null)
                {
                    RegKeyFolder = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + Orders.ClientString);
                }

                // The default "" is what the caller receives when the value is absent.
                return RegKeyFolder.GetValue(SettingsName, "").ToString();
            }

            /// <summary>
            /// Stores any value as its string form. For example, true is stored as "True", which
            /// Convert.ToBoolean in GetSetting_Boolean reads back as true.
            /// </summary>
            public static void SetSetting(string SettingsName, object SettingsValue)
            {
                RegistryKey RegKeyFolder = null;

                RegKeyFolder = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + Orders.ClientString, true);
                if (RegKeyFolder == null)
                {
                    RegKeyFolder = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + Orders.ClientString);
                }

                // Every value is written as a registry string, whatever its .NET type, because
                // ToString is applied first.
                RegKeyFolder.SetValue(SettingsName, SettingsValue.ToString());
                RegKeyFolder = null;
            }

            /// <summary>
            /// Reads the value whose registry name is the enum member's name, so only member names
            /// count here, not their numeric values. An absent value returns an empty string.
            /// </summary>
            public static string GetSetting(ProgamSettings SettingsName)
            {
                RegistryKey RegKeyFolder = null;

                RegKeyFolder = Registry.CurrentUser.OpenSubKey(Orders.ProgramVersionString + Orders.ClientString, true);
                if (RegKeyFolder == null)
                {
                    RegKeyFolder = Registry.CurrentUser.CreateSubKey(Orders.ProgramVersionString + Orders.ClientString);
                }

                RegKeyFolder.GetValue(SettingsName.ToString(), "").ToString();
                // The value is looked up again here, and this second result is the one returned.
                return RegKeyFolder.GetValue(SettingsName.ToString(), "").ToString();
            }

            /// <summary>
            /// Parses the stored text as a bool. "True" and "False" in any letter case work. An
            /// empty string from a missing value, or any other text, throws FormatException.
            /// </summary>
            public static bool GetSetting_Boolean(ProgamSettings SettingsName)
            {
                return Convert.ToBoolean(Orders.Settings.GetSetting(SettingsName));
            }

            /// <summary>
            /// Parses the stored text as a 32-bit integer. For example, "24" gives 24, while a
            /// missing value (an empty string) or a non-number throws FormatException.
            /// </summary>
            public static int GetSetting_Int(ProgamSettings SettingsName)
            {
                return Convert.ToInt32(Orders.Settings.GetSetting(SettingsName));
            }
        }

        /// <summary>
        /// Its member names double as registry value names through GetSetting. Renaming a member
        /// changes which stored value it reads.
        /// </summary>
        public enum ProgamSettings
        {
            LoginName,
            LoginPassword,
            LanguageSelection,
            DBLanguageSelection,
            ServerName,
            BenutzerID,
            BenutzerVollname,
            BenutzerEmail,
            Kunde,
            ZeigeServerAuftraegeTage,
            DataServiceLocation,
            ConfirmServiceLocation,
            WebServer,
            ServiceTimeout,
            LetzterVertreter,
            LetzterDBVertreter,
            VertreterEmail,
            VertreterPreisliste,
            PreiseAendern,
            GroessenPreiseAendern,
            KundePreislisteAendern,
            BarcodeScannerAktiv,
            BaracodaScannerAktiv,

            SavePositions,
            MengeWertPruefung,
            EinProdBerProAuftrag,
            MWPruefungFuerAuftragsartID,
            VerfuegbarkeitsCheckErzwingen,

            ArtikelBearbeitenErlaubt,
            ArtikelBearbeitenLiefertage,

            PositionenListeFarbeStart,
            PositionenListeFarbeLaenge,
            BildFarbenformat,

            IsValutaDate,

            EmailKopie1,
            EmailKopie2,

            MinUpdateArtikelStunden,
            MinUpdateKundenStunden,
            MinUpdateLagerStunden,

            VolltextsucheAktiv,

            ZeigeValuta,
            ZeigeLfzAb,
            ZeigeLfzBis,
            ZeigeVersandart,

            ZeigeBild2,
            ZeigeArtikelgruppesuche,
            ZeigeBezeichnungsuche,

            LetztePositionenAnzeige,
            LetztePositionenAnzeigeSortiment,
            LetztePositionenAnzeigeNummern,
            LetztePositionenAnzeigeBild1,
            LetztePositionenAnzeigeBild2,

            NeuPositionenAnzeigeTermin,
            NeuPositionenAnzeigeSofort,
            NeuPositionenAnzeigeSortiment,
            NeuPositionenAnzeigeNummern,
            NeuPositionenAnzeigeBild1,
            NeuPositionenAnzeigeBild2,

            ZeigeKundeninfo,
            ZeigeAdressinfo,
            ZeigeArtikelsucheInfo,
            ZeigePositioninfo,

            RDAInternetURL,
            RDASQLDataSource,
            RDASQLInitialCatalog,

            LoginSavePassword,
            LoginAutomatically,

            SelectionMode,

            VertreterList,

            PDFPrinting,

            SetTerminFirst,

            ImagesFolder,

            SearchActivation,

            BaracodaSwitch,

            FullStatusSwitch,

            KopfMandatory,

            TimeFrameMode,
            LastKopfIsSaved,
            LastKopfTerminAb,
            LastKopfTerminBis,

            UseLastPriceList,
            LastPriceListTerminAuftrag,
            LastPriceListSofortAuftrag,

            DefaultOrderDate,

            BenutzerName,
            BenutzerPasswort,
            BenutzerVollName,
            IstGesperrt,
            IstAdministrator,
        }

        #region FormMode

        public enum FormModes
        {
            ExistingOrders,
            NewOrders,
            Undefined,
            opmNew
        }


        #endregion
    }
}
