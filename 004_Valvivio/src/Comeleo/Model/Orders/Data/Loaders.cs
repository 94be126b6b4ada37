/*
 * Turns rows of order tables into model objects. DataRowReader wraps one row and treats a missing
 * column the same as DBNull, returning null for both. Its typed getters then turn null into a
 * default: an empty string, 0, or DateTime.MinValue. OrderLoader and OrderlineLoader each take a
 * reader positioned on one row and copy fixed column names into an Order or an Orderline. A row
 * that lacks some of those columns therefore still loads, with defaults in the affected fields.
 */
using System;
using System.Data;

namespace Comeleo.Model.Orders.Data
{
    /// <summary>
    /// Reads one row of a table by column name; a missing column or DBNull reads as null.
    /// </summary>
    public class DataRowReader
    {
        private readonly DataTable _table;
        private readonly DataRow _row;

        public DataRowReader(DataTable table, DataRow row)
        {
            _table = table;
            _row = row;
        }

        public object this[string name]
        {
            get
            {
                // Columns.Contains is checked first because DataRow.IsNull(string) throws
                // ArgumentException for a column name the table does not have.
                if (!_table.Columns.Contains(name) || _row.IsNull(name))
                    return null;
                return _row[name];
            }
        }

        public string GetString(string name)
        {
            object value = this[name];
            // Values are trimmed, so " 4711 " becomes "4711"; a missing column or DBNull becomes
            // "".
            return value == null ? "" : Convert.ToString(value).Trim();
        }

        public int GetInt32(string name)
        {
            object value = this[name];
            // Convert.ToInt32 parses numeric strings, so "12" becomes 12, and rounds a decimal to
            // the nearest even number, so 12.5 becomes 12. A non-numeric string throws
            // FormatException.
            return value == null ? 0 : Convert.ToInt32(value);
        }

        public decimal GetDecimal(string name)
        {
            object value = this[name];
            return value == null ? 0 : Convert.ToDecimal(value);
        }

        public DateTime GetDateTime(string name)
        {
            object value = this[name];
            // DateTime.MinValue marks a missing or null date, because DateTime cannot hold null.
            return value == null ? DateTime.MinValue : Convert.ToDateTime(value);
        }
    }

    /// <summary>
    /// Builds an order from a row of the "Auftraege" table of DataSetConfirmAuftraege.
    /// </summary>
    public static class OrderLoader
    {
        public static Order ToObject(DataRowReader reader)
        {
            var order = new Order();
            order.Id = reader.GetInt32("AuftragsID");
            order.Date = reader.GetDateTime("Auftragsdatum");
            order.OrderType = reader.GetInt32("AuftragsartID");
            order.Currency = reader.GetString("KundeWaehrung");
            order.Discount = reader.GetDecimal("Rabatt");
            order.Customer.Id = reader.GetInt32("KundenID");
            order.Customer.Name1 = reader.GetString("KundeName1");
            order.Customer.Name2 = reader.GetString("KundeName2");
            order.Customer.Name3 = reader.GetString("KundeName3");
            order.Customer.Address.Street = reader.GetString("KundeStrasse");
            order.Customer.Address.ZipCode = reader.GetString("KundePLZ");
            order.Customer.Address.City = reader.GetString("KundeOrt");
            order.Customer.Address.Country = reader.GetString("KundeLand");
            order.Customer.Address.CountryCode = reader.GetString("KundeLaendercode");
            return order;
        }
    }

    /// <summary>
    /// Builds an order line from a row of the "Auftragspositionen" table of DataSetConfirmAuftraege;
    /// of the 19 size columns GRnn/MEnn/PRnn only sizes with a quantity are kept, and the discounts
    /// Rabatt1Value to Rabatt5Value are added up.
    /// </summary>
    public static class OrderlineLoader
    {
        public static Orderline ToObject(DataRowReader reader)
        {
            var line = new Orderline();
            line.Id = reader.GetInt32("AuftragspositionID");
            line.Article = reader.GetString("Artikel");
            line.Description = reader.GetString("Bezeichnung1");
            // Farbnummer "12" with Farbe "Rot" gives "12 Rot"; with only Farbe set, the Trim call
            // leaves "Rot".
            line.Color = (reader.GetString("Farbnummer") + " " + reader.GetString("Farbe")).Trim();
            line.Unit = reader.GetString("Einheit");
            line.Image = reader.GetString("Bild");
            // Adds Rabatt1Value through Rabatt5Value; a column that is missing or DBNull adds 0.
            for (int i = 1; i <= 5; i++)
                line.Discount += reader.GetDecimal("Rabatt" + i + "Value");
            for (int i = 1; i <= 19; i++)
            {
                // i.ToString("00") produces "01" to "19", so ME03 pairs with GR03 and PR03. A size
                // whose quantity is 0 or missing is left out.
                int quantity = reader.GetInt32("ME" + i.ToString("00"));
                if (quantity == 0)
                    continue;
                line.Sizes.Add(new OrderlineSize
                {
                    Size = reader.GetString("GR" + i.ToString("00")),
                    Quantity = quantity,
                    Price = reader.GetDecimal("PR" + i.ToString("00"))
                });
            }
            return line;
        }
    }
}
