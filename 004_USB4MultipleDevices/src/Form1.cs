/*
 * Lists every connected USB4 board in a list view and keeps its encoder counts and input port
 * value current. On load a WMI watcher starts, and any USB controller event whose dependent device
 * ID carries the board's vendor and product IDs triggers a full rescan on the UI thread. A rescan
 * unloads all devices, then rebuilds mDevices and the list rows in the same index order and starts
 * each device's 50 ms polling. Polling raises count and input events, which are marshalled to the
 * UI thread; the update methods use the event's device number as the row index.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Management;
using System.Globalization;
using System.Threading;
using System.Reflection;
using USB4Wrapper;

namespace USB4MultipleDevices
{
    public partial class Form1 : Form
    {
        /// <summary>
        /// Stays null if the watcher could not be created, and is set back to null on closing.
        /// </summary>
        private ManagementEventWatcher mEventWatcher = null;
        /// <summary>
        /// Holds one device per list row, in row order; ScanForDevices fills it and UnloadDevices
        /// empties it.
        /// </summary>
        private List<USB4Device> mDevices = new List<USB4Device>();

        public Form1()
        {
            InitializeComponent();
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            this.Text = ApplicationName + " " + Application.ProductVersion;
            // The listener starts before the first scan, so a board plugged in after this point
            // triggers a rescan.
            InitializePlugAndPlayListener();
            ScanForDevices();
        }

        // Get the application name as defined in the assemblyinfo
        public static string ApplicationName
        {
            get
            {
                Assembly currentAssembly = Assembly.GetEntryAssembly();

                // When the title attribute is blank, the assembly's simple name is used instead.
                string _sAppName = ((AssemblyTitleAttribute)currentAssembly.GetCustomAttributes(typeof(AssemblyTitleAttribute), false)[0]).Title;
                if (string.IsNullOrWhiteSpace(_sAppName))
                {
                    _sAppName = currentAssembly.GetName().Name;
                }
                return _sAppName;
            }
        }

        private void InitializePlugAndPlayListener()
        {
            try
            {
                ManagementScope scope = new ManagementScope(@"root\CIMV2");
                scope.Options.EnablePrivileges = true;
                Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
                // __InstanceOperationEvent covers creation, deletion and modification, and WITHIN
                // 0.5 has WMI poll every half second; the number is formatted invariantly so the
                // separator is always a dot.
                WqlEventQuery query = new WqlEventQuery(@"select * from __InstanceOperationEvent within " +
                  Convert.ToString(0.5, CultureInfo.InvariantCulture) + " where TargetInstance ISA 'Win32_USBControllerdevice'");
                mEventWatcher = new ManagementEventWatcher(scope, query);
                mEventWatcher.EventArrived += new EventArrivedEventHandler(mEventWatcher_EventArrived);
                mEventWatcher.Start();
            }
            catch (Exception ex)
            {
                // After a failure the form still scans once on load, but plugging or unplugging a
                // board later will not refresh the list.
                MessageBox.Show("Caught exception in Initialize() Registering for plug and play events: Exception Message = " + ex.Message,
                  Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

        }

        private void mEventWatcher_EventArrived(object sender, EventArrivedEventArgs e)
        {
            // Constantly fires events, so check that it is for a USB device before doing reset.
            ProcessHardwareEvent(e);
        }

        private void ProcessHardwareEvent(EventArrivedEventArgs args)
        {
            ManagementBaseObject targetInstance = (ManagementBaseObject)args.NewEvent.Properties["TargetInstance"].Value;

            if (targetInstance != null)
            {
                // Only __InstanceCreationEvent maps to "connected"; deletion and modification
                // events both give "disconnected".
                string connectionEvent = GetConnectionEvent(args.NewEvent.ClassPath.ToString());
                string strDependent = targetInstance.Properties["Dependent"].Value.ToString();

                // Events for every other USB device are ignored.
                if (strDependent.Contains("VID_09C9&PID_0044"))
                {
                    // EventArrived runs on a WMI thread, so the rescan, which touches list view
                    // controls, is posted to the UI thread.
                    if (InvokeRequired)
                    {
                        BeginInvoke((MethodInvoker)delegate ()
                        {
                            ScanForDevices();
                        });
                    }
                    else
                    {
                        ScanForDevices();
                    }
                    
                }
            }
            // The event and its target instance are disposed whether or not they matched.
            args.NewEvent.Dispose();
            if (targetInstance != null)
            {
                targetInstance.Dispose();
            }
        }

        private string GetConnectionEvent(string sEvent)
        {
            string _sConnection = "disconnected";
            if (sEvent.Contains("__InstanceCreationEvent"))
            {
                _sConnection = "connected";
            }
            return _sConnection;
        }

        /// <summary>
        /// Returns the number of devices added to the list.
        /// </summary>
        int ScanForDevices()
        {
            int nDevices = 0;
            byte inputValue = 0;
            // Without this, old rows would stay and old devices would keep their handlers
            // attached.
            UnloadDevices(); // Remove any devices that are present.

            // Get the number of USB4 devices
            USB4Device qDevice = new USB4Device(0, Identifier.Index);   // Get the first device.
            // This device object is only used to read the count and is then dropped.
            int nDeviceCount = qDevice.DeviceCount;

            for (int i = 0; i < nDeviceCount; i++)
            {
                mDevices.Add(USB4Device.GetByIndex(i));

                ListViewItem lvItem = lvDevices.Items.Add(mDevices[i].DeviceNo.ToString(), mDevices[i].Address);
                lvItem.Tag = mDevices[i];
                lvItem.SubItems.Add(mDevices[i].Address.ToString());
                // Encoder counts fill sub-items 2 upward; with the designer's four encoder columns
                // the input lands in sub-item 6, the index UpdateInput writes.
                for (short nEncoderNo = 0; nEncoderNo < USB4.MAX_ENCODERS; nEncoderNo++)
                {
                    lvItem.SubItems.Add(mDevices[i].Count(nEncoderNo).ToString());
                }
                
                // Read the input registers
                mDevices[i].m_USBInput.ReadInputPortRegister(out inputValue);
                // "x2" gives two lowercase hex digits, e.g. 10 becomes "0a".
                lvItem.SubItems.Add(inputValue.ToString("x2"));
                mDevices[i].m_USBInput.OnCountChanged += new CountAndTimeChangeEventHandler(m_USBInput_OnCountChanged);
                mDevices[i].m_USBInput.OnInputChanged += new ByteChangeEventHandler(m_USBInput_OnInputChanged);

                nDevices++;
            }
            qDevice = null;

            // Polling starts only after every row exists, so early changes are not dropped by the
            // row bounds checks in the update methods.
            foreach (var device in mDevices)
            {
                device.m_USBInput.Interval = 50; // Refresh count and input every 50 milliseconds
                device.m_USBInput.Start();
            }
            return nDevices;
        }


        private void m_USBInput_OnCountChanged(CountAndTimeChangeEventArgs args)
        {
            if (InvokeRequired)
            {
                BeginInvoke((MethodInvoker)delegate ()
                {
                    UpdateCounts(args.DeviceNo, args.Counts);
                });
            }
            else
            {
                UpdateCounts(args.DeviceNo, args.Counts);
            }
        }

        private void UpdateCounts(short deviceNo, UInt32[] counts)
        {
            // Encoder n is shown in sub-item 2 + n, since sub-items 0 and 1 hold the device number
            // and address. An update queued by a board that a rescan removed has no row left.
            for (short i = 0; (i < USB4.MAX_ENCODERS) && (deviceNo < lvDevices.Items.Count); i++)
            {
                // Writing only changed cells avoids redrawing every cell on each 50 ms poll.
                if (lvDevices.Items[deviceNo].SubItems[2 + i].Text != counts[i].ToString())
                {
                    lvDevices.Items[deviceNo].SubItems[2 + i].Text = counts[i].ToString();
                }
            }

        }

        private void m_USBInput_OnInputChanged(ByteChangeEventArgs args)
        {
            if (InvokeRequired)
            {
                BeginInvoke((MethodInvoker)delegate ()
                {
                    UpdateInput(args.DeviceNo, args.Value);
                });
            }
            else
            {
                UpdateInput(args.DeviceNo, args.Value);
            }
        }


        private void UpdateInput(short deviceNo, byte input)
        {
            // A device number past the last row, e.g. from an update queued before a rescan, is
            // ignored.
            if ((deviceNo < lvDevices.Items.Count) && (lvDevices.Items[deviceNo].SubItems[6].Text != input.ToString("x2")))
            {
                lvDevices.Items[deviceNo].SubItems[6].Text = input.ToString("x2");
            }
        }

        /// <summary>
        /// Writes into sub-item 2, the Encoder 0 column, with no row bounds check.
        /// </summary>
        private void UpdateFIFOCount(short deviceNo, short modelAddress, UInt32 count)
        {
            lvDevices.Items[deviceNo].SubItems[2].Text = count.ToString();
        }

        private void Form1_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (mEventWatcher != null)
            {
                // The handler is detached before stopping so no rescan is posted while the form
                // closes.
                mEventWatcher.EventArrived -= new EventArrivedEventHandler(mEventWatcher_EventArrived);
                mEventWatcher.Stop();
                mEventWatcher = null;
            }

            UnloadDevices();
        }

        private void UnloadDevices()
        {
            foreach (var device in mDevices)
            {
                if (device != null)
                {
                    // Each device is shut down and its handlers detached before both collections
                    // are cleared.
                    device.Shutdown();
                    device.m_USBInput.OnCountChanged -= m_USBInput_OnCountChanged;
                    device.m_USBInput.OnInputChanged -= m_USBInput_OnInputChanged;
                }
            }
            // Rows and devices are cleared together to keep their indices aligned.
            lvDevices.Items.Clear();
            mDevices.Clear();
        }

    }
}
