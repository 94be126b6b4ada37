using System;
using System.Collections;
using System.Drawing;
using System.Text;

namespace WinComeleo
{
    /// <summary>
    /// The signature format of Auftraege.Signatur, which Orders.getSignature draws four times larger
    /// on 800 x 368 pixels: four hex digits per point of a 200 x 92 area, two for x and two for y. A
    /// y above 127 lifts the pen: the point only moves to (x, y - 128). The customer signs on a pad
    /// twice that size, the 400 x 184 picture Resources.signhere_small.
    /// </summary>
    public static class SignatureData
    {
        private const int Width = 200, Height = 92, PadWidth = 400, PadHeight = 184;

        /// <summary>
        /// The strokes drawn on the pad (one Point[] each) as a Signatur string. Each stroke starts
        /// with a pen-up point; points beyond the pad are clamped to its edge.
        /// </summary>
        public static string GetSolrolioSalesString(ArrayList lines)
        {
            return Encode(lines, PadWidth, PadHeight);
        }

        /// <summary>The strokes drawn on an area of width x height as bytes, two per point (x, then y with bit 7 set for pen-up).</summary>
        public static byte[] GetBytes(int width, int height, ArrayList lines)
        {
            return GetEncodedBytes(Encode(lines, width, height));
        }

        /// <summary>A Signatur string as the bytes its hex digits stand for, two per point.</summary>
        public static byte[] GetEncodedBytes(string signatur)
        {
            byte[] bytes = new byte[signatur.Length / 2];
            for (int i = 0; i < bytes.Length; i++)
            {
                bytes[i] = Convert.ToByte(signatur.Substring(i * 2, 2), 16);
            }
            return bytes;
        }

        private static string Encode(ArrayList lines, int width, int height)
        {
            StringBuilder result = new StringBuilder();
            foreach (Point[] points in lines)
            {
                for (int i = 0; i < points.Length; i++)
                {
                    int x = Math.Max(0, Math.Min(Width - 1, points[i].X * Width / width));
                    int y = Math.Max(0, Math.Min(Height - 1, points[i].Y * Height / height));
                    result.Append(x.ToString("X2")).Append((i == 0 ? y + 128 : y).ToString("X2"));
                }
            }
            return result.ToString();
        }
    }
}
