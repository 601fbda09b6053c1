using System;

namespace USB4Wrapper
{
    /// <summary>
    /// Provides data for Boolean change events
    /// </summary>
    public class BooleanChangeEventArgs : EventArgs
    {
        private bool mValue;
        /// <summary>
        /// Board number is kept as given, with no range check.
        /// </summary>
        private short mDeviceNo;

        /// <summary>
        /// Initialize the BooleanChangeEventArgs class.
        /// </summary>
        /// <param name="deviceNo">The board number from register</param>
        /// <param name="bVal">Boolean values</param>
        public BooleanChangeEventArgs(short deviceNo, bool bVal)
        {
            mDeviceNo = deviceNo;
            // The on/off state as passed in, and read-only after construction.
            mValue = bVal;
        }

        /// <summary>
        /// Gets the value indicating the device number of which the event was raised.
        /// </summary>
        public short DeviceNo
        {
            get { return (mDeviceNo); }
        }

        /// <summary>
        /// Gets the current value indicating the boolean value of the event counts. 
        /// </summary>
        public bool Value
        {
            get { return (mValue); }
        }

    }
}
