// Stand-in for the DevExpress XtraGauges control library, which no registry serves: circular
// gauges that paint their background image, coloured ranges and needles.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGauges.Base;
using DevExpress.XtraGauges.Core.Base;
using DevExpress.XtraGauges.Core.Drawing;
using DevExpress.XtraGauges.Core.Model;
using DevExpress.XtraGauges.Win.Gauges.Circular;

namespace DevExpress.XtraGauges.Base
{
	public interface IGauge
	{
		string Name { get; set; }
	}
}

namespace DevExpress.XtraGauges.Core.Base
{
	public struct PointF2D
	{
		public PointF2D(float x, float y) { X = x; Y = y; }
		public float X { get; set; }
		public float Y { get; set; }
	}

	public struct FactorF2D
	{
		public FactorF2D(float xFactor, float yFactor) { XFactor = xFactor; YFactor = yFactor; }
		public float XFactor { get; set; }
		public float YFactor { get; set; }
	}
}

namespace DevExpress.XtraGauges.Core.Drawing
{
	public class BaseShader
	{
		internal virtual float Opacity { get { return 1; } }
		internal virtual Color? Color { get { return null; } }
	}

	/// <summary>"Opacity[0]" hides the element it is set on.</summary>
	public class OpacityShader : BaseShader
	{
		private readonly float _opacity;
		public OpacityShader(string data)
		{
			Match m = Regex.Match(data ?? "", @"Opacity\[([-0-9.]+)\]");
			_opacity = m.Success ? float.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture) : 1;
		}
		internal override float Opacity { get { return _opacity; } }
	}

	/// <summary>"Colors[Style1:Red;Style2:White]" paints the element in the first colour.</summary>
	public class StyleShader : BaseShader
	{
		private readonly Color? _color;
		public StyleShader(string data)
		{
			Match m = Regex.Match(data ?? "", @"Style1:(\w+)");
			if (m.Success) _color = System.Drawing.Color.FromName(m.Groups[1].Value);
		}
		internal override Color? Color { get { return _color; } }
	}

	public class BrushObject
	{
		public Color Color { get; protected set; }
	}

	public class SolidBrushObject : BrushObject
	{
		public SolidBrushObject(Color color) { Color = color; }
		public SolidBrushObject(string data) { Color = System.Drawing.Color.FromName((data ?? "").Replace("Color:", "").Replace("Grey", "Gray")); }
	}

	public class TextAppearance { public Font Font { get; set; } public BrushObject TextBrush { get; set; } }

	public class RangeAppearance { public BrushObject ContentBrush { get; set; } }
}

namespace DevExpress.XtraGauges.Core.Model
{
	public enum BackgroundLayerShapeType { CircularFull1 }
	public enum LabelOrientation { BottomInside, LeftToRight }
	public enum NeedleShapeType { CircularFull_Default }
	public enum TickmarkShapeType { FanShape_4, RoundedRectangle_4 }

	public interface IRange
	{
		string Name { get; set; }
		float StartValue { get; set; }
		float EndValue { get; set; }
	}

	/// <summary>A coloured band of an arc scale, from StartValue to EndValue.</summary>
	public class ArcScaleRange : IRange
	{
		public string Name { get; set; }
		public float StartValue { get; set; }
		public float EndValue { get; set; }
		public RangeAppearance AppearanceRange { get; } = new RangeAppearance();
	}

	public class Tickmark
	{
		public string FormatString { get; set; } = "{0}";
		public float ShapeOffset { get; set; }
		public FactorF2D ShapeScale { get; set; }
		public TickmarkShapeType ShapeType { get; set; }
		public float TextOffset { get; set; }
		public LabelOrientation TextOrientation { get; set; }
	}
}

namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
	public class GaugeComponent : ISupportInitialize
	{
		public string Name { get; set; }
		public int ZOrder { get; set; }
		public BaseShader Shader { get; set; } = new BaseShader();
		public void BeginInit() { }
		public void EndInit() { }
	}

	public class ComponentCollection<T> : List<T>
	{
		private readonly Action<T> _added;
		internal ComponentCollection(Action<T> added) { _added = added; }

		/// <summary>Adds the items not already held.</summary>
		public new void AddRange(IEnumerable<T> items)
		{
			foreach (T item in items)
			{
				if (Contains(item)) continue;
				Add(item);
				_added?.Invoke(item);
			}
		}
	}

	public class ArcScaleComponent : GaugeComponent
	{
		private float _value;
		private int _updating;

		public ArcScaleComponent() { Ranges = new ComponentCollection<IRange>(r => Invalidate()); }

		internal CircularGauge Gauge { get; set; }
		public TextAppearance AppearanceTickmarkText { get; } = new TextAppearance();
		public PointF2D Center { get; set; } = new PointF2D(125, 125);
		public float StartAngle { get; set; } = -240;
		public float EndAngle { get; set; } = 60;
		public float MinValue { get; set; }
		public float MaxValue { get; set; } = 100;
		public float RadiusX { get; set; } = 100;
		public float RadiusY { get; set; } = 100;
		public int MajorTickCount { get; set; } = 11;
		public int MinorTickCount { get; set; }
		public Tickmark MajorTickmark { get; } = new Tickmark();
		public Tickmark MinorTickmark { get; } = new Tickmark();
		public ComponentCollection<IRange> Ranges { get; }
		public float Value { get { return _value; } set { _value = value; Invalidate(); } }

		public void BeginUpdate() { _updating++; }
		public void EndUpdate() { _updating--; Invalidate(); }

		/// <summary>The angle, in degrees clockwise from three o'clock, of a value on the scale.</summary>
		public float AngleOf(float value)
		{
			float span = MaxValue - MinValue;
			float f = span == 0 ? 0 : (value - MinValue) / span;
			return StartAngle + f * (EndAngle - StartAngle);
		}

		private void Invalidate()
		{
			if (_updating == 0) Gauge?.Control?.Invalidate();
		}
	}

	public class ArcScaleBackgroundLayerComponent : GaugeComponent
	{
		public ArcScaleComponent ArcScale { get; set; }
		public BackgroundLayerShapeType ShapeType { get; set; }
		public SizeF Size { get; set; }
	}

	public class ArcScaleNeedleComponent : GaugeComponent
	{
		public ArcScaleComponent ArcScale { get; set; }
		public NeedleShapeType ShapeType { get; set; }
		public float StartOffset { get; set; }
	}

	public class ArcScaleRangeBarComponent : GaugeComponent
	{
		public ArcScaleComponent ArcScale { get; set; }
		public RangeAppearance AppearanceRangeBar { get; } = new RangeAppearance();
	}

	public class CircularGauge : IGauge, ISupportInitialize
	{
		public CircularGauge()
		{
			Scales = new ComponentCollection<ArcScaleComponent>(s => s.Gauge = this);
			Needles = new ComponentCollection<ArcScaleNeedleComponent>(null);
			BackgroundLayers = new ComponentCollection<ArcScaleBackgroundLayerComponent>(null);
		}

		internal Control Control { get; set; }
		public string Name { get; set; }
		public Rectangle Bounds { get; set; }
		public ComponentCollection<ArcScaleComponent> Scales { get; }
		public ComponentCollection<ArcScaleNeedleComponent> Needles { get; }
		/// <summary>
		/// Background layers are collected, but Draw never paints them, so their shape and Size
		/// have no effect in this stub, whereas DevExpress draws the layer's shape behind the
		/// scale.
		/// </summary>
		public ComponentCollection<ArcScaleBackgroundLayerComponent> BackgroundLayers { get; }
		public void BeginInit() { }
		public void EndInit() { }

		/// <summary>Paints the visible scales' ranges and tick labels, then the needles, in a 250 by 250 model.</summary>
		internal void Draw(Graphics g, Rectangle area)
		{
			float s = Math.Min(area.Width, area.Height) / 250f;
			var state = g.Save();
			g.TranslateTransform(area.Left + (area.Width - 250 * s) / 2, area.Top + (area.Height - 250 * s) / 2);
			g.ScaleTransform(s, s);
			foreach (ArcScaleComponent scale in Scales)
			{
				// Only an opacity of zero or less hides a scale, and any other value paints it
				// fully opaque in this stub, whereas DevExpress draws partial opacity as
				// translucent.
				if (scale.Shader.Opacity <= 0) continue;
				var box = new RectangleF(scale.Center.X - scale.RadiusX, scale.Center.Y - scale.RadiusY, 2 * scale.RadiusX, 2 * scale.RadiusY);
				g.DrawArc(Pens.Gray, box, scale.StartAngle, scale.EndAngle - scale.StartAngle);
				foreach (IRange range in scale.Ranges)
				{
					Color color = (range as ArcScaleRange)?.AppearanceRange.ContentBrush?.Color ?? Color.Transparent;
					if (color.A == 0) continue;
					using (var pen = new Pen(color, 14))
					{
						float start = scale.AngleOf(range.StartValue);
						g.DrawArc(pen, box, start, scale.AngleOf(range.EndValue) - start);
					}
				}
				using (var font = new Font(FontFamily.GenericSansSerif, 9))
				{
					// Only the major tick labels are drawn. Tick shapes, minor ticks and the
					// tickmarks' offsets, scale and orientation are ignored in this stub, whereas
					// DevExpress draws the tickmark shapes.
					for (int i = 0; i < scale.MajorTickCount && scale.MajorTickCount > 1; i++)
					{
						float value = scale.MinValue + i * (scale.MaxValue - scale.MinValue) / (scale.MajorTickCount - 1);
						double a = scale.AngleOf(value) * Math.PI / 180;
						string text = string.Format(scale.MajorTickmark.FormatString, value);
						SizeF size = g.MeasureString(text, font);
						float r = scale.RadiusX - 24;
						g.DrawString(text, font, Brushes.DimGray, scale.Center.X + (float)Math.Cos(a) * r - size.Width / 2, scale.Center.Y + (float)Math.Sin(a) * r - size.Height / 2);
					}
				}
			}
			foreach (ArcScaleNeedleComponent needle in Needles)
			{
				ArcScaleComponent scale = needle.ArcScale;
				if (scale == null || needle.Shader.Opacity <= 0) continue;
				double a = scale.AngleOf(Math.Max(scale.MinValue, Math.Min(scale.MaxValue, scale.Value))) * Math.PI / 180;
				using (var pen = new Pen(needle.Shader.Color ?? Color.Red, 4))
				{
					// The needle is a plain line in this stub whatever ShapeType and StartOffset
					// hold, whereas DevExpress draws the chosen needle shape.
					g.DrawLine(pen, scale.Center.X, scale.Center.Y, scale.Center.X + (float)Math.Cos(a) * scale.RadiusX * 0.9f, scale.Center.Y + (float)Math.Sin(a) * scale.RadiusY * 0.9f);
				}
			}
			g.Restore(state);
		}
	}
}

namespace DevExpress.XtraGauges.Win
{
	/// <summary>Paints its background image, then each of its gauges.</summary>
	public class GaugeControl : Control
	{
		public GaugeControl()
		{
			SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer, true);
			Gauges = new ComponentCollection<IGauge>(g => ((CircularGauge)g).Control = this);
		}

		public bool AutoLayout { get; set; } = true;
		public BorderStyles BorderStyle { get; set; }
		public ComponentCollection<IGauge> Gauges { get; }

		protected override void OnPaint(PaintEventArgs e)
		{
			foreach (CircularGauge gauge in Gauges)
			{
				gauge.Draw(e.Graphics, AutoLayout ? ClientRectangle : gauge.Bounds);
			}
			base.OnPaint(e);
		}
	}
}
