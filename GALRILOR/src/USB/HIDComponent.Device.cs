using GALRILOR.Common;
using System;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace GALRILOR.USB
{
	public partial class HIDComponent
	{
		public unsafe HIDComponent(ushort vid, ushort pid)
		{
			this._vid = vid;
			this._pid = pid;
			this._pHIDDevice = (HIDDevice*)Marshal.AllocHGlobal(sizeof(HIDDevice));
			*this._pHIDDevice = new HIDDevice();
			this._gch = GCHandle.Alloc(new HIDCallbackDelegate(this.HandleReport));
			this._pHIDDevice->ReadCallback = GCHandle.ToIntPtr(this._gch);
			// WM_DEVICECHANGE is Windows' own. Elsewhere a second message loop only breaks the UI
			// thread's (Mono's X11 driver reads the UI thread's windows from it), and the reader
			// notices a device that goes away.
			if (Environment.OSVersion.Platform == PlatformID.Win32NT)
			{
				this._hidMonitorThread = new Thread(this.HIDMonitorThreadEntrance);
				this._hidMonitorThread.IsBackground = true;
				this._hidMonitorThread.Name = "HID monitor";
				this._hidMonitorThread.Start();
			}
		}

		/// <summary>
		/// Sends one packet as an output report.
		/// </summary>
		public unsafe void Write(byte[] data)
		{
			if (this._pHIDDevice->IsConnected == 0)
			{
				throw new DeviceNotConnectedException("The device is not connected.");
			}
			HIDOperation.Write(this._pHIDDevice, data);
		}

		/// <summary>
		/// Called by the reader for each input report; a null report means the link has ended.
		/// </summary>
		private unsafe void HandleReport(byte* data)
		{
			if (data == null)
			{
				this.Disconnect();
				return;
			}
			if (!this.UseManagedDataReadEvent)
			{
				this.OnNativeDataRead(data);
				return;
			}
			byte[] packet = new byte[this.InputReportLengthInBytes - 1];
			Marshal.Copy((IntPtr)data, packet, 0, packet.Length);
			this.OnDataRead(packet);
		}

		protected unsafe void FreeResources()
		{
			if (this._pHIDDevice == null)
			{
				return;
			}
			this.Disconnect();
			HIDMonitor monitor = this._hidMonitor;
			if (monitor != null && monitor.IsHandleCreated)
			{
				monitor.BeginInvoke(new MethodInvoker(() =>
				{
					monitor.Stop();
					Application.ExitThread();
				}));
				this._hidMonitorThread.Join(THREAD_SHUTDOWN_TIMEOUT);
			}
			if (this._gch.IsAllocated)
			{
				this._gch.Free();
			}
			Marshal.FreeHGlobal((IntPtr)this._pHIDDevice);
			this._pHIDDevice = null;
		}
	}
}
