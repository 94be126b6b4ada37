/*
 * Labels, title and footer for the confirmation PDF, read from XML through SerializableObject.
 * DocumentBuilder prints Title and the column and total labels as empty when they are null.
 */
using Comeleo.Xml.Serialization;

namespace Comeleo.Ordering.Printing.Templating
{
    /// <summary>
    /// Texts of a customer's order confirmation, read from its template file.
    /// </summary>
    public class OrderConfirmationTemplate : SerializableObject<OrderConfirmationTemplate>
    {
        public string Title { get; set; }
        public string OrderLabel { get; set; }
        public string DateLabel { get; set; }
        public string RepresentativeLabel { get; set; }
        public string ArticleLabel { get; set; }
        public string QuantityLabel { get; set; }
        public string AmountLabel { get; set; }
        public string DiscountLabel { get; set; }
        public string TotalLabel { get; set; }
        /// <summary>
        /// Printed only when it is not empty.
        /// </summary>
        public string Footer { get; set; }
    }
}
