using System;
using System.Linq;

namespace USB4Wrapper
{
    /// <summary>
    /// Provides data for A2DChange event
    /// </summary>
    public class A2DChangeEventArgs : EventArgs
    {

        private UInt16[] mA2DValues;
        private short mDeviceNo;
        
        /// <summary>
        /// Initialize the A2DChangeEventArgs class
        /// </summary>
        /// <param name="deviceNo"> The board number from register </param>
        /// <param name="A2DValues"> Analog to Digital input data values </param>
        public A2DChangeEventArgs(short deviceNo, UInt16[] A2DValues)
        {
            mDeviceNo = deviceNo;
            // The copy has the same length as the input, so an empty input gives an empty array. A
            // null input throws NullReferenceException here.
            mA2DValues = new UInt16[A2DValues.Length];
            // Copied element by element so that later changes by the caller to its own buffer do
            // not reach listeners.
            for(int lp=0; lp < A2DValues.Length; lp++)
            {
                mA2DValues[lp] = A2DValues[lp];
            }
        }
        
        /// <summary>
        /// Gets the value indicating the device number of which the event is raised.
        /// </summary>
        public short DeviceNo
        {
            get { return (mDeviceNo); }
        }

        /// <summary>
        /// Gets the current value of Analog to Digital input data.
        /// </summary>
        public UInt16[] A2DValues
        {
            // The internal array is handed out directly, so changes made by one handler are
            // visible to every other handler of the same event.
            get { return (mA2DValues); }
        }
    }
}
