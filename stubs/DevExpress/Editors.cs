// Stand-in for the DevExpress XtraEditors and XtraTab control libraries, which no registry serves:
// labels, radio groups, range track bars and tab pages that the configuration tool calls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.Utils
{
	public class AppearanceOptions
	{
		public bool UseBackColor { get; set; }
		public bool UseBorderColor { get; set; }
		public bool UseFont { get; set; }
		public bool UseForeColor { get; set; }
		public bool UseTextOptions { get; set; }
	}

	public class AppearanceObject
	{
		public Color BackColor { get; set; }
		public Color BackColor2 { get; set; }
		public Color BorderColor { get; set; }
		public Color ForeColor { get; set; }
		public Font Font { get; set; }
		public AppearanceOptions Options { get; } = new AppearanceOptions();
	}
}

namespace DevExpress.XtraEditors.Controls
{
	public enum BorderStyles { Default, NoBorder }

	public class RadioGroupItem
	{
		public RadioGroupItem(object value, string description) { Value = value; Description = description; }
		public object Value { get; set; }
		public string Description { get; set; }
	}
}

namespace DevExpress.XtraEditors.Repository
{
	/// <summary>A range of track bar positions.</summary>
	public struct TrackBarRange
	{
		public TrackBarRange(int minimum, int maximum) { Minimum = minimum; Maximum = maximum; }
		public int Minimum { get; set; }
		public int Maximum { get; set; }
	}

	public class RepositoryItem : ISupportInitialize
	{
		public AppearanceObject Appearance { get; } = new AppearanceObject();
		public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
		public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
		public BorderStyles BorderStyle { get; set; }
		public void BeginInit() { }
		public void EndInit() { }
	}

	public class RadioGroupItemCollection : List<RadioGroupItem>
	{
	}

	public class RepositoryItemRadioGroup : RepositoryItem
	{
		public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
	}

	public class RepositoryItemRangeTrackBar : RepositoryItem
	{
		public int Minimum { get; set; }
		public int Maximum { get; set; } = 10;
		public bool UseParentBackground { get; set; }
	}
}

namespace DevExpress.XtraEditors
{
	public class LabelControl : Label
	{
		public LabelControl() { AutoSize = true; }
		/// <summary>
		/// The appearance is only stored and never read here, so its ForeColor, BackColor and Font
		/// leave the label unchanged in this stub, whereas DevExpress paints the label with them.
		/// </summary>
		public AppearanceObject Appearance { get; } = new AppearanceObject();
	}

	/// <summary>
	/// Radio items painted in a grid of rows about 22 pixels high; a click or an arrow key selects
	/// one. EditValue is the selected item's value.
	/// </summary>
	public class RadioGroup : Control
	{
		private const int ROW_HEIGHT = 22;
		private int _selectedIndex = -1;

		public RadioGroup()
		{
			SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			DoubleBuffered = true;
			BackColor = Color.Transparent;
		}

		public RepositoryItemRadioGroup Properties { get; } = new RepositoryItemRadioGroup();
		public bool AutoSizeInLayoutControl { get; set; }
		public event EventHandler SelectedIndexChanged;

		public int SelectedIndex
		{
			get { return _selectedIndex; }
			set
			{
				if (value == _selectedIndex) return;
				_selectedIndex = value;
				Invalidate();
				SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
			}
		}

		public object EditValue
		{
			get { return _selectedIndex < 0 ? null : Properties.Items[_selectedIndex].Value; }
			set { SelectedIndex = Properties.Items.FindIndex(i => Equals(i.Value, value)); }
		}

		private Rectangle Cell(int index)
		{
			int count = Math.Max(1, Properties.Items.Count);
			int rows = Math.Max(1, Math.Min(count, Height / ROW_HEIGHT));
			int columns = (count + rows - 1) / rows;
			int width = Width / columns, height = Height / rows;
			return new Rectangle(index / rows * width, index % rows * height, width, height);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			// Only the font is taken from Properties.Appearance, and its colours are ignored in
			// this stub, whereas DevExpress also applies the appearance colours to the editor.
			Font font = Properties.Appearance.Font ?? Font;
			for (int i = 0; i < Properties.Items.Count; i++)
			{
				Rectangle cell = Cell(i);
				int size = 13, top = cell.Top + (cell.Height - size) / 2;
				ControlPaint.DrawRadioButton(e.Graphics, cell.Left + 2, top, size, size, i == _selectedIndex ? ButtonState.Checked : ButtonState.Normal);
				using (Brush brush = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText))
				{
					e.Graphics.DrawString(Properties.Items[i].Description, font, brush, cell.Left + size + 5, cell.Top + (cell.Height - font.Height) / 2);
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			Focus();
			for (int i = 0; i < Properties.Items.Count; i++)
			{
				if (Cell(i).Contains(e.Location)) SelectedIndex = i;
			}
		}

		protected override bool IsInputKey(Keys keyData)
		{
			return keyData == Keys.Up || keyData == Keys.Down || base.IsInputKey(keyData);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.KeyCode == Keys.Down && _selectedIndex < Properties.Items.Count - 1) SelectedIndex = _selectedIndex + 1;
			if (e.KeyCode == Keys.Up && _selectedIndex > 0) SelectedIndex = _selectedIndex - 1;
		}
	}

