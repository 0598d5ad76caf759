/*
 * A WinForms control used as a message window that turns WM_DEVICECHANGE arrival and
 * removal-complete notices into HIDDeviceChanged(true or false). The constructor forces handle
 * creation so Start can register USB notifications for that window. Start then blocks in a message
 * loop on the calling thread.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Diagnostics;

namespace GALRILOR.USB
{
	/// <summary>
	/// True means arrival, false means removal complete; U1 marshals the flag as one byte.
	/// </summary>
	internal delegate void HIDDeviceChangedEventHandler([MarshalAs(UnmanagedType.U1)]bool isArrival);

	internal class HIDMonitor : Control
	{
        private const int WM_DEVICECHANGE = 0x0219;

        private const int DBT_DEVICEARRIVAL = 0x8000;

        private const int DBT_DEVICEREMOVECOMPLETE = 0x8004;

        public event HIDDeviceChangedEventHandler HIDDeviceChanged;
        
        private unsafe void* _notifyHandle;

		public unsafe HIDMonitor()
		{
			// Null means "not registered"; Stop relies on this.
			this._notifyHandle = null;
			bool created = false;
			try
			{
				base.CreateControl();
				created = true;
			}
			finally
			{
				// If CreateControl throws, the partly built control is disposed before the
				// exception propagates.
				if (!created)
				{
					base.Dispose(true);
				}
			}
		}

		public unsafe void Start()
		{
			// A null result leaves the handle null, so Stop skips unregistering.
			this._notifyHandle = HIDOperation.RegisterUSBNotification((HWND__*) base.Handle.ToPointer());
			if (this._notifyHandle == null)
			{
				Debug.WriteLine("Cannot register usb notification");
			}
			Application.Run();
		}

		public unsafe void Stop()
		{
			if (this._notifyHandle != null && !HIDOperation.unregisterUSBNotification(this._notifyHandle))
			{
				Debug.WriteLine("Cannot unregister usb notification");
			}
		}

        protected override void WndProc(ref Message m)
		{
			if (m.Msg == WM_DEVICECHANGE)
			{
				if (m.WParam.ToInt32() == DBT_DEVICEARRIVAL)
				{
					Debug.WriteLine("A device has been attached.");
					HIDDeviceChangedEventHandler hidDeviceChanged = this.HIDDeviceChanged;
					if (hidDeviceChanged != null)
					{
						hidDeviceChanged(true);
					}
				}
				else if (m.WParam.ToInt32() == DBT_DEVICEREMOVECOMPLETE)
				{
					Debug.WriteLine("A device has been removed.");
					HIDDeviceChangedEventHandler hidDeviceChanged = this.HIDDeviceChanged;
					if (hidDeviceChanged != null)
					{
						hidDeviceChanged(false);
					}
				}
			}
			// Every message, device changes included, still reaches the default handling.
			base.WndProc(ref m);
		}
	}
}
