// Stand-in for the wideband air/fuel failsafe, a USB HID device (vendor 9297, product 7680), which
// this machine does not have. It listens on 127.0.0.1 at the port given on its command line; the
// configuration tool reaches it when GALRILOR_HID_STANDIN holds 127.0.0.1:<port>. On each
// connection it first sends its vendor and product id (two little-endian UInt16), then reports
// cross both ways as a HID device carries them: report ID 0, then the 64-byte packet of message
// ID, packet number (from 1), packet count and 61 data bytes. It keeps the configurations it is
// sent, simulates an engine, logs it and raises alarms from the limit lines it holds.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace WidebandFailsafeDevice
{
	internal enum MessageID : byte
	{
		PeriodicDataRequest = 0x01,
		LoggedDataRequest = 0x02,
		DeviceConfigurationDataRequest = 0x03,
		LoggedData = 0x04,
		DeviceConfigurationData = 0x05,
		GaugeConfigurationDataRequest = 0x06,
		GaugeConfigurationData = 0x07,
		ClearLogRequest = 0x08,
		AlarmTestRequest = 0x09,
		EnterBootloaderRequest = 0x0A,
		CancelDownloadRequest = 0x0B,
		ResetDeviceRequest = 0x0C,
		ResetToFactoryRequest = 0x0D,

		PeriodicDataAnswer = 0x81,
		LoggedDataAnswer = 0x82,
		DeviceConfigurationDataAnswer = 0x83,
		LoggedDataACK = 0x84,
		DeviceConfigurationDataACK = 0x85,
		GaugeConfigurationDataAnswer = 0x86,
		GaugeConfigurationDataACK = 0x87,
		ClearLogACK = 0x88,
		EnterBootloaderACK = 0x8A,
		LoggedDataUploadComplete = 0xA0
	}

	internal static class Program
	{
		private static int Main(string[] args)
		{
			int port;
			if (args.Length != 1 || !int.TryParse(args[0], out port))
			{
				Console.Error.WriteLine("usage: mono WidebandFailsafeDevice.exe <port>");
				return 2;
			}
			Console.WriteLine("Wideband failsafe stand-in (vendor 9297, product 7680, firmware 2.2): not the real device.");
			new Device().Run(port);
			return 0;
		}
	}

	internal sealed class Device
	{
		private const ushort VID = 9297;
		private const ushort PID = 7680;
		private const int PACKET_BYTES = 64;
		private const int DATA_BYTES = 61;
		private const int CONFIG_BYTES = 433;
		private const int GAUGE_BYTES = 36;
		private const int PERIODIC_BYTES = 33;
		private const int POINT_BYTES = 16;
		private const int POINTS_PER_PAGE = 16;
		private const int LOG_CAPACITY = 15104;     // the logger fill that the faceplate shows as 100 %
		private const int LOG_INTERVAL_MS = 50;     // 20 points a second
		private const int PAGE_INTERVAL_MS = 20;
		private const int ALARM_TEST_SECONDS = 5;
		private const int BOOTLOADER_SECONDS = 8;
		private const int RESET_DISABLED = 99;

		// Offsets in the device configuration (CWidebandFailsafe.sDeviceConfigurationData, Pack 1).
		private const int UPPER_LIMIT = 2, LOWER_LIMIT = 46, BREAKPOINTS = 90, UPPER_SLOPE = 266, UPPER_INTERCEPT = 306;
		private const int LOWER_SLOPE = 346, LOWER_INTERCEPT = 386, GUARD_TIME = 426, LS_INVERT = 428, RESET_TIME = 429;
		private const int PULSES_PER_REV = 430, PRESSURE_MODE = 431, AFR_MODE = 432;

		private enum Ending { None, Dropped, Bootloader }

		private readonly object _lock = new object();
		private readonly Stopwatch _clock = Stopwatch.StartNew();
		private readonly List<byte[]> _log = new List<byte[]>();
		private readonly Dictionary<byte, byte[]> _incoming = new Dictionary<byte, byte[]>();
		private byte[] _config = DefaultConfiguration();
		private byte[] _gauge = DefaultGauge();
		private Stream _stream;
		private Thread _download;
		private volatile bool _cancelDownload;

		private double _outOfLimitSince = -1;
		private double _alarmUntil = -1;
		private byte _alarmSource;
		private float _alarmPressure, _alarmAFR;
		private ushort _alarmRPM;

		public void Run(int port)
		{
			TcpListener listener = new TcpListener(IPAddress.Loopback, port);
			listener.Start();
			Console.WriteLine("Listening on 127.0.0.1:" + port + "; start the tool with GALRILOR_HID_STANDIN=127.0.0.1:" + port + ".");
			new Thread(LogLoop) { IsBackground = true }.Start();
			while (true)
			{
				Ending ending;
				using (TcpClient client = listener.AcceptTcpClient())
				{
					ending = Serve(client);
				}
				if (ending == Ending.Bootloader)
				{
					listener.Stop();
					Console.WriteLine("In the bootloader: accepting no connection for " + BOOTLOADER_SECONDS + " s.");
					Thread.Sleep(BOOTLOADER_SECONDS * 1000);
					listener.Start();
					Console.WriteLine("Out of the bootloader: listening again.");
				}
			}
		}

		private Ending Serve(TcpClient client)
		{
			// Over TCP, small writes could be held back and merged by Nagle's algorithm; NoDelay
			// sends each 65-byte report at once, as a HID device would send its report.
			client.NoDelay = true;
			_stream = client.GetStream();
			_incoming.Clear();
			Console.WriteLine("Connected.");
			Ending ending = Ending.None;
			try
			{
				// A real USB HID device gives its vendor and product id through its USB
				// descriptors, not as data. Over this socket the ids are sent as four raw bytes,
				// with no report ID in front.
				byte[] ids = new byte[4];
				BitConverter.GetBytes(VID).CopyTo(ids, 0);
				BitConverter.GetBytes(PID).CopyTo(ids, 2);
				_stream.Write(ids, 0, ids.Length);
				byte[] report = new byte[PACKET_BYTES + 1];
				while (ending == Ending.None && ReadReport(report))
				{
					byte[] packet = new byte[PACKET_BYTES];
					Buffer.BlockCopy(report, 1, packet, 0, PACKET_BYTES);
					ending = Handle(packet);
				}
			}
			catch (IOException)
			{
			}
			StopDownload();
			Console.WriteLine("Connection ended.");
			return ending;
		}

		/// <summary>
		/// HID reports arrive whole, but a TCP stream can split or join them. This loop therefore
		/// reads until all 65 bytes of one report are in, and returns false once the peer closes
		/// the connection.
		/// </summary>
		private bool ReadReport(byte[] report)
		{
			int read = 0;
			while (read < report.Length)
			{
				int n = _stream.Read(report, read, report.Length - read);
				if (n <= 0)
				{
					return false;
				}
				read += n;
			}
			return true;
		}

		private Ending Handle(byte[] packet)
		{
			MessageID id = (MessageID)packet[0];
			switch (id)
			{
				case MessageID.PeriodicDataRequest:
					byte[] periodic = Periodic();
					Send(MessageID.PeriodicDataAnswer, periodic);
					Console.WriteLine(id + ": status " + periodic[30] + ", alarm source " + periodic[31] + ", " + BitConverter.ToUInt16(periodic, 28) + " points logged");
					break;
				case MessageID.DeviceConfigurationDataRequest:
					lock (_lock) Send(MessageID.DeviceConfigurationDataAnswer, _config);
					Console.WriteLine(id + ": sent " + Describe());
					break;
				case MessageID.GaugeConfigurationDataRequest:
					lock (_lock) Send(MessageID.GaugeConfigurationDataAnswer, _gauge);
					Console.WriteLine(id + ": sent");
					break;
				case MessageID.DeviceConfigurationData:
					byte[] config = Collect(packet, CONFIG_BYTES);
					if (config == null) break;
					lock (_lock) _config = config;
					Send(MessageID.DeviceConfigurationDataACK, null);
					Console.WriteLine(id + ": stored " + Describe());
					break;
				case MessageID.GaugeConfigurationData:
					byte[] gauge = Collect(packet, GAUGE_BYTES);
					if (gauge == null) break;
					lock (_lock) _gauge = gauge;
					Send(MessageID.GaugeConfigurationDataACK, null);
					Console.WriteLine(id + ": stored, display option " + gauge[34] + ", bar graph option " + gauge[35]);
					break;
				case MessageID.LoggedData:
					if (Collect(packet, POINT_BYTES * POINTS_PER_PAGE) == null) break;
					Send(MessageID.LoggedDataACK, null);
					Console.WriteLine(id + ": acknowledged");
					break;
				case MessageID.LoggedDataRequest:
					StopDownload();
					List<byte[]> points;
					lock (_lock) points = new List<byte[]>(_log);
					_cancelDownload = false;
					_download = new Thread(() => Download(points)) { IsBackground = true };
					_download.Start();
					Console.WriteLine(id + ": sending " + points.Count + " points");
					break;
				case MessageID.CancelDownloadRequest:
					StopDownload();
					Console.WriteLine(id + ": download stopped");
					break;
				case MessageID.ClearLogRequest:
					lock (_lock) _log.Clear();
					Send(MessageID.ClearLogACK, null);
					Console.WriteLine(id + ": log emptied");
					break;
				case MessageID.AlarmTestRequest:
					double psig, lambda;
					ushort rpm;
					Sample(out psig, out lambda, out rpm);
					lock (_lock) RaiseAlarm(4, ALARM_TEST_SECONDS, psig, lambda * 14.7, rpm);
					Console.WriteLine(id + ": alarm for " + ALARM_TEST_SECONDS + " s");
					break;
				case MessageID.EnterBootloaderRequest:
					Send(MessageID.EnterBootloaderACK, null);
					Console.WriteLine(id + ": entering the bootloader");
					return Ending.Bootloader;
				case MessageID.ResetDeviceRequest:
					Console.WriteLine(id + ": resetting");
					return Ending.Dropped;
				case MessageID.ResetToFactoryRequest:
					lock (_lock)
					{
						_config = DefaultConfiguration();
						_gauge = DefaultGauge();
					}
					Console.WriteLine(id + ": factory configurations restored");
					break;
				default:
					Console.WriteLine("Message 0x" + packet[0].ToString("X2") + ": unknown, ignored");
					break;
			}
			return Ending.None;
		}

		/// <summary>
		/// Places a packet of a multi-packet write by its number; returns the message once the
		/// packet whose number equals the count arrives.
		/// </summary>
		private byte[] Collect(byte[] packet, int size)
		{
			byte[] message;
			if (!_incoming.TryGetValue(packet[0], out message))
			{
				_incoming[packet[0]] = message = new byte[size];
			}
			int start = DATA_BYTES * (packet[1] - 1);
			if (packet[1] >= 1 && start < size)
			{
				Buffer.BlockCopy(packet, 3, message, start, Math.Min(DATA_BYTES, size - start));
			}
			if (packet[1] != packet[2])
			{
				return null;
			}
			_incoming.Remove(packet[0]);
			return message;
		}

		/// <summary>
		/// Sends a message as packets of 61 data bytes; a message without data goes as one packet.
		/// </summary>
		private void Send(MessageID id, byte[] message)
		{
			message = message ?? new byte[1];
			int count = (message.Length + DATA_BYTES - 1) / DATA_BYTES;
			lock (_stream)
			{
				for (int number = 1; number <= count; number++)
				{
					byte[] report = new byte[PACKET_BYTES + 1];
					report[1] = (byte)id;
					report[2] = (byte)number;
					report[3] = (byte)count;
					int start = DATA_BYTES * (number - 1);
					Buffer.BlockCopy(message, start, report, 4, Math.Min(DATA_BYTES, message.Length - start));
					_stream.Write(report, 0, report.Length);
				}
			}
		}

		private void Download(List<byte[]> points)
		{
			try
			{
				for (int first = 0; first < points.Count; first += POINTS_PER_PAGE)
				{
					if (_cancelDownload) return;
					byte[] page = new byte[POINT_BYTES * POINTS_PER_PAGE];
					for (int i = first; i < Math.Min(first + POINTS_PER_PAGE, points.Count); i++)
					{
						points[i].CopyTo(page, POINT_BYTES * (i - first));
					}
					Send(MessageID.LoggedDataAnswer, page);
					Thread.Sleep(PAGE_INTERVAL_MS);
				}
				if (_cancelDownload) return;
				Send(MessageID.LoggedDataUploadComplete, null);
				Console.WriteLine(MessageID.LoggedDataUploadComplete + ": " + points.Count + " points sent");
			}
			catch (IOException)
			{
			}
			catch (ObjectDisposedException)
			{
			}
		}

		private void StopDownload()
		{
			_cancelDownload = true;
			if (_download != null) _download.Join();
			_download = null;
		}

		/// <summary>
		/// The engine at the device's clock: boost and vacuum swing over 20 s, the mixture richens
		/// under boost.
		/// </summary>
		private void Sample(out double psig, out double lambda, out ushort rpm)
		{
			// The readings come from this clock formula rather than from sensors, so pressure and
			// rpm repeat every 20 s. For example, at t = 5 s, psig is 3 + 13 = 16, rpm is 2500 +
			// 1500·cos 0.5 ≈ 3816, and lambda is about 1 − 0.192 + 0.016 = 0.824.
			double t = _clock.Elapsed.TotalSeconds;
			psig = 3 + 13 * Math.Sin(2 * Math.PI * t / 20);
			lambda = 1.0 - 0.012 * Math.Max(psig, 0) + 0.02 * Math.Sin(2 * Math.PI * t / 3.7);
			rpm = (ushort)(2500 + 1500 * Math.Sin(2 * Math.PI * t / 20 + 0.5));
		}

		private static float Raw(double psig)
		{
			// Positive pressure in PSIg, vacuum in inHg, as the device reports it.
			return (float)(psig > 0 ? psig : psig * 2.036);
		}

		private byte[] Periodic()
		{
			double psig, lambda;
			ushort rpm;
			Sample(out psig, out lambda, out rpm);
			byte[] data = new byte[PERIODIC_BYTES];
			lock (_lock)
			{
				UpdateAlarm(psig, lambda, rpm);
				bool alarm = _clock.Elapsed.TotalSeconds < _alarmUntil;
				Put(data, 0, Raw(psig));
				Put(data, 4, (float)(psig / 14.5037738));
				Put(data, 8, (float)(lambda * 14.7));
				Put(data, 12, (float)lambda);
				BitConverter.GetBytes(rpm).CopyTo(data, 16);
				Put(data, 18, _alarmPressure);
				Put(data, 22, _alarmAFR);
				BitConverter.GetBytes(_alarmRPM).CopyTo(data, 26);
				BitConverter.GetBytes((ushort)_log.Count).CopyTo(data, 28);
				data[30] = (byte)(alarm ? 2 : 1);
				data[31] = alarm ? _alarmSource : (byte)0;
			}
			return data;
		}

		/// <summary>
		/// Below the lower or above the upper limit line for longer than the guard time raises a
		/// low (1) or high (2) alarm that lasts the reset time; a reset time of 99 keeps it.
		/// </summary>
		private void UpdateAlarm(double psig, double lambda, ushort rpm)
		{
			double now = _clock.Elapsed.TotalSeconds;
			double pressure = Pressure(psig, _config[PRESSURE_MODE]);
			double value = _config[AFR_MODE] == 0 ? lambda * 14.7 : lambda;
			int segment = Segment(pressure);
			double lower = Get(_config, LOWER_SLOPE, segment) * pressure + Get(_config, LOWER_INTERCEPT, segment);
			double upper = Get(_config, UPPER_SLOPE, segment) * pressure + Get(_config, UPPER_INTERCEPT, segment);
			byte source = (byte)(value < lower ? 1 : value > upper ? 2 : 0);
			if (source == 0 || now < _alarmUntil)
			{
				_outOfLimitSince = -1;
				return;
			}
			if (_outOfLimitSince < 0) _outOfLimitSince = now;
			if ((now - _outOfLimitSince) * 1000 >= BitConverter.ToUInt16(_config, GUARD_TIME))
			{
				int reset = _config[RESET_TIME];
				RaiseAlarm(source, reset == RESET_DISABLED ? double.MaxValue : reset, psig, value, rpm);
			}
		}

		/// <summary>
		/// Raises the alarm for the time given, keeping the reading that raised it.
		/// </summary>
		private void RaiseAlarm(byte source, double seconds, double psig, double afr, ushort rpm)
		{
			_alarmPressure = Raw(psig);
			_alarmAFR = (float)afr;
			_alarmRPM = rpm;
			_alarmSource = source;
			_alarmUntil = _clock.Elapsed.TotalSeconds + seconds;
		}

		/// <summary>
		/// The pressure in the units of the pressure mode: PSIg and inHg, bar, vacuum inHg, vacuum bar.
		/// </summary>
		private static double Pressure(double psig, int mode)
		{
			double bar = psig / 14.5037738;
			switch (mode)
			{
				case 1: return bar;
				case 2: return Math.Min(psig * 2.036, 0);
				case 3: return Math.Min(bar, 0);
				default: return Raw(psig);
			}
		}

		private int Segment(double pressure)
		{
			int breakpoints = BREAKPOINTS + 44 * Math.Min((int)_config[PRESSURE_MODE], 3);
			int segment = 0;
			while (segment < 9 && pressure >= Get(_config, breakpoints, segment + 1)) segment++;
			return segment;
		}

		private void LogLoop()
		{
			bool first = true;
			while (true)
			{
				Thread.Sleep(LOG_INTERVAL_MS);
				double psig, lambda;
				ushort rpm;
				Sample(out psig, out lambda, out rpm);
				byte[] point = new byte[POINT_BYTES];
				Put(point, 0, (float)lambda);
				Put(point, 4, Raw(psig));
				BitConverter.GetBytes(rpm).CopyTo(point, 8);
				lock (_lock)
				{
					if (_log.Count >= LOG_CAPACITY) continue;
					bool alarm = _clock.Elapsed.TotalSeconds < _alarmUntil;
					BitConverter.GetBytes((ushort)(first ? 0x8000 : 0)).CopyTo(point, 10);
					BitConverter.GetBytes((ushort)(alarm ? _alarmSource << 13 : 0)).CopyTo(point, 12);
					point[14] = 1;  // sensor ready
					point[15] = (byte)(_config[AFR_MODE] | (_config[PRESSURE_MODE] << 2));
					_log.Add(point);
					first = false;
				}
			}
		}

		private string Describe()
		{
			lock (_lock)
			{
				return "firmware " + _config[0] + "." + _config[1] + ", guard " + BitConverter.ToUInt16(_config, GUARD_TIME) + " ms, reset " + _config[RESET_TIME] +
					" s, LS invert " + _config[LS_INVERT] + ", pulses " + _config[PULSES_PER_REV] + ", pressure mode " + _config[PRESSURE_MODE] + ", AFR mode " + _config[AFR_MODE] +
					", limits at 0 " + Get(_config, LOWER_LIMIT, 0).ToString("0.00") + " to " + Get(_config, UPPER_LIMIT, 0).ToString("0.00");
			}
		}

		private static byte[] DefaultConfiguration()
		{
			byte[] config = new byte[CONFIG_BYTES];
			config[0] = 2;
			config[1] = 2;
			double[] first = { -8, -0.6, -30, -1 };
			double[] step = { 4, 0.3, 3, 0.1 };
			for (int i = 0; i < 11; i++)
			{
				Put(config, UPPER_LIMIT + 4 * i, (float)(16 - 0.25 * i));
				Put(config, LOWER_LIMIT + 4 * i, (float)(11.5 - 0.15 * i));
				for (int set = 0; set < 4; set++)
				{
					Put(config, BREAKPOINTS + 44 * set + 4 * i, (float)(first[set] + step[set] * i));
				}
			}
			for (int i = 0; i < 10; i++)
			{
				Line(config, UPPER_LIMIT, UPPER_SLOPE, UPPER_INTERCEPT, i);
				Line(config, LOWER_LIMIT, LOWER_SLOPE, LOWER_INTERCEPT, i);
			}
			BitConverter.GetBytes((ushort)500).CopyTo(config, GUARD_TIME);
			config[LS_INVERT] = 0;
			config[RESET_TIME] = 5;
			config[PULSES_PER_REV] = 2;
			return config;
		}

		/// <summary>
		/// The slope and intercept of a limit line between breakpoints i and i + 1 of the PSIg set.
		/// </summary>
		private static void Line(byte[] config, int limits, int slopes, int intercepts, int i)
		{
			double x0 = Get(config, BREAKPOINTS, i), x1 = Get(config, BREAKPOINTS, i + 1);
			double y0 = Get(config, limits, i), y1 = Get(config, limits, i + 1);
			double slope = (y1 - y0) / (x1 - x0);
			Put(config, slopes + 4 * i, (float)slope);
			Put(config, intercepts + 4 * i, (float)(y0 - slope * x0));
		}

		/// <summary>
		/// Zones by trackbar position 1 to 24 (LED index plus one): red, orange, green, orange, red.
		/// </summary>
		private static byte[] DefaultGauge()
		{
			byte[] gauge = new byte[GAUGE_BYTES];
			gauge[1] = gauge[2] = gauge[3] = gauge[4] = 1;
			byte[] zones = { 1, 1, 1, 3, 3, 3, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 3, 3, 3, 1, 1, 1 };
			zones.CopyTo(gauge, 5 + 2);
			gauge[31] = 0;  // dimmer 12V
			gauge[32] = 1;  // flash type Mode 1
			gauge[33] = 0;  // flash speed slow
			gauge[34] = 3;  // display AFR
			gauge[35] = 0;  // bar graph InHg / PSIg
			return gauge;
		}

		private static float Get(byte[] data, int offset, int index)
		{
			return BitConverter.ToSingle(data, offset + 4 * index);
		}

		private static void Put(byte[] data, int offset, float value)
		{
			BitConverter.GetBytes(value).CopyTo(data, offset);
		}
	}
}
