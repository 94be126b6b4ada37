// Stand-in for UniReport (the vendor's PDF writer used by ReportLibrary and OrderStatistik), which
// can't be had here. Only the members the callers use; it hands the drawing on to PdfSharpCore.
// Coordinates as the callers use them: points, y counts upward from the bottom edge, and
// addPage takes the height first (addPage(842, 595) is A4 portrait).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Drawing.Layout;
using PdfSharpCore.Pdf;
using PdfSharpCore.Pdf.IO;
using UniReport.PDF.Enumerators;

namespace UniReport
{
    public class PageSize
    {
        public double Width, Height;
        public PageSize(double width, double height) { Width = width; Height = height; }
        public static readonly PageSize A4 = new PageSize(595, 842);
    }
}

namespace UniReport.PDF.Enumerators
{
    // A class rather than an enum: SYNOZA imports its members, and an enum's members would hide Format.
    public sealed class predefinedFont
    {
        internal readonly string Family; internal readonly XFontStyle Style;
        private predefinedFont(string family, XFontStyle style) { Family = family; Style = style; }
        private static predefinedFont Sans(bool bold) => new predefinedFont("Helvetica", bold ? XFontStyle.Bold : XFontStyle.Regular);
        public static readonly predefinedFont Arial = Sans(false), Helvetica = Sans(false), basefontHelvetica = Sans(false),
            csHelvetica = Sans(false), neueHelvetica = Sans(false), pdfHelvetica = Sans(false), poHelvetica = Sans(false), pdfLight = Sans(false),
            ArialBold = Sans(true), HelveticaBold = Sans(true), Helvetica_Bold = Sans(true), basefontHelveticaBold = Sans(true),
            csHelveticaBold = Sans(true), neueHelveticaBold = Sans(true), PDF_HELVETICA_BOLD = Sans(true), pdfBold = Sans(true),
            pdfHelveticaBold = Sans(true), poHelveticaB = Sans(true),
            Courier = new predefinedFont("Courier", XFontStyle.Regular), Courier_Bold = new predefinedFont("Courier", XFontStyle.Bold),
            Times_Roman = new predefinedFont("Times", XFontStyle.Regular), Times_Bold = new predefinedFont("Times", XFontStyle.Bold);
        public static implicit operator predefinedFont(pdfPage.A4Fontface face) =>
            new predefinedFont("Helvetica", face == pdfPage.A4Fontface.bold ? XFontStyle.Bold : face == pdfPage.A4Fontface.italic ? XFontStyle.Italic : XFontStyle.Regular);
    }

    // The value is the colour as 0xRRGGBB.
    public enum predefinedColor
    {
        Black = 0, csBLACK = 0, csRGBBlack = 0, pdfColorBlack = 0, poBlack = 0,
        White = 0xFFFFFF, csWHITE = 0xFFFFFF, csRGBWhite = 0xFFFFFF,
        Blue = 0x0000FF, csBLUE = 0x0000FF, csRGBBlue = 0x0000FF, PDF_BLUE = 0x0000FF, pdfBlue = 0x0000FF, poBlue = 0x0000FF,
        DarkBlue = 0x00008B, csDARKBLUE = 0x00008B, csRGBDarkBlue = 0x00008B, htmlNavy = 0x000080,
        Red = 0xFF0000, csRED = 0xFF0000, pdfColorRed = 0xFF0000, pdfRed = 0xFF0000, pdfColorLightRed = 0xFF6666, beccerot = 0xC00000,
        DarkRed = 0x8B0000, csRGBDarkRed = 0x8B0000, pdfColorDarkRed = 0x8B0000, htmlMaroon = 0x800000,
        Gray = 0x808080, Grey = 0x808080, poGrey = 0x808080, gray2 = 0xB0B0B0, gray25 = 0xBFBFBF, silver = 0xC0C0C0,
        DarkGray = 0xA9A9A9, dark_gray = 0xA9A9A9, DrkGray = 0xA9A9A9, PDF_DARKGRAY = 0xA9A9A9, poDarkGrayLight = 0x999999,
        LightGray = 0xD3D3D3, LightGrey = 0xD3D3D3, poGrayLight = 0xD3D3D3,
        csORANGE = 0xFFA500, green = 0x008000, pdfMagenta = 0xFF00FF, SteelBlue = 0x4682B4, Turquoise = 0x40E0D0
    }

