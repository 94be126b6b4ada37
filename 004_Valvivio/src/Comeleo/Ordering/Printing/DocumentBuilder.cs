/*
 * Builds the PDF from the context's order, template and optional representative. ToPdf draws top
 * to bottom with one running y coordinate, in points from the page top. It writes the header and
 * column heads, then one block per order line, then the totals, and saves to context.Path. Line
 * quantities and amounts add up in the loop, and the order discount is taken off that sum only
 * afterwards. Before a line block or the totals would pass Bottom, drawing moves to a new page and
 * y restarts at 50.
 */
using System;
using System.IO;
using System.Linq;
using Comeleo.Model;
using Comeleo.Model.Orders;
using Comeleo.Ordering.Printing.Templating;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;
using PdfSharpCore.Utils;

namespace Comeleo.Ordering.Printing
{
    public enum OrderPrintingLevel
    {
        Online,
        Offline
    }

    /// <summary>
    /// What one confirmation is printed from and where the PDF goes.
    /// </summary>
    public class OrderPrintingContext
    {
        public OrderPrintingLevel Level { get; set; }
        /// <summary>
        /// File that ToPdf saves the finished document to.
        /// </summary>
        public string Path { get; set; }
        /// <summary>
        /// string.Format pattern turning a line's image name into a file path (environment variables
        /// such as %APPDATA% are expanded); lines whose file is missing are printed without image.
        /// </summary>
        public string ImagePathPattern { get; set; }
        public Order Order { get; set; }
        /// <summary>
        /// Optional; when null, the representative text is left out.
        /// </summary>
        public Representative Representative { get; set; }
        public OrderConfirmationTemplate Template { get; set; }
    }

    /// <summary>
    /// Writes the order confirmation as an A4 PDF: header with customer and representative, one block
    /// per line with its sizes and amount, then the totals.
    /// </summary>
    public static class DocumentBuilder
    {
        /// <summary>
        /// In points. An A4 page is 595 wide, so Left and Right leave 50 on each side. Line images
        /// are drawn ImageSize square.
        /// </summary>
        private const double Left = 50, Right = 545, Bottom = 790, ImageSize = 40;
        // Arial where it is installed (Windows), else DejaVu Sans (Debian fonts-dejavu-core).
        private static readonly string FontFamily = new FontResolver { NullIfFontNotFound = true }.ResolveTypeface("Arial", false, false) != null ? "Arial" : "DejaVu Sans";

