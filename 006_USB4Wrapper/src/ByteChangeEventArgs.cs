using System;

namespace USB4Wrapper
{
    /// <summary> 
    /// Provides data for ByteChange event.
    /// </summary>
    public class ByteChangeEventArgs : EventArgs
    {
        private byte mValue;
        /// <summary>
        /// Identifies which board raised the change, so one handler can serve several boards.
        /// </summary>
        private short mDeviceNo;

        /// <summary>
        /// Initialize the ByteChangeEventArgs class
        /// </summary>
        /// <param name="deviceNo">The board number from register.</param>
        /// <param name="value">byte values</param>
        public ByteChangeEventArgs(short deviceNo, byte value)
        {
            mDeviceNo = deviceNo;
            // Stored once and never changed afterwards, since the class exposes no setter.
            mValue = value;
        }

        /// <summary>
        /// Gets the value indicating the device number of which the event is raised.
        /// </summary>
        public short DeviceNo
        {
            get { return (mDeviceNo); }
        }

        /// <summary>
        /// Gets the current value of interrupt event counts.
        /// </summary>
        public byte Value
        {
            get { return (mValue); }
        }
    }
}
