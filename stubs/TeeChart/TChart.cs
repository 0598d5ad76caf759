// Stand-in for the Steema TeeChart control library, which no registry serves: the chart, axes,
// series and tools that the configuration tool calls, holding their values and painting plainly.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Steema.TeeChart.Drawing
{
	public enum BevelStyles { None, Lowered, Raised }

	public class ChartBrush { public Color Color { get; set; } public Color ForegroundColor { get; set; } }

	public class ChartPen
	{
		public Color Color { get; set; } = Color.Black;
		public int Width { get; set; } = 1;
		public bool Visible { get; set; } = true;
		public DashStyle Style { get; set; }
		public double ZPosition { get; set; }
	}

	public class Shadow { public ChartBrush Brush { get; } = new ChartBrush(); public int Height { get; set; } public int Width { get; set; } public bool Visible { get; set; } }

	public class ChartFont
	{
		public bool Bold { get; set; }
		public ChartBrush Brush { get; } = new ChartBrush { Color = Color.White };
		public int Size { get; set; } = 8;
		public float SizeFloat { get; set; } = 8;
		public Shadow Shadow { get; } = new Shadow();
		internal Font DrawingFont { get { return new Font(FontFamily.GenericSansSerif, SizeFloat, Bold ? FontStyle.Bold : FontStyle.Regular); } }
	}

	public class Bevel { public Color ColorOne { get; set; } public BevelStyles Outer { get; set; } }

	public class Gradient { public Color StartColor { get; set; } public Color MiddleColor { get; set; } public Color EndColor { get; set; } }

	/// <summary>The canvas handed to AfterDraw handlers.</summary>
	public class Graphics3D
	{
		private readonly Graphics _g;
		public ChartBrush Brush { get; } = new ChartBrush();
		public ChartPen Pen { get; } = new ChartPen();
		public Graphics3D(Graphics g) { _g = g; }

		public void Ellipse(Rectangle r)
		{
			if (Brush.Color.A > 0) using (var b = new SolidBrush(Brush.Color)) _g.FillEllipse(b, r);
			using (var p = new Pen(Pen.Color, Pen.Width)) _g.DrawEllipse(p, r);
		}
	}
}

namespace Steema.TeeChart
{
	public enum LegendAlignments { Left, Right, Top, Bottom }
	public enum PanelMarginUnits { Percent, Pixels }
	public enum ScrollModes { None, Horizontal, Vertical, Both }

	/// <summary>Text with its frame, as used by the header, legend and annotations.</summary>
	public class TextShape
	{
		public ChartFont Font { get; } = new ChartFont();
		public ChartBrush Brush { get; } = new ChartBrush();
		public ChartPen Pen { get; } = new ChartPen();
		public Shadow Shadow { get; } = new Shadow();
		public Bevel Bevel { get; } = new Bevel();
		public string[] Lines { get; set; } = new string[0];
		public bool Visible { get; set; } = true;
		public bool AdjustFrame { get; set; }
		public bool CustomPosition { get; set; }
		public int Left { get; set; }
		public int Top { get; set; }
		public int Right { get; set; }
		public int Bottom { get; set; }
	}

	public class Legend : TextShape { public LegendAlignments Alignment { get; set; } public TextShape Title { get; } = new TextShape(); }

	public class AxisTitle { public string Caption { get; set; } = ""; public ChartFont Font { get; } = new ChartFont(); public string[] Lines { get; set; } }

	public class AxisLabels { public ChartFont Font { get; } = new ChartFont(); }

	public class AxisTicks { public int Length { get; set; } }

	public class Axis
	{
		private readonly TChart _chart;
		private readonly bool _horizontal;
		private double _minimum, _maximum = 10, _increment;

		internal Axis(TChart chart, bool horizontal) { _chart = chart; _horizontal = horizontal; }

