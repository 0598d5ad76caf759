using HidSharp;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Threading;

namespace GALRILOR.USB
{
	/// <summary>
	/// Opaque window handle type, as the native headers declare HWND.
	/// </summary>
	public struct HWND__
	{
		public int unused;
	}

	/// <summary>
	/// The state of one device, kept in unmanaged memory by HIDComponent. Handle names the open
	/// stream in HIDOperation; ReadCallback is a GCHandle to the HIDCallbackDelegate that receives
	/// each input report.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct HIDDevice
	{
		public int IsConnected;
		public int Handle;
		public IntPtr ReadCallback;
	}

	/// <summary>
	/// Opens, reads and writes USB HID devices through HidSharp. When GALRILOR_HID_STANDIN holds
	/// host:port, a TCP connection to the device stand-in there takes the place of the USB device:
	/// it first sends its vendor and product id (two little-endian UInt16), then reports cross as
	/// the bytes a HID device carries, report ID 0 followed by the 64-byte packet.
	/// </summary>
	internal static unsafe class HIDOperation
	{
		private const string STANDIN_VARIABLE = "GALRILOR_HID_STANDIN";

		private const int STANDIN_REPORT_LENGTH = 65;

		private class OpenDevice
		{
			public Stream Stream;
			public int InputLength;
			public int OutputLength;
			public int FeatureLength;
		}

		private static readonly Dictionary<int, OpenDevice> _open = new Dictionary<int, OpenDevice>();

		private static int _nextHandle = 1;

		private static string StandIn
		{
			get { return Environment.GetEnvironmentVariable(STANDIN_VARIABLE); }
		}

		public static bool Find(ushort vid, ushort pid)
		{
			OpenDevice device = Open(vid, pid);
			if (device == null)
			{
				return false;
			}
			device.Stream.Dispose();
			return true;
		}

		public static bool Connect(HIDDevice* pDevice, ushort vid, ushort pid)
		{
			OpenDevice device = Open(vid, pid);
			if (device == null)
			{
				return false;
			}
			lock (_open)
			{
				pDevice->Handle = _nextHandle++;
				_open[pDevice->Handle] = device;
			}
			pDevice->IsConnected = 1;
			Thread reader = new Thread(() => ReadLoop(pDevice, device));
			reader.IsBackground = true;
			reader.Name = "HID reader";
			reader.Start();
			return true;
		}

		public static void Disconnect(HIDDevice* pDevice)
		{
			OpenDevice device;
			pDevice->IsConnected = 0;
			lock (_open)
			{
				if (!_open.TryGetValue(pDevice->Handle, out device))
				{
					return;
				}
				_open.Remove(pDevice->Handle);
			}
			device.Stream.Dispose();
		}

		/// <summary>
		/// Writes one output report: the report ID, then the packet.
		/// </summary>
		public static void Write(HIDDevice* pDevice, byte[] packet)
		{
			OpenDevice device = Get(pDevice);
			if (device == null)
			{
				throw new IOException("The device is not open.");
			}
			byte[] report = new byte[device.OutputLength];
			Buffer.BlockCopy(packet, 0, report, 1, Math.Min(packet.Length, report.Length - 1));
			lock (device)
			{
				device.Stream.Write(report, 0, report.Length);
			}
		}

		public static ushort getInputReportLength(HIDDevice* pDevice)
		{
			OpenDevice device = Get(pDevice);
			return (ushort)(device == null ? 0 : device.InputLength);
		}

		public static ushort getOutputReportLength(HIDDevice* pDevice)
		{
			OpenDevice device = Get(pDevice);
			return (ushort)(device == null ? 0 : device.OutputLength);
		}

		public static ushort getFeatureReportLength(HIDDevice* pDevice)
		{
			OpenDevice device = Get(pDevice);
			return (ushort)(device == null ? 0 : device.FeatureLength);
		}

		[StructLayout(LayoutKind.Sequential)]
		private struct DEV_BROADCAST_DEVICEINTERFACE
		{
			public int dbcc_size;
			public int dbcc_devicetype;
			public int dbcc_reserved;
			public Guid dbcc_classguid;
			public short dbcc_name;
		}

		private const int DBT_DEVTYP_DEVICEINTERFACE = 5;

		private const int DEVICE_NOTIFY_ALL_INTERFACE_CLASSES = 4;

		[DllImport("user32")]
		private static extern IntPtr RegisterDeviceNotification(IntPtr hRecipient, ref DEV_BROADCAST_DEVICEINTERFACE notificationFilter, int flags);

		[DllImport("user32")]
		private static extern bool UnregisterDeviceNotification(IntPtr handle);

