// Stand-in for MRG.Controls.UI.LoadingCircle (outside spinner control, not served by any registry).
// Written from its callers: the designers set Active, Color, the radii, NumberSpoke, SpokeThickness,
// RotationSpeed and StylePreset (always IE7); the code switches Active on and off around long work.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace MRG.Controls.UI
{
    public class LoadingCircle : Control
    {
        public enum StylePresets
        {
            IE7
        }

        private readonly Timer _timer = new Timer();
        private bool _active;
        private int _numberSpoke = 24;
        private int _innerCircleRadius = 8;
        private int _outerCircleRadius = 9;
        private int _spokeThickness = 4;
        private int _firstSpoke;
        private Color _color = SystemColors.ControlDark;
        private StylePresets _stylePreset = StylePresets.IE7;

        public LoadingCircle()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer |
                     ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            _timer.Interval = 100;
            _timer.Tick += (s, e) =>
            {
                _firstSpoke = (_firstSpoke + 1) % Math.Max(1, _numberSpoke);
                Invalidate();
            };
        }

        /// <summary>Turns the rotation on or off; an inactive circle is drawn in one flat color.</summary>
        public bool Active
        {
            get { return _active; }
            set
            {
                _active = value;
                _timer.Enabled = value;
                Invalidate();
            }
        }

        public Color Color
        {
            get { return _color; }
            set { _color = value; Invalidate(); }
        }

        public int InnerCircleRadius
        {
            get { return _innerCircleRadius; }
            set { _innerCircleRadius = Math.Max(0, value); Invalidate(); }
        }

        public int OuterCircleRadius
        {
            get { return _outerCircleRadius; }
            set { _outerCircleRadius = Math.Max(0, value); Invalidate(); }
        }

        public int NumberSpoke
        {
            get { return _numberSpoke; }
            set { _numberSpoke = Math.Max(1, value); _firstSpoke %= _numberSpoke; Invalidate(); }
        }

        public int SpokeThickness
        {
            get { return _spokeThickness; }
            set { _spokeThickness = Math.Max(1, value); Invalidate(); }
        }

        /// <summary>Milliseconds between two steps of the rotation.</summary>
        public int RotationSpeed
        {
            get { return _timer.Interval; }
            set { _timer.Interval = Math.Max(1, value); }
        }

        /// <summary>IE7 is the shape every caller gives: 24 spokes, radii 8 and 9, thickness 4.</summary>
        public StylePresets StylePreset
        {
            get { return _stylePreset; }
            set
            {
                _stylePreset = value;
                NumberSpoke = 24;
                InnerCircleRadius = 8;
                OuterCircleRadius = 9;
                SpokeThickness = 4;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            var centre = new PointF(Width / 2f, Height / 2f);
            for (int i = 0; i < _numberSpoke; i++)
            {
                // Spokes behind the leading one fade out, so the circle seems to turn.
                int age = (_firstSpoke - i + _numberSpoke) % _numberSpoke;
                int alpha = _active ? 255 - age * 255 / _numberSpoke : 255;
                double angle = 2 * Math.PI * i / _numberSpoke;
                var from = new PointF(centre.X + (float)(_innerCircleRadius * Math.Cos(angle)), centre.Y + (float)(_innerCircleRadius * Math.Sin(angle)));
                var to = new PointF(centre.X + (float)(_outerCircleRadius * Math.Cos(angle)), centre.Y + (float)(_outerCircleRadius * Math.Sin(angle)));
                using (var pen = new Pen(Color.FromArgb(alpha, _color), _spokeThickness))
                {
                    pen.StartCap = LineCap.Round;
                    pen.EndCap = LineCap.Round;
                    e.Graphics.DrawLine(pen, from, to);
                }
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) _timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
