using System;
using System.Collections.Generic;

namespace Comeleo.Model.Orders
{
    public class Order
    {
        public Order()
        {
            Customer = new Customer();
            Lines = new List<Orderline>();
        }
        public int Id { get; set; }
        public DateTime Date { get; set; }
        /// <summary>
        /// AuftragsartID of the order; the confirmation layout is chosen by it and the country.
        /// </summary>
        public int OrderType { get; set; }
        public string Currency { get; set; }
        /// <summary>
        /// Discount in percent on the whole order.
        /// </summary>
        public decimal Discount { get; set; }
        public Customer Customer { get; set; }
        public IList<Orderline> Lines { get; set; }
    }

    /// <summary>
    /// One quantity of one size of an order line.
    /// </summary>
    public class OrderlineSize
    {
        public string Size { get; set; }
        public int Quantity { get; set; }
        public decimal Price { get; set; }
    }

    /// <summary>
    /// Lines sort by their position id, which is the order in which they were entered.
    /// </summary>
    public class Orderline : IComparable<Orderline>
    {
        public Orderline()
        {
            Sizes = new List<OrderlineSize>();
        }
        public int Id { get; set; }
        public string Article { get; set; }
        public string Description { get; set; }
        public string Color { get; set; }
        public string Unit { get; set; }
        public string Image { get; set; }
        /// <summary>
        /// The line's five discounts added up, in percent of its amount.
        /// </summary>
        public decimal Discount { get; set; }
        public List<OrderlineSize> Sizes { get; set; }

        public int CompareTo(Orderline other)
        {
            return Id.CompareTo(other.Id);
        }
    }
}
