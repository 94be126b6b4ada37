// Stand-in for ABCpdf 5 (WebSupergoo.ABCpdf5.Doc), which can't be had here: only the members that
// LORDEVAN and ZALSAVO call. It draws with PdfSharpCore; y counts upward from the bottom of the
// MediaBox, text starts at Pos (its top left) and HPos aligns it inside Rect.
using System;
using System.Collections.Generic;
using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf;

namespace WebSupergoo.ABCpdf5
{
    public class XPoint { public double X, Y; }

    public class XRect
    {
        public double Left, Bottom, Width, Height;
        internal Action Moved = delegate { };
        public string String
        {
            get { return Left + " " + Bottom + " " + (Left + Width) + " " + (Bottom + Height); }
            set
            {
                var v = Array.ConvertAll(value.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries), double.Parse);
                Left = v[0]; Bottom = v[1]; Width = v[2] - v[0]; Height = v[3] - v[1]; Moved();
            }
        }
        public void Position(double x, double y) { Left = x; Bottom = y; Moved(); }
    }

    public class XColor
    {
        internal PdfSharpCore.Drawing.XColor Value = XColors.Black;
        public string String
        {
            set { var v = Array.ConvertAll(value.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries), int.Parse); Value = PdfSharpCore.Drawing.XColor.FromArgb(v[0], v[1], v[2]); }
        }
    }

    public class XTextStyle { public bool Underline; public double Justification; }

    public class Doc
    {
        private PdfDocument pdf = new PdfDocument();
        private readonly List<XGraphics> pages = new List<XGraphics>();
        private readonly List<string> fonts = new List<string>();
        public XRect MediaBox = new XRect { Width = 612, Height = 792 };
        public XRect Rect = new XRect { Width = 612, Height = 792 };
        public XPoint Pos = new XPoint();
        public XColor Color = new XColor();
        public XTextStyle TextStyle = new XTextStyle();
        public double HPos, FontSize = 10, Width = 1;
        public int Font, Page;

        public Doc()
        {
            UniReport.PDF.FontResolver.Use();
            Rect.Moved = () => { Pos.X = Rect.Left; Pos.Y = Rect.Bottom + Rect.Height; };
        }

        public int PageCount => pages.Count;
        public int PageNumber { get { return Page; } set { Page = value; } }

        /// <summary>
        /// Returns the font's 1-based place in this list, where ABCpdf returns the ID of the added
        /// font object.
        /// </summary>
        public int AddFont(string name) { fonts.Add(name); return fonts.Count; }

        public int AddPage()
        {
            var page = pdf.AddPage();
            page.Width = MediaBox.Width; page.Height = MediaBox.Height;
            pages.Add(XGraphics.FromPdfPage(page));
            return pages.Count;
        }

        private XGraphics G { get { if (pages.Count == 0) Page = AddPage(); return pages[Math.Max(1, Page) - 1]; } }

        private double Top(double y) => MediaBox.Height - y;

        /// <summary>
        /// Always returns 1, where ABCpdf returns the ID of the added text object. It draws one
        /// line in Helvetica, bold only when the font name contains "Bold", and does not wrap it.
        /// ABCpdf instead flows the text inside Rect in the font that was added.
        /// </summary>
        public int AddText(string text)
        {
            string name = Font > 0 ? fonts[Font - 1] : "Helvetica";
            var style = (name.Contains("Bold") ? XFontStyle.Bold : XFontStyle.Regular) | (TextStyle.Underline ? XFontStyle.Underline : 0);
            var font = new XFont("Helvetica", FontSize, style);
            double w = G.MeasureString(text ?? "", font).Width;
            double x = HPos > 0 ? Rect.Left + HPos * (Rect.Width - w) : Pos.X;
            G.DrawString(text ?? "", font, new XSolidBrush(Color.Value), x, Top(Pos.Y), XStringFormats.TopLeft);
            Pos.X = x + w;
            return 1;
        }

        public int AddLine(double x1, double y1, double x2, double y2)
        {
            G.DrawLine(new XPen(Color.Value, Width), x1, Top(y1), x2, Top(y2));
            return 1;
        }

        public int AddImage(string path) { Draw(XImage.FromFile(path)); return 1; }

        public int AddImage(System.Drawing.Bitmap image)
        {
            var png = new MemoryStream();
            image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
            Draw(XImage.FromStream(() => new MemoryStream(png.ToArray())));
            return 1;
        }

        // The image is scaled to fit Rect, keeping its proportions.
        private void Draw(XImage img)
        {
            double scale = Math.Min(Rect.Width / img.PointWidth, Rect.Height / img.PointHeight);
            G.DrawImage(img, Rect.Left, Top(Rect.Bottom + img.PointHeight * scale), img.PointWidth * scale, img.PointHeight * scale);
        }

        public void Save(string path)
        {
            foreach (var g in pages) g.Dispose();
            pdf.Save(path);
        }

        public void Clear() { pdf = new PdfDocument(); pages.Clear(); fonts.Clear(); Page = 0; }
    }
}