	/// <summary>A track with two thumbs; dragging either changes Value.</summary>
	public class RangeTrackBarControl : Control, ISupportInitialize
	{
		private TrackBarRange _value;
		private int _dragging = -1;

		public RangeTrackBarControl() { DoubleBuffered = true; }

		public RepositoryItemRangeTrackBar Properties { get; } = new RepositoryItemRangeTrackBar();
		public event EventHandler EditValueChanged;

		public TrackBarRange Value
		{
			get { return _value; }
			set
			{
				_value = value;
				Invalidate();
				EditValueChanged?.Invoke(this, EventArgs.Empty);
			}
		}

		public object EditValue { get { return _value; } set { Value = (TrackBarRange)value; } }

		public void BeginInit() { }
		public void EndInit() { }

		private int Span { get { return Math.Max(1, Properties.Maximum - Properties.Minimum); } }

		private int PositionOf(int value) { return 8 + (Width - 16) * (value - Properties.Minimum) / Span; }

		private int ValueAt(int x)
		{
			int v = Properties.Minimum + (int)Math.Round((x - 8) * (double)Span / Math.Max(1, Width - 16));
			return Math.Max(Properties.Minimum, Math.Min(Properties.Maximum, v));
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			int y = Height / 2;
			e.Graphics.FillRectangle(Brushes.Gray, 8, y - 2, Width - 16, 4);
			int min = PositionOf(_value.Minimum), max = PositionOf(_value.Maximum);
			e.Graphics.FillRectangle(Enabled ? Brushes.SteelBlue : Brushes.DarkGray, min, y - 2, max - min, 4);
			foreach (int x in new[] { min, max })
			{
				e.Graphics.FillRectangle(Enabled ? Brushes.White : Brushes.LightGray, x - 4, y - 8, 8, 16);
				e.Graphics.DrawRectangle(Pens.Black, x - 4, y - 8, 8, 16);
			}
			base.OnPaint(e);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			_dragging = Math.Abs(e.X - PositionOf(_value.Minimum)) <= Math.Abs(e.X - PositionOf(_value.Maximum)) ? 0 : 1;
			if (_dragging == 0 && _value.Minimum == _value.Maximum && e.X > PositionOf(_value.Maximum)) _dragging = 1;
			OnMouseMove(e);
			base.OnMouseDown(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (_dragging >= 0 && e.Button == MouseButtons.Left)
			{
				int v = ValueAt(e.X);
				TrackBarRange range = _dragging == 0 ? new TrackBarRange(Math.Min(v, _value.Maximum), _value.Maximum) : new TrackBarRange(_value.Minimum, Math.Max(v, _value.Minimum));
				if (range.Minimum != _value.Minimum || range.Maximum != _value.Maximum) Value = range;
			}
			base.OnMouseMove(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			_dragging = -1;
			base.OnMouseUp(e);
		}
	}
}

namespace DevExpress.XtraTab
{
	public class TabPageChangedEventArgs : EventArgs
	{
		public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
		public XtraTabPage PrevPage { get; }
		public XtraTabPage Page { get; }
	}

	public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

	public class XtraTabPageAppearance { public AppearanceObject PageClient { get; } = new AppearanceObject(); }

	public class XtraTabPage : TabPage
	{
		public XtraTabPageAppearance Appearance { get; } = new XtraTabPageAppearance();
		/// <summary>
		/// This is only stored in this stub, so false still leaves the page and its tab shown,
		/// whereas DevExpress hides the page's tab header.
		/// </summary>
		public bool PageVisible { get; set; } = true;
	}

	public class XtraTabControl : TabControl, ISupportInitialize
	{
		private XtraTabPage _previous;

		public AppearanceObject Appearance { get; } = new AppearanceObject();
		public event TabPageChangedEventHandler SelectedPageChanged;

		public XtraTabPage SelectedTabPage { get { return (XtraTabPage)SelectedTab; } set { SelectedTab = value; } }

		public int SelectedTabPageIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }

		public void BeginInit() { }
		public void EndInit() { }

		protected override void OnSelectedIndexChanged(EventArgs e)
		{
			base.OnSelectedIndexChanged(e);
			var page = SelectedTabPage;
			SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(_previous, page));
			_previous = page;
		}
	}
}