    public enum predefinedAlignment
    {
        Left = 0, alignLeft = 0, csLEFT = 0, FlatLeft = 0, justifyLeft = 0, LEFT_ALIGN = 0,
        Center = 1, alignCenter = 1, CENTER_ALIGN = 1, CenterAligned = 1, csCENTER = 1, FlatCenter = 1, justifyCenter = 1,
        ParaCenter = 1, PDF_ALIGN_CENTER = 1, pdfCenter = 1, poCentre = 1,
        Right = 2, alignRight = 2, csRIGHT = 2, FlatRight = 2, justifyRight = 2, ParaRight = 2, PDF_ALIGN_RIGHT = 2,
        pdfRight = 2, poRight = 2, RIGHT_ALIGN = 2, RightAligned = 2
    }

    public enum predefinedLineStyle { Solid, csSolid, csPlain, pdfLineSolid, Below, diamond }
}

namespace UniReport.PDF
{
    public class pdfColor
    {
        internal readonly XColor Color;
        public pdfColor(predefinedColor color) { int c = (int)color; Color = XColor.FromArgb((c >> 16) & 255, (c >> 8) & 255, c & 255); }
        public static implicit operator pdfColor(predefinedColor color) => new pdfColor(color);
    }

    public class pdfDocument
    {
        public static readonly PageSize A4Portrait = new PageSize(595, 842), A4LandScape = new PageSize(842, 595);
        private readonly PdfDocument doc = new PdfDocument();
        public List<pdfPage> pdfPages = new List<pdfPage>();

        static pdfDocument() { FontResolver.Use(); }

        public pdfDocument(string title, string author) { doc.Info.Title = title; doc.Info.Author = author; }

        public pdfPage addPage(double height, double width)
        {
            var page = new pdfPage(doc.AddPage(), height, width);
            pdfPages.Add(page);
            return page;
        }

        public void createPDF(string path)
        {
            foreach (var p in pdfPages) p.Close();
            doc.Save(path);
        }
    }

    public class pdfPage
    {
        public enum A4Fontface { normal, italic, bold } // bold is 2: OBDATIA and QUAVIVIO pass 2 for their bold title

        private readonly XGraphics g;
        private readonly double height;

        internal pdfPage(PdfPage page, double height, double width)
        {
            page.Height = height; page.Width = width; this.height = height;
            g = XGraphics.FromPdfPage(page);
        }

        internal void Close() => g.Dispose();

        private static XFont Font(predefinedFont f, double size) =>
            new XFont((f ?? predefinedFont.Helvetica).Family, size > 0 ? size : 10, (f ?? predefinedFont.Helvetica).Style);

        private static XColor Color(pdfColor c) => c == null ? XColors.Black : c.Color;

        private static string Str(object o) => o == null || o is DBNull ? "" : Convert.ToString(o);

        public void addText(object text, double x, double y, predefinedFont font = null, double size = 10, pdfColor color = null) =>
            g.DrawString(Str(text), Font(font, size), new XSolidBrush(Color(color)), x, height - y);

        // Wraps the text to width (the rest of the page when 0) and aligns each line in it; y is the
        // first line's base line, and each further line goes lineSpacing points more down.
        public void addParagraph(object text, double x, double y, predefinedFont font = null, double size = 10, double width = 0,
            double lineSpacing = 0, predefinedAlignment align = predefinedAlignment.Left, pdfColor color = null)
        {
            XFont f = Font(font, size);
            if (width <= 0) width = g.PageSize.Width - x;
            var format = align == predefinedAlignment.Right ? XStringFormats.BaseLineRight
                : align == predefinedAlignment.Center ? XStringFormats.BaseLineCenter : XStringFormats.BaseLineLeft;
            double at = align == predefinedAlignment.Right ? x + width : align == predefinedAlignment.Center ? x + width / 2 : x;
            double top = height - y;
            foreach (string para in Str(text).Replace("\r\n", "\n").Split('\n'))
            {
                string line = "";
                foreach (string word in para.Split(' '))
                {
                    string next = line.Length == 0 ? word : line + " " + word;
                    if (line.Length > 0 && g.MeasureString(next, f).Width > width)
                    {
                        g.DrawString(line, f, new XSolidBrush(Color(color)), at, top, format);
                        top += f.Height + lineSpacing;
                        next = word;
                    }
                    line = next;
                }
                g.DrawString(line, f, new XSolidBrush(Color(color)), at, top, format);
                top += f.Height + lineSpacing;
            }
        }