		/// <summary>
		/// Automatic, AutomaticMaximum and AutomaticMinimum are stored but never read, so the axis
		/// keeps the range 0 to 10 or whatever Minimum and Maximum are set to. TeeChart instead
		/// fits an automatic axis to the values of its series.
		/// </summary>
		public bool Automatic { get; set; } = true;
		public bool AutomaticMaximum { get; set; } = true;
		public bool AutomaticMinimum { get; set; } = true;
		public ChartPen Grid { get; } = new ChartPen { Color = Color.Gray };
		public AxisLabels Labels { get; } = new AxisLabels();
		public AxisTicks Ticks { get; } = new AxisTicks();
		public AxisTitle Title { get; } = new AxisTitle();
		public int MaximumOffset { get; set; }
		public int MinimumOffset { get; set; }
		public bool Visible { get; set; } = true;
		public double Minimum { get { return _minimum; } set { _minimum = value; _chart.Invalidate(); } }
		public double Maximum { get { return _maximum; } set { _maximum = value; _chart.Invalidate(); } }
		public double Increment { get { return _increment; } set { _increment = value; _chart.Invalidate(); } }

		/// <summary>The screen position of a value, in the chart's pixels.</summary>
		public int CalcPosValue(double value)
		{
			Rectangle r = _chart.ChartRect;
			double f = (value - _minimum) / (_maximum - _minimum);
			return (int)Math.Round(_horizontal ? r.Left + f * r.Width : r.Bottom - f * r.Height);
		}

		/// <summary>The value at a screen position.</summary>
		public double CalcPosPoint(int position)
		{
			Rectangle r = _chart.ChartRect;
			double f = _horizontal ? (position - r.Left) / (double)r.Width : (r.Bottom - position) / (double)r.Height;
			return _minimum + f * (_maximum - _minimum);
		}
	}

	public class Axes
	{
		public Axis Left { get; } public Axis Right { get; } public Axis Top { get; } public Axis Bottom { get; }
		public Axis Depth { get; } public Axis DepthTop { get; }

		internal Axes(TChart chart)
		{
			Left = new Axis(chart, false); Right = new Axis(chart, false); Top = new Axis(chart, true);
			Bottom = new Axis(chart, true); Depth = new Axis(chart, true); DepthTop = new Axis(chart, true);
		}
	}

	public class Aspect { public double ElevationFloat { get; set; } public double RotationFloat { get; set; } public bool View3D { get; set; } = true; }

	public class ChartPanel
	{
		public Bevel Bevel { get; } = new Bevel();
		public ChartBrush Brush { get; } = new ChartBrush { Color = Color.Black };
		public Gradient Gradient { get; } = new Gradient();
		public double MarginBottom { get; set; } public double MarginLeft { get; set; }
		public double MarginRight { get; set; } public double MarginTop { get; set; }
		public PanelMarginUnits MarginUnits { get; set; }
		public ChartPen Pen { get; } = new ChartPen();
		public Shadow Shadow { get; } = new Shadow();
	}

	public class Panning { public ScrollModes Allow { get; set; } }
	public class Zoom { public bool Allow { get; set; } = true; }
	public class Wall { public bool AutoHide { get; set; } public ChartBrush Brush { get; } = new ChartBrush(); }
	public class Walls { public Wall Back { get; } = new Wall(); public Wall Bottom { get; } = new Wall(); public Wall Left { get; } = new Wall(); public Wall Right { get; } = new Wall(); }

	public class SeriesCollection : List<Series>
	{
		private readonly TChart _chart;
		internal SeriesCollection(TChart chart) { _chart = chart; }
		public new void Add(Series s) { s.Chart = _chart; base.Add(s); _chart.Invalidate(); }
	}

	public class ToolsCollection : List<Tool>
	{
		private readonly TChart _chart;
		internal ToolsCollection(TChart chart) { _chart = chart; }
		public new void Add(Tool t) { t.Chart = _chart; base.Add(t); _chart.Invalidate(); }
	}

	public delegate void PaintChartEventHandler(object sender, Graphics3D g);

	/// <summary>
	/// The chart: a bottom and a left axis with grid lines, labels and titles, its series drawn as
	/// lines and pointers, and its tools. Screen positions and values convert through the axes.
	/// </summary>
	public class TChart : Control
	{
		public TChart()
		{
			DoubleBuffered = true;
			Axes = new Axes(this);
			Series = new SeriesCollection(this);
			Tools = new ToolsCollection(this);
		}

