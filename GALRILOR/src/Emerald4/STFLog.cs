using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace GALRILOR.Emerald4
{
	public enum STFLoggingRates
	{
		Hz20 = 20
	}

	public enum STFMinMaxMode
	{
		AutoMinAutoMax
	}

	public enum STFMarkType
	{
		LoggingPaused
	}

	/// <summary>
	/// A point in time, in milliseconds from the start of the log, where something happened.
	/// </summary>
	public class STFMark
	{
		public STFMarkType Type { get; private set; }

		public uint Milliseconds { get; private set; }

		public STFMark(STFMarkType type, uint milliseconds)
		{
			Type = type;
			Milliseconds = milliseconds;
		}
	}

	/// <summary>
	/// One logged channel: its name, sample rate, units, display range and values.
	/// </summary>
	public class STFChannel
	{
		public string Name { get; private set; }

		public STFLoggingRates Rate { get; private set; }

		public string Units { get; private set; }

		public string Minimum { get; private set; }

		public string Maximum { get; private set; }

		/// <summary>
		/// Each value as the invariant text of its own type, so a Single reads as it was logged.
		/// </summary>
		public string[] Values { get; private set; }

		/// <summary>
		/// In AutoMinAutoMax mode the range is taken from the data; min and max stand only for
		/// a channel with no data.
		/// </summary>
		public static STFChannel Create<T>(string name, STFLoggingRates rate, string units, T[] data, STFMinMaxMode minMaxMode, double min, double max) where T : IConvertible
		{
			CultureInfo inv = CultureInfo.InvariantCulture;
			double[] numbers = data.Select(v => v.ToDouble(inv)).ToArray();
			bool auto = minMaxMode == STFMinMaxMode.AutoMinAutoMax && numbers.Length > 0;
			return new STFChannel
			{
				Name = name,
				Rate = rate,
				Units = units,
				Values = data.Select(v => v.ToString(inv)).ToArray(),
				Minimum = auto ? data[Array.IndexOf(numbers, numbers.Min())].ToString(inv) : min.ToString(inv),
				Maximum = auto ? data[Array.IndexOf(numbers, numbers.Max())].ToString(inv) : max.ToString(inv)
			};
		}
	}

	/// <summary>
	/// A log of channels, marks and notes, written as one plain text file.
	/// </summary>
	public class STFLog
	{
		public List<STFChannel> Channels { get; private set; }

		public List<STFMark> Marks { get; private set; }

		public string Notes { get; set; }

		public STFLog()
		{
			Channels = new List<STFChannel>();
			Marks = new List<STFMark>();
			Notes = string.Empty;
		}

		public void WriteToFile(string path)
		{
			using (StreamWriter writer = new StreamWriter(path, false))
			{
				writer.WriteLine("STF");
				writer.WriteLine("[Notes]");
				writer.WriteLine(Notes);
				writer.WriteLine("[Marks]");
				foreach (STFMark mark in Marks)
				{
					writer.WriteLine("{0}\t{1}", mark.Type, mark.Milliseconds);
				}
				foreach (STFChannel channel in Channels)
				{
					writer.WriteLine("[Channel]");
					writer.WriteLine("Name\t{0}", channel.Name);
					writer.WriteLine("Rate\t{0}", (int)channel.Rate);
					writer.WriteLine("Units\t{0}", channel.Units);
					writer.WriteLine("Minimum\t{0}", channel.Minimum);
					writer.WriteLine("Maximum\t{0}", channel.Maximum);
					writer.WriteLine("Values\t{0}", string.Join("\t", channel.Values));
				}
			}
		}
	}
}
