using USB4Wrapper;

namespace USB4MultipleDevices
{
    /// <summary>
    /// How USB4Device picks its board: by its index on the bus, or by its module address.
    /// </summary>
    public enum Identifier
    {
        Index,
        Address
    }

    /// <summary>
    /// One USB4 board, opened through its own USB4 instance.
    /// </summary>
    public class USB4Device
    {
        /// <summary>
        /// Its DeviceNo is the board's index, which the events carry and Form1 uses as the row.
        /// </summary>
        public USB4 m_USBInput;

        public USB4Device(short id, Identifier identifier)
        {
            m_USBInput = new USB4();
            m_USBInput.Initialize();
            short deviceNo = id;
            if (identifier == Identifier.Address)
            {
                m_USBInput.GetDeviceNo((byte)id, out deviceNo);
            }
            m_USBInput.DeviceNo = deviceNo;
        }

        public static USB4Device GetByIndex(int index)
        {
            return new USB4Device((short)index, Identifier.Index);
        }

        public int DeviceCount
        {
            get { return m_USBInput.DeviceCount(); }
        }

        public short DeviceNo
        {
            get { return m_USBInput.DeviceNo; }
        }

        /// <summary>
        /// The board's module address.
        /// </summary>
        public byte Address
        {
            get
            {
                byte address;
                m_USBInput.GetModuleAddress(out address);
                return address;
            }
        }

        public uint Count(short encoder)
        {
            uint count;
            m_USBInput.GetCount(encoder, out count);
            return count;
        }

        public void Shutdown()
        {
            m_USBInput.Shutdown();
        }
    }
}
