// Stand-in for Steema TeeChart's tools: dragging points, tips on points, nearest point markers
// and text annotations.
using System;
using System.Drawing;
using System.Windows.Forms;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;

namespace Steema.TeeChart.Tools
{
	public enum DragPointStyles { Y }
	public enum NearestPointStyles { None }
	public enum AnnotationPositions { RightTop }

	public abstract class Tool
	{
		public TChart Chart { get; internal set; }
		public bool Active { get; set; } = true;
		internal virtual void MouseDown(MouseEventArgs e) { }
		internal virtual void MouseMove(MouseEventArgs e) { }
		internal virtual void MouseUp(MouseEventArgs e) { }
		internal virtual void Draw(Graphics g) { }

		/// <summary>The index of the point of a series within a few pixels of a mouse position, or -1.</summary>
		internal static int Clicked(Series series, int x, int y)
		{
			for (int i = 0; series != null && i < series.Count; i++)
			{
				if (Math.Abs(series.CalcXPos(i) - x) <= 6 && Math.Abs(series.CalcYPos(i) - y) <= 6) return i;
			}
			return -1;
		}
	}

	public delegate void DragPointEventHandler(DragPoint sender, int index);

	/// <summary>While active, a left-button drag moves a point of Series up and down.</summary>
	public class DragPoint : Tool
	{
		private int _index = -1;
		public Series Series { get; set; }
		public DragPointStyles Style { get; set; }
		/// <summary>
		/// Cursor is kept but never applied to the chart; TeeChart shows it while the mouse is over
		/// a point that can be dragged.
		/// </summary>
		public Cursor Cursor { get; set; }
		public event DragPointEventHandler Drag;

		internal override void MouseDown(MouseEventArgs e)
		{
			_index = Active && e.Button == MouseButtons.Left ? Clicked(Series, e.X, e.Y) : -1;
		}

		internal override void MouseMove(MouseEventArgs e)
		{
			if (_index < 0 || e.Button != MouseButtons.Left) return;
			Series.YValues[_index] = Series.YScreenToValue(e.Y);
			Drag?.Invoke(this, _index);
		}

		internal override void MouseUp(MouseEventArgs e) { _index = -1; }
	}

	public class MarksTipGetTextEventArgs : EventArgs
	{
		public MarksTipGetTextEventArgs(string text) { Text = text; }
		public string Text { get; set; }
	}

	public delegate void MarksTipGetTextEventHandler(MarksTip sender, MarksTipGetTextEventArgs e);

	/// <summary>Shows "x y" for the point of Series under the mouse, as GetText handlers change it.</summary>
	public class MarksTip : Tool
	{
		private readonly ToolTip _tip = new ToolTip();
		private int _shown = -1;
		public Series Series { get; set; }
		public MarksStyles Style { get; set; }
		public int MouseDelay { get { return _tip.InitialDelay; } set { _tip.InitialDelay = value; } }
		public event MarksTipGetTextEventHandler GetText;

		internal override void MouseMove(MouseEventArgs e)
		{
			int index = Active && e.Button == MouseButtons.None ? Clicked(Series, e.X, e.Y) : -1;
			if (index == _shown) return;
			_shown = index;
			if (index < 0)
			{
				_tip.Hide(Chart);
				return;
			}
			var args = new MarksTipGetTextEventArgs(Series.XValues[index].ToString("0.##") + " " + Series.YValues[index].ToString("0.##"));
			GetText?.Invoke(this, args);
			_tip.Show(args.Text, Chart, e.X + 10, e.Y + 10);
		}
	}

	/// <summary>
	/// This tool draws nothing and follows no mouse. TeeChart's NearestPoint marks the point
	/// nearest the mouse, with a line to it when DrawLine is set.
	/// </summary>
	public class NearestPoint : Tool
	{
		public bool DrawLine { get; set; }
		public ChartPen Pen { get; } = new ChartPen();
		public Series Series { get; set; }
		public int Size { get; set; }
		public NearestPointStyles Style { get; set; }
	}

	/// <summary>A framed text at Left, Top in the chart.</summary>
	public class Annotation : Tool
	{
		private string _text = "";
		public string Text { get { return _text; } set { _text = value ?? ""; Chart?.Invalidate(); } }
		public int Left { get; set; }
		public int Top { get; set; }
		public int Width { get; set; }
		public int Height { get; set; }
		public AnnotationPositions Position { get; set; }
		public Cursor Cursor { get; set; }
		public TextShape Shape { get; } = new TextShape();

		internal override void Draw(Graphics g)
		{
			using (Font font = Shape.Font.DrawingFont)
			using (var back = new SolidBrush(Shape.Brush.Color))
			using (var fore = new SolidBrush(Shape.Font.Brush.Color))
			{
				SizeF size = g.MeasureString(_text, font);
				var box = new RectangleF(Left, Top, Math.Max(Width, size.Width + 8), Math.Max(Height, size.Height + 6));
				g.FillRectangle(back, box);
				g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height);
				g.DrawString(_text, font, fore, box.X + 4, box.Y + 3);
			}
		}
	}
}
