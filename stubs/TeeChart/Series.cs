// Stand-in for Steema TeeChart's series: lines and points that hold their X and Y values and
// convert between values and screen positions through the chart's axes.
using System;
using System.Collections.Generic;
using System.Drawing;
using Steema.TeeChart.Drawing;

namespace Steema.TeeChart.Styles
{
	public enum PointerStyles { Rectangle, Circle, DiagCross, LeftTriangle, RightTriangle }
	public enum ArrowHeadStyles { None }
	public enum MarksStyles { XY }
	public enum ValueListOrder { None, Ascending }

	public class ValueList
	{
		private readonly List<double> _values = new List<double>();
		private readonly Series _series;
		internal ValueList(Series series) { _series = series; }

		public string DataMember { get; set; }
		public ValueListOrder Order { get; set; }
		public int Count { get { return _values.Count; } }

		public double this[int index]
		{
			get { return _values[index]; }
			set { _values[index] = value; _series.Invalidate(); }
		}

		internal void Insert(int index, double value) { _values.Insert(index, value); }
		internal void RemoveAt(int index) { _values.RemoveAt(index); }
		internal void Clear() { _values.Clear(); }
	}

	/// <summary>One point of a series; setting Y moves the point.</summary>
	public class SeriesXYPoint
	{
		private readonly Series _series;
		private readonly int _index;
		internal SeriesXYPoint(Series series, int index) { _series = series; _index = index; }
		public double X { get { return _series.XValues[_index]; } }
		public double Y { get { return _series.YValues[_index]; } set { _series.YValues[_index] = value; } }
	}

	public class SeriesPointer
	{
		public ChartBrush Brush { get; } = new ChartBrush();
		public ChartPen Pen { get; } = new ChartPen();
		public bool Dark3D { get; set; }
		public bool Draw3D { get; set; }
		public int HorizSize { get; set; } = 4;
		public int VertSize { get; set; } = 4;
		public PointerStyles Style { get; set; }
		public bool Visible { get; set; } = true;
	}

	public class MarksCallout
	{
		public ArrowHeadStyles ArrowHead { get; set; }
		public int ArrowHeadSize { get; set; }
		public ChartBrush Brush { get; } = new ChartBrush();
		public int Distance { get; set; }
		public bool Draw3D { get; set; }
		public int Length { get; set; }
		public PointerStyles Style { get; set; }
	}

	public class MarksSymbol { public Shadow Shadow { get; } = new Shadow(); }

	public class SeriesMarks
	{
		public int ArrowLength { get; set; }
		public MarksCallout Callout { get; } = new MarksCallout();
		public Shadow Shadow { get; } = new Shadow();
		public MarksSymbol Symbol { get; } = new MarksSymbol();
	}

	public abstract class Series
	{
		private bool _visible = true;

		protected Series()
		{
			XValues = new ValueList(this);
			YValues = new ValueList(this);
		}

		public TChart Chart { get; internal set; }
		public ValueList XValues { get; }
		public ValueList YValues { get; }
		public string Title { get; set; }
		public bool Visible { get { return _visible; } set { _visible = value; Invalidate(); } }
		public ChartBrush Brush { get; } = new ChartBrush();
		public ChartPen LinePen { get; } = new ChartPen();
		public SeriesMarks Marks { get; } = new SeriesMarks();
		public SeriesPointer Pointer { get; } = new SeriesPointer();
		/// <summary>
		/// Depth is held but not drawn, since this stub paints everything flat; TeeChart uses it as
		/// the series' thickness when the chart is shown in 3D.
		/// </summary>
		public int Depth { get; set; }
		public int Count { get { return XValues.Count; } }
		public SeriesXYPoint this[int index] { get { return new SeriesXYPoint(this, index); } }
		public Axis GetVertAxis { get { return Chart.Axes.Left; } }
		public Axis GetHorizAxis { get { return Chart.Axes.Bottom; } }

		/// <summary>Adds a point, in X order where XValues.Order is Ascending.</summary>
		public int Add(double x, double y)
		{
			int index = Count;
			if (XValues.Order == ValueListOrder.Ascending)
			{
				while (index > 0 && XValues[index - 1] > x) index--;
			}
			XValues.Insert(index, x);
			YValues.Insert(index, y);
			Invalidate();
			return index;
		}

		public void Add(Array xValues, Array yValues)
		{
			for (int i = 0; i < xValues.Length; i++)
			{
				Add(Convert.ToDouble(xValues.GetValue(i)), Convert.ToDouble(yValues.GetValue(i)));
			}
		}

		public void Clear() { XValues.Clear(); YValues.Clear(); Invalidate(); }

		public void Delete(int index) { XValues.RemoveAt(index); YValues.RemoveAt(index); Invalidate(); }

		public int CalcXPos(int index) { return GetHorizAxis.CalcPosValue(XValues[index]); }
		public int CalcYPos(int index) { return GetVertAxis.CalcPosValue(YValues[index]); }
		public double XScreenToValue(int x) { return GetHorizAxis.CalcPosPoint(x); }
		public double YScreenToValue(int y) { return GetVertAxis.CalcPosPoint(y); }

		internal void Invalidate() { Chart?.Invalidate(); }

		internal virtual void Draw(Graphics g)
		{
			if (!Pointer.Visible) return;
			using (var brush = new SolidBrush(Pointer.Brush.Color))
			using (var pen = new Pen(Pointer.Pen.Color, Pointer.Pen.Width))
			{
				for (int i = 0; i < Count; i++)
				{
					DrawPointer(g, brush, pen, CalcXPos(i), CalcYPos(i));
				}
			}
		}

		private void DrawPointer(Graphics g, Brush brush, Pen pen, int x, int y)
		{
			int w = Pointer.HorizSize, h = Pointer.VertSize;
			var box = new Rectangle(x - w, y - h, 2 * w, 2 * h);
			// Only DiagCross uses the pen here, so the filled styles get no outline, unlike
			// TeeChart, which draws the pointer's Pen around them while that pen is visible.
			switch (Pointer.Style)
			{
				case PointerStyles.Circle:
					g.FillEllipse(brush, box);
					break;
				case PointerStyles.DiagCross:
					g.DrawLine(pen, box.Left, box.Top, box.Right, box.Bottom);
					g.DrawLine(pen, box.Left, box.Bottom, box.Right, box.Top);
					break;
				case PointerStyles.LeftTriangle:
					g.FillPolygon(brush, new[] { new Point(box.Left, y), new Point(box.Right, box.Top), new Point(box.Right, box.Bottom) });
					break;
				case PointerStyles.RightTriangle:
					g.FillPolygon(brush, new[] { new Point(box.Right, y), new Point(box.Left, box.Top), new Point(box.Left, box.Bottom) });
					break;
				default:
					g.FillRectangle(brush, box);
					break;
			}
		}
	}

	public class Points : Series
	{
	}

	public class Line : Series
	{
		internal override void Draw(Graphics g)
		{
			using (var pen = new Pen(Brush.Color, 2))
			{
				for (int i = 1; i < Count; i++)
				{
					g.DrawLine(pen, CalcXPos(i - 1), CalcYPos(i - 1), CalcXPos(i), CalcYPos(i));
				}
			}
			base.Draw(g);
		}
	}
}
