// Stand-in for the DevComponents DotNetBar control library, which no registry serves: the slider
// that the configuration tool calls, a track bar under a label that shows its Text.
using System;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	public enum eSliderLabelPosition { Left, Right, Top, Bottom }
}

namespace DevComponents.DotNetBar.Controls
{
	public class Slider : UserControl
	{
		private readonly Label _label = new Label { Dock = DockStyle.Top, Height = 18 };
		private readonly TrackBar _track = new TrackBar { Dock = DockStyle.Fill, TickStyle = TickStyle.None, AutoSize = false };

		public Slider()
		{
			Controls.Add(_track);
			Controls.Add(_label);
			_track.ValueChanged += (s, e) => ValueChanged?.Invoke(this, e);
		}

		public event EventHandler ValueChanged;

		public eSliderLabelPosition LabelPosition { get; set; }

		public bool TrackMarker { get; set; }

		public int Value { get { return _track.Value; } set { _track.Value = value; } }

		public int Maximum { get { return _track.Maximum; } set { _track.Maximum = value; } }

		[System.ComponentModel.Browsable(true)]
		public override string Text { get { return _label.Text; } set { _label.Text = value; } }
	}
}