		/// <summary>
		/// Registers the window for WM_DEVICECHANGE. Returns null where user32 has no
		/// RegisterDeviceNotification.
		/// </summary>
		public static void* RegisterUSBNotification(HWND__* hWnd)
		{
			DEV_BROADCAST_DEVICEINTERFACE filter = new DEV_BROADCAST_DEVICEINTERFACE();
			filter.dbcc_size = Marshal.SizeOf(filter);
			filter.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE;
			try
			{
				return RegisterDeviceNotification((IntPtr)hWnd, ref filter, DEVICE_NOTIFY_ALL_INTERFACE_CLASSES).ToPointer();
			}
			catch (Exception ex) when (ex is DllNotFoundException || ex is EntryPointNotFoundException)
			{
				return null;
			}
		}

		public static bool unregisterUSBNotification(void* handle)
		{
			try
			{
				return UnregisterDeviceNotification((IntPtr)handle);
			}
			catch (Exception ex) when (ex is DllNotFoundException || ex is EntryPointNotFoundException)
			{
				return false;
			}
		}

		private static OpenDevice Get(HIDDevice* pDevice)
		{
			OpenDevice device;
			lock (_open)
			{
				_open.TryGetValue(pDevice->Handle, out device);
			}
			return device;
		}

		private static OpenDevice Open(ushort vid, ushort pid)
		{
			try
			{
				return StandIn == null ? OpenUSB(vid, pid) : OpenStandIn(StandIn, vid, pid);
			}
			catch (Exception ex) when (ex is IOException || ex is SocketException || ex is UnauthorizedAccessException)
			{
				return null;
			}
		}

		private static OpenDevice OpenUSB(ushort vid, ushort pid)
		{
			HidDevice hid = DeviceList.Local.GetHidDeviceOrNull(vid, pid);
			HidStream stream;
			if (hid == null || !hid.TryOpen(out stream))
			{
				return null;
			}
			stream.ReadTimeout = Timeout.Infinite;
			return new OpenDevice
			{
				Stream = stream,
				InputLength = hid.GetMaxInputReportLength(),
				OutputLength = hid.GetMaxOutputReportLength(),
				FeatureLength = hid.GetMaxFeatureReportLength()
			};
		}

		private static OpenDevice OpenStandIn(string hostPort, ushort vid, ushort pid)
		{
			int colon = hostPort.LastIndexOf(':');
			TcpClient client = new TcpClient();
			try
			{
				client.Connect(hostPort.Substring(0, colon), int.Parse(hostPort.Substring(colon + 1)));
				client.NoDelay = true;
				NetworkStream stream = client.GetStream();
				byte[] ids = new byte[4];
				stream.ReadTimeout = 2000;
				ReadExactly(stream, ids);
				stream.ReadTimeout = Timeout.Infinite;
				if (BitConverter.ToUInt16(ids, 0) != vid || BitConverter.ToUInt16(ids, 2) != pid)
				{
					client.Close();
					return null;
				}
				return new OpenDevice
				{
					Stream = stream,
					InputLength = STANDIN_REPORT_LENGTH,
					OutputLength = STANDIN_REPORT_LENGTH,
					FeatureLength = 0
				};
			}
			catch
			{
				client.Close();
				throw;
			}
		}

		private static void ReadExactly(Stream stream, byte[] buffer)
		{
			int read = 0;
			while (read < buffer.Length)
			{
				int n = stream.Read(buffer, read, buffer.Length - read);
				if (n <= 0)
				{
					throw new IOException("The device closed the connection.");
				}
				read += n;
			}
		}

		/// <summary>
		/// Hands each input report, less its report ID, to the device's callback. When the link
		/// ends while the device still counts as connected, the callback gets a null pointer, so
		/// the component can disconnect as it would on a removal.
		/// </summary>
		private static void ReadLoop(HIDDevice* pDevice, OpenDevice device)
		{
			HIDCallbackDelegate callback = (HIDCallbackDelegate)GCHandle.FromIntPtr(pDevice->ReadCallback).Target;
			byte[] report = new byte[device.InputLength];
			try
			{
				while (true)
				{
					ReadExactly(device.Stream, report);
					fixed (byte* data = &report[1])
					{
						callback(data);
					}
				}
			}
			catch (Exception ex) when (ex is IOException || ex is ObjectDisposedException || ex is SocketException)
			{
				// A link that ends as the program exits is no removal to report.
				if (Get(pDevice) == device && !Environment.HasShutdownStarted)
				{
					callback(null);
				}
			}
		}
	}
}