        /// <summary>
        /// Order, its Customer and Address, Template, Lines and each line's Sizes are used without
        /// null checks.
        /// </summary>
        public static void ToPdf(OrderPrintingContext context)
        {
            Order order = context.Order;
            OrderConfirmationTemplate template = context.Template;
            var font = new XFont(FontFamily, 9);
            var bold = new XFont(FontFamily, 9, XFontStyle.Bold);
            var document = new PdfDocument();
            document.Info.Title = template.Title;
            XGraphics gfx = XGraphics.FromPdfPage(document.AddPage());
            // Baseline of the next text row.
            double y = 50;

            gfx.DrawString(template.Title ?? "", new XFont(FontFamily, 16, XFontStyle.Bold), XBrushes.Black, Left, y);
            y += 25;
            gfx.DrawString(template.OrderLabel + " " + order.Id, bold, XBrushes.Black, Left, y);
            gfx.DrawString(template.DateLabel + " " + order.Date.ToString("dd.MM.yyyy"), font, XBrushes.Black, 350, y);
            y += 20;
            Customer customer = order.Customer;
            Address address = customer.Address;
            // Empty entries are skipped, so blank name fields leave no gap. Trimming drops the
            // space when the zip code or city is missing, and when both are missing the entry is
            // empty and skipped.
            foreach (string text in new[] { customer.Name1, customer.Name2, customer.Name3, address.Street,
                (address.ZipCode + " " + address.City).Trim(), address.Country })
            {
                if (string.IsNullOrEmpty(text))
                    continue;
                gfx.DrawString(text, font, XBrushes.Black, Left, y);
                y += 12;
            }
            if (context.Representative != null)
            {
                // Fixed at 95, which is 50 + 25 + 20, so it sits on the first address row at x
                // 350, under the date.
                gfx.DrawString(template.RepresentativeLabel + " " + context.Representative.Name1, font, XBrushes.Black, 350, 95);
            }
            y += 15;
            gfx.DrawString(template.ArticleLabel ?? "", bold, XBrushes.Black, Left, y);
            // The rectangle starting 9 above the baseline and 12 high lines right-aligned text up
            // with baseline-drawn text. The quantity column ends at x 440 and the amount column at
            // 545.
            gfx.DrawString(template.QuantityLabel ?? "", bold, XBrushes.Black, new XRect(380, y - 9, 60, 12), XStringFormats.TopRight);
            gfx.DrawString(template.AmountLabel ?? "", bold, XBrushes.Black, new XRect(Right - 90, y - 9, 90, 12), XStringFormats.TopRight);
            gfx.DrawLine(XPens.Black, Left, y + 4, Right, y + 4);
            y += 18;

            int totalQuantity = 0;
            decimal totalAmount = 0;
            foreach (Orderline line in order.Lines)
            {
                // A block needs at least ImageSize below y. Replacing gfx sends all later drawing
                // to the new page.
                if (y + ImageSize > Bottom)
                {
                    gfx = XGraphics.FromPdfPage(document.AddPage());
                    y = 50;
                }
                double x = Left;
                // A path is built only when both the pattern and the line's image name are set.
                string image = string.IsNullOrEmpty(context.ImagePathPattern) || string.IsNullOrEmpty(line.Image)
                    ? null : string.Format(Environment.ExpandEnvironmentVariables(context.ImagePathPattern), line.Image);
                if (image != null && File.Exists(image))
                {
                    using (XImage picture = XImage.FromFile(image))
                    {
                        // Drawn 9 above the baseline, so its top lines up with the text top.
                        gfx.DrawImage(picture, x, y - 9, ImageSize, ImageSize);
                    }
                    // The line's texts move 48 to the right of the picture.
                    x += ImageSize + 8;
                }
                int quantity = line.Sizes.Sum(s => s.Quantity);
                // As the order list: the line's discounts come off its amount, the order's discount off the total.
                decimal amount = line.Sizes.Sum(s => s.Quantity * s.Price) * (1 - line.Discount / 100);
                totalQuantity += quantity;
                totalAmount += amount;
                gfx.DrawString(line.Article + "  " + line.Description + "  " + line.Color, font, XBrushes.Black, x, y);
                gfx.DrawString(quantity + " " + line.Unit, font, XBrushes.Black, new XRect(380, y - 9, 60, 12), XStringFormats.TopRight);
                gfx.DrawString(amount.ToString("#,##0.00") + " " + order.Currency, font, XBrushes.Black, new XRect(Right - 90, y - 9, 90, 12), XStringFormats.TopRight);
                // Example: "S: 2 x 10.00   M: 3 x 10.00   - 10.00 %", drawn 13 below the article
                // row.
                string sizes = string.Join("   ", line.Sizes.Select(s => s.Size + ": " + s.Quantity + " x " + s.Price.ToString("#,##0.00")))
                    + (line.Discount != 0 ? "   - " + line.Discount.ToString("#,##0.00") + " %" : "");
                gfx.DrawString(sizes, font, XBrushes.Black, x, y + 13);
                // The block is 46 high with a picture and 32 without.
                y += Math.Max(x > Left ? ImageSize + 6 : 0, 32);
                // Drawn 12 above the next baseline, which puts it between two blocks.
                gfx.DrawLine(XPens.LightGray, Left, y - 12, Right, y - 12);
            }

            // The totals need up to 60: the rule, an optional discount row, the total row and the
            // footer 30 lower.
            if (y + 60 > Bottom)
            {
                gfx = XGraphics.FromPdfPage(document.AddPage());
                y = 50;
            }
            gfx.DrawLine(XPens.Black, Left, y - 8, Right, y - 8);
            y += 4;
            if (order.Discount > 0)
            {
                // Example: 5 % of 45.00 gives 2.25. The total row then shows 42.75, and the
                // quantity stays unchanged.
                decimal discount = totalAmount * order.Discount / 100;
                gfx.DrawString(template.DiscountLabel + " " + order.Discount.ToString("#,##0.00") + " %", font, XBrushes.Black, Left, y);
                gfx.DrawString("-" + discount.ToString("#,##0.00") + " " + order.Currency, font, XBrushes.Black, new XRect(Right - 90, y - 9, 90, 12), XStringFormats.TopRight);
                totalAmount -= discount;
                y += 14;
            }
            gfx.DrawString(template.TotalLabel ?? "", bold, XBrushes.Black, Left, y);
            gfx.DrawString(totalQuantity.ToString(), bold, XBrushes.Black, new XRect(380, y - 9, 60, 12), XStringFormats.TopRight);
            gfx.DrawString(totalAmount.ToString("#,##0.00") + " " + order.Currency, bold, XBrushes.Black, new XRect(Right - 90, y - 9, 90, 12), XStringFormats.TopRight);
            if (!string.IsNullOrEmpty(template.Footer))
            {
                // Drawn 30 below the total row, on the same page.
                gfx.DrawString(template.Footer, font, XBrushes.Black, Left, y + 30);
            }
            document.Save(context.Path);
        }
    }
}
