/*
 * Records freehand strokes drawn with the mouse and shows them on an off-screen bitmap that starts
 * as a resource image. Each press–drag–release becomes one Point[] in _lines: mouse moves draw
 * segments straight onto the bitmap, and OnPaint copies that bitmap to the screen. SignatureBits
 * and SignatureString turn _lines into output through SignatureData. A second stroke list is built
 * alongside, with its starting point shifted down by 128.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using log4net;
using WinComeleo;
using WinComeleo.Utils;
using WinComeleo.Properties;
namespace WinComeleo.Components
{
    public class SignatureControl : Control
    {
        /// <summary>
        /// Holds the drawn ink. InitMemoryBitmap replaces it with a fresh copy of the resource
        /// image, so strokes drawn on the old bitmap are not carried over.
        /// </summary>
        private Bitmap _bmp = null;
        private Graphics _graphics = null;
        /// <summary>
        /// True only between a press and the matching release; mouse moves are recorded only while
        /// it is set.
        /// </summary>
        private bool _collectPoints = false;
        private Pen _pen = new Pen(Color.Black);
        /// <summary>
        /// The control size when the bitmap was last created. CreateGdiObjects compares it with
        /// Size to decide whether to rebuild the bitmap.
        /// </summary>
        private Size _bmpControlSize = Size.Empty;

        /// <summary>
        /// Completed strokes, one Point[] per press–release. This list is what SignatureBits and
        /// SignatureString encode.
        /// </summary>
        private ArrayList _lines = new ArrayList();
        private ArrayList _points = new ArrayList();
        private Point _lastPoint = new Point(0, 0);

        private string _solrolioEncoded = null;
        private ArrayList _solroliopoints = new ArrayList();
        private Point _solrolioLastPoint = new Point(0, 0);
        private ArrayList _solrolioLines = new ArrayList();

        public event EventHandler SignatureUpdate;

        public SignatureControl()
        {
            CreateGdiObjects();
        }

        #region Event Overrides
        protected override void OnPaint(PaintEventArgs e)
        {
            CreateGdiObjects();
            e.Graphics.DrawImage(_bmp, 0, 0);
        }

        /// <summary>
        /// Left empty so the background is not erased before OnPaint draws the bitmap at the
        /// origin.
        /// </summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        { }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);

            // A second press while a stroke is already being collected is ignored.
            if (_collectPoints == false)
            {
                _collectPoints = true;
                _lastPoint.X = e.X;
                _lastPoint.Y = e.Y;
                _points.Clear();
                _points.Add(_lastPoint);

                //SolroLio Zeichenbegrenzung von 128 Pixel Höhe
                _solrolioLastPoint.X = e.X;
                _solrolioLastPoint.Y = e.Y + 128;
                _solroliopoints.Clear();
                _solroliopoints.Add(_solrolioLastPoint);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);

            if (_collectPoints == true)
            {
                _collectPoints = false;

                // Copies the collected points into a fixed array. A click with no movement gives a
                // one-point stroke.
                Point[] points = new Point[_points.Count];

                for (int i = 0; i < _points.Count; ++i)
                {
                    Point tmp = (Point)_points[i];

                    points[i].X = tmp.X;
                    points[i].Y = tmp.Y;
                }

                _lines.Add(points);
                _points.Clear();

                //SolroLio Zeichenbegrenzung von 128 Pixel Höhe
                points = new Point[_solroliopoints.Count];

                for (int i = 0; i < _solroliopoints.Count; ++i)
                {
                    Point tmp = (Point)_solroliopoints[i];

                    points[i].X = tmp.X;
                    points[i].Y = tmp.Y;
                }

                _solrolioLines.Add(points);
                _solroliopoints.Clear();

                // Raised once for each finished stroke.
                RaiseSignatureUpdateEvent();
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);

            if (_collectPoints == true)
            {
                _points.Add(new Point(e.X, e.Y));

                _solroliopoints.Add(new Point(e.X, e.Y));

                // Draws only the new segment from the previous point onto the bitmap. Invalidate
                // then makes OnPaint show it.
                _graphics.DrawLine(_pen, _lastPoint.X, _lastPoint.Y,
                    e.X, e.Y);

                _lastPoint.X = e.X;
                _lastPoint.Y = e.Y;

                _solrolioLastPoint.X = e.X;
                _solrolioLastPoint.Y = e.Y;

                Invalidate();
            }
        }
        #endregion

        /// <summary>
        /// Drops all strokes and reloads a clean resource bitmap.
        /// </summary>
        public void Clear()
        {
            _lines.Clear();
            InitMemoryBitmap();
            Invalidate();
        }

        public ArrayList Lines
        {
            get { return _lines; }
            // Replaces the stroke list and draws each stroke onto the current bitmap. One-point
            // strokes are skipped because Graphics.DrawLines needs at least two points.
            set
            {
                _lines = value;

                // Redraw all the lines
                foreach (Point[] points in _lines)
                {
                    if (points.Length != 1)
                    {
                        _graphics.DrawLines(_pen, points);
                    }
                }
            }
        }

        public byte[] SignatureBits
        {
            get
            {
                return SignatureData.GetBytes(Width, Height, _lines);
            }
        }

        public string SignatureString
        {
            get { return SignatureData.GetSolrolioSalesString(_lines); }
        }

        private void CreateGdiObjects()
        {
            // Runs from the constructor and from every OnPaint. If the size differs, the bitmap is
            // rebuilt and its earlier ink is lost; strokes in _lines are not redrawn onto it.
            if ((_bmp == null) || (_bmpControlSize != Size))
            {
                InitMemoryBitmap();
            }
        }

        private void InitMemoryBitmap()
        {
            _bmp = new Bitmap(Resources.signhere_small);
            _graphics = Graphics.FromImage(_bmp);
            _bmpControlSize = Size;
        }

        private void RaiseSignatureUpdateEvent()
        {
            if (SignatureUpdate != null)
            {
                SignatureUpdate(this, EventArgs.Empty);
            }
        }
    }
}
