using System;

namespace USB4Wrapper
{
    /// <summary>
    /// Provides data for CountChange events
    /// </summary>
    public class CountChangeEventArgs : EventArgs
    {
        private UInt32 mCount;
        /// <summary>
        /// Board number is kept as given, with no range check.
        /// </summary>
        private short mDeviceNo;

        /// <summary>
        /// Initialize the CountChangeEventArgs class.
        /// </summary>
        /// <param name="deviceNo">The board number from register</param>
        /// <param name="count"> Interrupt event count</param>
        public CountChangeEventArgs(short deviceNo, UInt32 count)
        {
            mDeviceNo = deviceNo;
            // The full 32-bit count is stored unchanged, and read-only after construction.
            mCount = count;
        }

        /// <summary>
        /// Gets the value indicating the device number of which the event was raised.
        /// </summary>
        public short DeviceNo
        {
            get { return (mDeviceNo); }
        }

        /// <summary>
        /// Gets the current value of interrupt event counts.
        /// </summary>
        public UInt32 Count
        {
            get { return (mCount); }
        }

    }
}