		public Aspect Aspect { get; } = new Aspect();
		public Axes Axes { get; }
		public TextShape Header { get; } = new TextShape();
		public Legend Legend { get; } = new Legend();
		public ChartPanel Panel { get; } = new ChartPanel();
		public Panning Panning { get; } = new Panning();
		public Walls Walls { get; } = new Walls();
		public Zoom Zoom { get; } = new Zoom();
		public SeriesCollection Series { get; }
		public ToolsCollection Tools { get; }

		public event PaintChartEventHandler AfterDraw;

		/// <summary>The plot area inside the margins, leaving room for labels and titles.</summary>
		public Rectangle ChartRect
		{
			get
			{
				// MarginUnits is not read, so the margins always count as pixels in this stub.
				// TeeChart takes them as percent of the chart size under Percent, which is the
				// default here as the enum's first member.
				int left = (int)Panel.MarginLeft + 50, top = (int)Panel.MarginTop;
				int right = Width - (int)Panel.MarginRight, bottom = Height - (int)Panel.MarginBottom - 35;
				return new Rectangle(left, top, Math.Max(1, right - left), Math.Max(1, bottom - top));
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			g.Clear(Panel.Brush.Color);
			Rectangle r = ChartRect;
			g.DrawRectangle(Pens.Gray, r);
			// Only the bottom and left axes are painted. Header, Legend, Walls, the other axes and
			// Aspect.View3D are held but never drawn, unlike TeeChart, which shows the header,
			// legend and 3D view it is given.
			DrawAxis(g, Axes.Bottom, true, r);
			DrawAxis(g, Axes.Left, false, r);
			g.SetClip(r);
			foreach (Series s in Series)
			{
				if (s.Visible) s.Draw(g);
			}
			g.ResetClip();
			foreach (Tool t in Tools)
			{
				// Every tool is drawn whether Active or not, unlike TeeChart, which leaves
				// inactive tools out.
				t.Draw(g);
			}
			AfterDraw?.Invoke(this, new Graphics3D(g));
			base.OnPaint(e);
		}

		private void DrawAxis(Graphics g, Axis axis, bool horizontal, Rectangle r)
		{
			using (Font font = axis.Labels.Font.DrawingFont)
			using (var text = new SolidBrush(axis.Labels.Font.Brush.Color))
			using (var grid = new Pen(axis.Grid.Color) { DashStyle = axis.Grid.Style })
			{
				double inc = axis.Increment > 0 ? axis.Increment : (axis.Maximum - axis.Minimum) / 10;
				if (inc <= 0) return;
				for (double v = Math.Ceiling(axis.Minimum / inc - 1e-9) * inc; v <= axis.Maximum + inc * 1e-6; v += inc)
				{
					int p = axis.CalcPosValue(v);
					string label = v.ToString("0.###");
					SizeF size = g.MeasureString(label, font);
					if (horizontal)
					{
						g.DrawLine(grid, p, r.Top, p, r.Bottom);
						g.DrawString(label, font, text, p - size.Width / 2, r.Bottom + 2);
					}
					else
					{
						g.DrawLine(grid, r.Left, p, r.Right, p);
						g.DrawString(label, font, text, r.Left - size.Width - 2, p - size.Height / 2);
					}
				}
			}
			using (Font font = axis.Title.Font.DrawingFont)
			using (var text = new SolidBrush(axis.Title.Font.Brush.Color))
			{
				SizeF size = g.MeasureString(axis.Title.Caption, font);
				if (horizontal)
				{
					g.DrawString(axis.Title.Caption, font, text, r.Left + (r.Width - size.Width) / 2, r.Bottom + 16);
				}
				else
				{
					GraphicsState state = g.Save();
					g.TranslateTransform(2, r.Top + (r.Height + size.Width) / 2);
					g.RotateTransform(-90);
					g.DrawString(axis.Title.Caption, font, text, 0, 0);
					g.Restore(state);
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			// Mouse input goes only to the tools. Zoom.Allow and Panning.Allow are not read, so no
			// drag zooms or scrolls the axes as it does in TeeChart when they allow it.
			foreach (Tool t in Tools.ToArray()) t.MouseDown(e);
			base.OnMouseDown(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			foreach (Tool t in Tools.ToArray()) t.MouseMove(e);
			base.OnMouseMove(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			foreach (Tool t in Tools.ToArray()) t.MouseUp(e);
			base.OnMouseUp(e);
		}
	}
}
