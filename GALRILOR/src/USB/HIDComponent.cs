/*
 * Wraps a native HID device record, reached through a pointer, and finds, connects and disconnects
 * it by vendor and product ID. ConnectionChanged fires only when the connected state really flips.
 * Plug events come from an HIDMonitor built on a dedicated thread. On arrival, DetectedOnUSB fires
 * if the device is not connected but present. On removal, the component disconnects itself. The
 * device pointer is dereferenced without checks, so it must be valid before any connection or
 * report-length member is used.
 */
using GALRILOR.Common;
using System;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace GALRILOR.USB
{
	public delegate void DataReadEventHandler(byte[] data);

	public unsafe delegate void NativeDataReadEventHandler(byte* data);
	
	public class ConnectionChangedEventArgs : EventArgs
	{
		private bool _isConnected;

		public bool IsConnected
		{
			get
			{
				return _isConnected;
			}
		}

		public ConnectionChangedEventArgs(bool isConnected)
		{
			_isConnected = isConnected;
		}
	}

	public partial class HIDComponent : IDisposable
	{
		public bool UseManagedDataReadEvent = true;

        public event DataReadEventHandler DataRead;

		public event NativeDataReadEventHandler NativeDataRead;

		public event EventHandler<ConnectionChangedEventArgs> ConnectionChanged;

		public event MethodInvoker DetectedOnUSB;

        private unsafe HIDDevice* _pHIDDevice;

		private Thread _hidMonitorThread;

		private HIDMonitor _hidMonitor;

        private GCHandle _gch;

        private static int THREAD_SHUTDOWN_TIMEOUT = 200;

        /// <summary>
        /// Vendor and product IDs used by Find, Connect and the arrival and removal checks.
        /// </summary>
        private ushort _vid;

        private ushort _pid;
        
		public bool Find()
		{
            return HIDOperation.Find(this._vid, this._pid);
		}

		/// <summary>
		/// Checks any vendor and product pair without needing an instance.
		/// </summary>
		public static bool Find(ushort vid, ushort pid)
		{
            return HIDOperation.Find(vid, pid);
        }

		public unsafe void Connect()
		{
			EventHandler<ConnectionChangedEventArgs> connectionChanged;
			// The connected check short-circuits first, so HIDOperation.Connect is skipped when
			// already connected. If the connect call returns false, no event is raised.
			if (this._pHIDDevice->IsConnected == 0 && HIDOperation.Connect(this._pHIDDevice, this._vid, this._pid))
			{
				ConnectionChangedEventArgs e = new ConnectionChangedEventArgs(true);
				// The native connect is expected to set the flag to 1; debug builds verify it.
				Debug.Assert(this._pHIDDevice->IsConnected == 1);
				// Copying the delegate to a local prevents an unsubscribe between the null check
				// and the call from causing a null invocation.
				connectionChanged = this.ConnectionChanged;
				if (connectionChanged != null)
				{
					connectionChanged(this, e);
				}
			}
		}

		public unsafe void Disconnect()
		{
			EventHandler<ConnectionChangedEventArgs> connectionChanged;
			// Does nothing when already disconnected, so a removal notice after a manual
			// Disconnect raises no second event.
			if (this._pHIDDevice->IsConnected != 0)
			{
				HIDOperation.Disconnect(this._pHIDDevice);
				ConnectionChangedEventArgs e = new ConnectionChangedEventArgs(false);
				Debug.Assert(this._pHIDDevice->IsConnected == 0);
				connectionChanged = this.ConnectionChanged;
				if (connectionChanged != null)
				{
					connectionChanged(this, e);
				}
			}
		}

		public unsafe bool IsConnected
		{
			get
			{
				return this._pHIDDevice->IsConnected != 0;
			}
		}

		protected void OnDetectedOnUSB()
		{
			MethodInvoker detectedOnUSB = this.DetectedOnUSB;
			if (detectedOnUSB != null)
			{
				detectedOnUSB();
			}
		}

		protected void OnConnectionChanged(ConnectionChangedEventArgs e)
		{
			EventHandler<ConnectionChangedEventArgs> connectionChanged = this.ConnectionChanged;
			if (connectionChanged != null)
			{
				connectionChanged(this, e);
			}
		}

		protected void OnDataRead(byte[] data)
		{
			DataReadEventHandler dataRead = this.DataRead;
			if (dataRead != null)
			{
				dataRead(data);
			}
		}

		protected unsafe void OnNativeDataRead(byte* data)
		{
			NativeDataReadEventHandler nativeDataRead = this.NativeDataRead;
			if (nativeDataRead != null)
			{
				nativeDataRead(data);
			}
		}

		/// <summary>
		/// Meant to run as a thread entry. The monitor's window belongs to the thread that creates
		/// it, and Start blocks in Application.Run. Device notifications, HandleHIDDeviceChange and
		/// the events it raises therefore run on this thread.
		/// </summary>
		private void HIDMonitorThreadEntrance()
		{
			this._hidMonitor = new HIDMonitor();
			this._hidMonitor.HIDDeviceChanged += new HIDDeviceChangedEventHandler(this.HandleHIDDeviceChange);
			this._hidMonitor.Start();
		}

		private unsafe void HandleHIDDeviceChange(bool isArrival)
		{
			MethodInvoker detectedOnUSB;
			// Example: on an arrival while unconnected, if some other device was plugged in,
			// isPresent is false and nothing fires. On a removal while connected, if an unrelated
			// device left, isPresent stays true and the connection is kept.
			bool wasConnected = _pHIDDevice->IsConnected != 0;
			bool isPresent = HIDOperation.Find(_vid, _pid);
			if (isArrival)
			{
				if (!wasConnected && isPresent)
				{
					Debug.WriteLine("My device has been attached.");
					detectedOnUSB = this.DetectedOnUSB;
					if (detectedOnUSB != null)
					{
						detectedOnUSB();
					}
				}
				return;
			}
			if (wasConnected && !isPresent)
			{
				Debug.WriteLine("My device has been removed.");
				this.Disconnect();
			}
		}

		/// <summary>
		/// Resources are freed only on the explicit path; with disposing false nothing is released.
		/// </summary>
		protected virtual void Dispose(bool disposing)
		{
			if (disposing)
			{
				this.FreeResources();
			}
		}

		public void Dispose()
		{
			this.Dispose(true);
			GC.SuppressFinalize(this);
		}

        public unsafe ushort InputReportLengthInBytes
        {
            get
            {
                // The report lengths come from the native record, so they need a valid device
                // pointer.
                return HIDOperation.getInputReportLength(this._pHIDDevice);
            }
        }

        public unsafe ushort OutputReportLengthInBytes
        {
            get
            {
                return HIDOperation.getOutputReportLength(this._pHIDDevice);
            }
        }

        public unsafe ushort FeatureReportLengthInBytes
        {
            get
            {
                return HIDOperation.getFeatureReportLength(this._pHIDDevice);
            }
        }
    }
}