        public void drawLine(double x1, double y1, double x2, double y2, pdfColor color = null, double lineWidth = 1) =>
            g.DrawLine(new XPen(Color(color), lineWidth), x1, height - y1, x2, height - y2);

        public void drawRectangle(double x1, double y1, double x2, double y2, pdfColor borderColor = null, pdfColor fillColor = null,
            double lineWidth = 1, predefinedLineStyle lineStyle = predefinedLineStyle.Solid)
        {
            var rect = new XRect(Math.Min(x1, x2), height - Math.Max(y1, y2), Math.Abs(x2 - x1), Math.Abs(y2 - y1));
            var pen = new XPen(Color(borderColor), lineWidth);
            if (fillColor == null) g.DrawRectangle(pen, rect);
            else g.DrawRectangle(pen, new XSolidBrush(fillColor.Color), rect);
        }

        // (x, y) is the lower left corner; without a size the image keeps its own size in points.
        public void addImage(string path, double x, double y, double height = 0, double width = 0) =>
            Draw(XImage.FromFile(path), x, y, height, width);

        public void addImage(System.Drawing.Image image, double x, double y, double height = 0, double width = 0)
        {
            var png = new MemoryStream();
            image.Save(png, System.Drawing.Imaging.ImageFormat.Png);
            Draw(XImage.FromStream(() => new MemoryStream(png.ToArray())), x, y, height, width);
        }

        private void Draw(XImage img, double x, double y, double h, double w)
        {
            if (h <= 0) h = img.PointHeight;
            if (w <= 0) w = img.PointWidth;
            g.DrawImage(img, x, height - y - h, w, h);
        }
    }

    // Finds the TrueType files of the families the callers name among the fonts installed here.
    public class FontResolver : PdfSharpCore.Fonts.IFontResolver
    {
        // PdfSharpCore takes a resolver only before its first use: once another PDF writer of the
        // process (the plug-in, Crystal's stand-in) has used the default one, that one stays.
        public static void Use()
        {
            try
            {
                if (!(PdfSharpCore.Fonts.GlobalFontSettings.FontResolver is FontResolver)) PdfSharpCore.Fonts.GlobalFontSettings.FontResolver = new FontResolver();
            }
            catch (InvalidOperationException) { }
        }

        public string DefaultFontName => "Helvetica";

        private static readonly Dictionary<string, string[]> Files = new Dictionary<string, string[]>
        {
            { "Helvetica", new[] { "LiberationSans", "DejaVuSans" } },
            { "Courier", new[] { "LiberationMono", "DejaVuSansMono" } },
            { "Times", new[] { "LiberationSerif", "DejaVuSerif" } },
        };

        public PdfSharpCore.Fonts.FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        {
            if (!Files.ContainsKey(familyName)) familyName = DefaultFontName;
            return new PdfSharpCore.Fonts.FontResolverInfo(familyName + (isBold ? "|b" : "|") + (isItalic ? "i" : ""));
        }

        public byte[] GetFont(string faceName)
        {
            string[] parts = faceName.Split('|');
            string[] styles = parts[1] == "b" ? new[] { "-Bold" } : parts[1] == "bi" ? new[] { "-BoldItalic", "-BoldOblique", "-Bold" }
                : parts[1] == "i" ? new[] { "-Italic", "-Oblique", "" } : new[] { "-Regular", "" };
            foreach (string name in Files[parts[0]])
                foreach (string style in styles)
                    foreach (string dir in new[] { "liberation", "liberation2", "dejavu" })
                    {
                        string file = "/usr/share/fonts/truetype/" + dir + "/" + name + style + ".ttf";
                        if (File.Exists(file)) return File.ReadAllBytes(file);
                    }
            throw new FileNotFoundException("No TrueType font for " + faceName + " (install fonts-liberation or fonts-dejavu-core)");
        }
    }
}

namespace UniReport.PDF.SplitMerge
{
    public class pdfMergerHelper
    {
        // Writes the pages of the input files, in list order, into outputPath.
        public void MergeFiles(string outputPath, ArrayList inputs)
        {
            using (var output = new PdfDocument())
            {
                foreach (object input in inputs)
                    using (var source = PdfReader.Open(Convert.ToString(input), PdfDocumentOpenMode.Import))
                        foreach (PdfPage page in source.Pages) output.AddPage(page);
                output.Save(outputPath);
            }
        }
    }
}
