/*
 * Wraps the native USB4.dll encoder-board API for .NET and COM callers, and adds an optional
 * background poller that raises change events. Most public methods take the shared static lock,
 * call one P/Invoke entry point with the selected device number, store the driver's short status
 * in m_sLastResult and return whether it equals SUCCESS. Start launches Worker, which runs six
 * Read* helpers in a loop. Each helper queries the board only when its event has subscribers,
 * compares the reading with a cached value, and raises its event on a change or after ForceUpdate.
 * Shutdown stops the poller before calling USB4_Shutdown under the same lock.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace USB4Wrapper
{
	/// <summary>
	/// ComVisible with ClassInterfaceType.AutoDual builds a dual COM interface from the public
	/// members in declaration order. Adding, removing or reordering public members therefore
	/// changes the interface that COM clients bind to.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class USB4
	{
        /// <summary>
        /// Raised by ReadEncoderCounts on the poller thread while mThisLock is held, and only while
        /// a poller started by Start is running. A slow handler holds up locked driver calls on
        /// other threads until it returns.
        /// </summary>
        public event CountAndTimeChangeEventHandler OnCountChanged;
        /// <summary>
        /// Raised by ReadFIFOBufferCount with the adjusted count described there. The cached count
        /// only moves while this event has at least one subscriber.
        /// </summary>
        public event CountChangeEventHandler OnFIFOBufferCountChanged;
        /// <summary>
        /// Raised by ReadAnalog once per pass in which at least one of the four channels moved by
        /// A2DThreshold or more. It carries all four cached channel values.
        /// </summary>
        public event A2DChangeEventHandler OnA2DChanged;
        /// <summary>
        /// Raised by ReadInput with the input port byte when it differs from the last reported byte
        /// or an update is forced.
        /// </summary>
        public event ByteChangeEventHandler OnInputChanged;
        /// <summary>
        /// Raised by ReadOutput with the output port byte. It shares the ByteChangeEventHandler
        /// signature with OnInputChanged, so one handler can serve both if it checks which port it
        /// received.
        /// </summary>
        public event ByteChangeEventHandler OnOutputChanged;
        /// <summary>
        /// Raised by ReadFIFOBufferEnabledFlag with the state of bit 0x100 of FIFO_ON_OFF_REGISTER,
        /// but only after a read whose status was SUCCESS.
        /// </summary>
        public event BooleanChangeEventHandler OnFIFOBufferEnableChanged;

		public const int MAX_ERROR_MSG_LENGTH = 512;
		/// <summary>
		/// Scales a timestamp tick difference. For example, 48 ticks times 20.8333e-9 gives 1.0e-6.
		/// </summary>
		public const double USB4_TIMESTAMP_NS_DELTA = 20.8333333333333333333e-9;
		/// <summary>
		/// This is 2^24, one more than MAX_COUNT, so the count range 0 through MAX_COUNT holds
		/// exactly this many distinct values.
		/// </summary>
		public const int MAX_INC_COUNTS = 16777216;
		/// <summary>
		/// SUCCESS and USB4_SUCCESS are both 0. The wrappers in this class compare driver results
		/// only against SUCCESS.
		/// </summary>
		public const int SUCCESS = 0;
		public const int USB4_SUCCESS = 0;
		/// <summary>
		/// Sizes the count arrays in the capture and read imports, the Count and Status arrays of
		/// FIFOBufferRecord, and the poller's loop over encoders in ReadEncoderCounts.
		/// </summary>
		public const int MAX_ENCODERS = 4;
		public const int MAX_DEVICES = 32;
		public const int MAX_ADDRESSES = 32;
		/// <summary>
		/// Sizes FIFOBufferRecord.ADC and the loop in ReadAnalog. Doubled to 8, it also sets the
		/// element count of the digital-trigger and time-based-log arrays in the imports.
		/// </summary>
		public const int MAX_ADC_CHANNELS = 4;

		public const int FIFO_MAX_COUNT = 196607;

		/// <summary>
		/// These are codes, not rates: 9600 is selected by 0, 19200 by 1 and 115200 by 255.
		/// </summary>
		public const int RS232_BAUDBYTE_9600 = 0;
		public const int RS232_BAUDBYTE_19200 = 1;
		public const int RS232_BAUDBYTE_115200 = 255;

		/// <summary>
		/// 16777215 is 2^24 − 1. HALF_COUNT, 8388607, is 2^23 − 1, half of that range rounded down.
		/// </summary>
		public const int MAX_COUNT = 16777215;
		public const uint HALF_COUNT = 8388607;

		/// <summary>
		/// Negative status codes a driver call can return. After a wrapper returns false, LastError
		/// holds the nonzero code that caused it. DeviceCount is the exception: its nonnegative
		/// result is a device count rather than a status.
		/// </summary>
		public const int DEVICE_NOT_OPEN = -1;
		public const int FAILED_TO_AQUIRE_MUTEX = -2;
		public const int FAILED_TO_DOWNLOAD_FIRMWARE = -3;
		/// <summary>
		/// Besides coming from the driver, FATAL_ERROR is written locally by ReadFIFOBuffer when
		/// its native call throws.
		/// </summary>
		public const int FATAL_ERROR = -4;
		public const int FIFO_BUFFER_EMPTY = -5;
		public const int INVALID_A2D_CHANNEL = -6;
		public const int INVALID_COUNTER_MODE = -7;
		public const int INVALID_D2A_CHANNEL = -8;
		public const int INVALID_D2A_MODE = -9;
		public const int INVALID_DEVICE_NUMBER = -10;
		public const int INVALID_ENCODER_NUMBER = -11;
		public const int INVALID_MODULE_NUMBER = -12;
		public const int INVALID_PARAMETER = -13;
		public const int INVALID_QUADRATURE_MODE = -14;
		public const int INVALID_REGISTER_NUMBER = -15;
		public const int INVALID_SIGNAL_LENGTH_CODE = -16;
		public const int MODULE_NUMBER_ALREADY_ASSIGNED = -17;
		public const int MODULE_NUMBER_NOT_FOUND = -18;
		public const int NO_AVAILABLE_MODULE_ADDRESSES = -19;
		public const int USB4_INVALID_D2A_VALUE = -20;
		public const int RX_232_FAILURE = -30;
		public const int TX_232_FAILURE = -31;
		public const int NO_DEVICES_FOUND = -32;

		/// <summary>
		/// Register numbers for the sRegister argument of ReadRegister and WriteRegister. The
		/// Registers enum further down repeats the same numbers as a typed list.
		/// </summary>
		public const int PRESET_REGISTER = 0x0;
		public const int OUTPUT_LATCH_REGISTER = 0x1;
		public const int MATCH_REGISTER = 0x2;
		public const int CONTROL_REGISTER = 0x3;
		public const int STATUS_REGISTER = 0x4;
		/// <summary>
		/// COUNTER_REGISTER and RESET_CHANNEL_REGISTER share 0x5, so either name addresses the same
		/// register number; which meaning applies is not decided in this class.
		/// </summary>
		public const int COUNTER_REGISTER = 0x5;
		public const int RESET_CHANNEL_REGISTER = 0x5;
		public const int TRANSFER_PRESET_REGISTER = 0x6;
		public const int CMD_REGISTER = 0x7;
		public const int TIMESTAMP_OUTPUT_LATCH_REGISTER = 0xf;
		public const int TIMESTAMP_REGISTER = 0x17;
		public const int ADC01_TRIGGER_CONTROL_REGISTER = 0x18;
		public const int ADC23_TRIGGER_CONTROL_REGISTER = 0x19;
		public const int ENCODER_TYPE_REGISTER = 0x1a;
		public const int INPUT_TRIGGER_CONTROL_REGISTER = 0x1b;
		public const int INPUT_TRIGGER_STATUS_REGISTER = 0x1c;
		public const int SAMPLING_RATE_MULTIPLIER_REGISTER = 0x1e;
		public const int SAMPLING_RATE_COUNTER_REGISTER = 0x1f;
		public const int USB_PWM0_TRIGGER_CONTROL_REGISTER = 0x20;
		public const int USB_PWM1_TRIGGER_CONTROL_REGISTER = 0x21;
		public const int USB_PWM2_TRIGGER_CONTROL_REGISTER = 0x22;
		public const int USB_PWM3_TRIGGER_CONTROL_REGISTER = 0x23;
		public const int FIFO_ON_OFF_REGISTER = 0x25;
		public const int FIFO_STATUS_CONTROL_REGISTER = 0x26;
		public const int FIFO_BUFFER_COUNT = 0x27;
		public const int INPUT_PORT_REGISTER = 0x28;
		public const int INPUT_TRIGGER1_SETUP_REGISTER = 0x29;
		public const int INPUT_TRIGGER2_SETUP_REGISTER = 0x2a;
		public const int SAMPLES_TO_COLLECT_REGISTER = 0x2b;
		public const int SAMPLES_REMAINING_TO_COLLECT_REGISTER = 0x2c;
		public const int AQUISITION_CONTROL_REGISTER = 0x2d;
		public const int OUTPUT_PORT_REGISTER = 0x2e;
		public const int OUTPUT_PORT_SETUP_REGISTER = 0x2f;
		public const int USB4_ENCODER3_BASE = 0x30;
		/// <summary>
		/// The A2D base equals the channel 0 register, and channel n sits at 0x37 + n. For example,
		/// channel 2 is 0x39 and channel 3 is 0x3a.
		/// </summary>
		public const int USB4_A2D_BASE_REGISTER = 0x37;
		public const int USB4_A2D_CHANNEL0_REGISTER = 0x37;
		public const int USB4_A2D_CHANNEL1_REGISTER = 0x38;
		public const int USB4_A2D_CHANNEL2_REGISTER = 0x39;
		public const int USB4_A2D_CHANNEL3_REGISTER = 0x3a;
		public const int USB4_D2A_CONTROL_REGISTER = 0x3b;
		/// <summary>
		/// Each PWM channel n has a pulse-width register at 0x3c + 2n, with its period register
		/// directly above. For example, channel 2 uses 0x40 and 0x41.
		/// </summary>
		public const int USB4_PW0_REGISTER = 0x3c;
		public const int USB4_PER0_REGISTER = 0x3d;
		public const int USB4_PW1_REGISTER = 0x3e;
		public const int USB4_PER1_REGISTER = 0x3f;
		public const int USB4_PW2_REGISTER = 0x40;
		public const int USB4_PER2_REGISTER = 0x41;
		public const int USB4_PW3_REGISTER = 0x42;
		public const int USB4_PER3_REGISTER = 0x43;

		/// <summary>
		/// The latched flags run from 0x80 to 0x2000. The matching unlatched flags keep the same
		/// order seven bits higher: latched zero 0x80 shifted left 7 is 0x4000, and latched retard
		/// 0x2000 shifted left 7 is 0x100000.
		/// </summary>
		public const int STATUS_BIT_LATCHED_ZERO_DETECTED = 0x80;
		public const int STATUS_BIT_LATCHED_MATCH_DETECTED = 0x100;
		public const int STATUS_BIT_LATCHED_CARRY_DETECTED = 0x200;
		public const int STATUS_BIT_LATCHED_BORROW_DETECTED = 0x400;
		public const int STATUS_BIT_LATCHED_INDEX_DETECTED = 0x800;
		public const int STATUS_BIT_LATCHED_ADVANCE_DETECTED = 0x1000;
		public const int STATUS_BIT_LATCHED_RETARD_DETECTED = 0x2000;
		public const int STATUS_BIT_ZERO_DETECTED = 0x4000;
		public const int STATUS_BIT_MATCH_DETECTED = 0x8000;
		public const int STATUS_BIT_CARRY_DETECTED = 0x10000;
		public const int STATUS_BIT_BORROW_DETECTED = 0x20000;
		public const int STATUS_BIT_INDEX_DETECTED = 0x40000;
		public const int STATUS_BIT_ADVANCE_DETECTED = 0x80000;
		public const int STATUS_BIT_RETARD_DETECTED = 0x100000;
		/// <summary>
		/// 0x8000000 is bit 27, well above the detect flags, so it never overlaps them when status
		/// flags are tested with a bitwise AND.
		/// </summary>
		public const int STATUS_BIT_LAST_DIRECTION_INDICATOR = 0x8000000;

		/// <summary>
		/// The trigger flags 0x80 through 0x2000 sit at the same bit positions as the latched
		/// status flags for the same events. These constants share their values with the matching
		/// EncoderControlMode members.
		/// </summary>
		public const int CONTROL_BIT_TRIGGER_ON_ZERO = 0x80;
		public const int CONTROL_BIT_TRIGGER_ON_MATCH = 0x100;
		public const int CONTROL_BIT_TRIGGER_ON_ROLLOVER = 0x200;
		public const int CONTROL_BIT_TRIGGER_ON_ROLLUNDER = 0x400;
		public const int CONTROL_BIT_TRIGGER_ON_INDEX = 0x800;
		public const int CONTROL_BIT_TRIGGER_ON_INCREASE = 0x1000;
		public const int CONTROL_BIT_TRIGGER_ON_DECREASE = 0x2000;
		/// <summary>
		/// Two-bit fields rather than single flags: the multiplier occupies bits 14–15 and the
		/// counter mode bits 16–17. To read a field, mask and shift it; for example, (0x4C000 &amp;
		/// 0xC000) &gt;&gt; 14 gives 3.
		/// </summary>
		public const int CONTROL_BITS_MULTIPLIER = 0xC000;
		public const int CONTROL_BITS_COUNTER_MODE = 0x30000;
		public const int CONTROL_BIT_COUNTER_ENABLE = 0x40000;
		public const int CONTROL_BIT_COUNT_DIRECTION = 0x80000;
		public const int CONTROL_BIT_INDEX_ENABLE = 0x100000;
		public const int CONTROL_BIT_INVERT_INDEX = 0x200000;
		public const int CONTROL_BIT_COUNTER_RESET_OR_PRESET = 0x400000;
		public const int CONTROL_BIT_ENABLE_CAPTURE = 0x800000;

		/// <summary>
		/// 0x100 lies outside the 0–0xFF range of the byte that ReadInputPortRegister returns, so
		/// it cannot be tested against that byte.
		/// </summary>
		public const int INPUT_PORT_ESTOP = 0x100;

		/// <summary>
		/// Set only by Initialize from the driver's out parameter. Nothing else in this class reads
		/// it.
		/// </summary>
		protected short m_sDeviceCount;
		/// <summary>
		/// The device index passed to the native calls. It is 0 by default and changes only through
		/// DeviceNo, so setting DeviceNo while the poller runs redirects the poller from its next
		/// driver call.
		/// </summary>
		protected short m_sDeviceNo;
		/// <summary>
		/// One field shared by all threads. Calls made by the poller overwrite it too, so LastError
		/// read after a call made while the poller runs may describe a poller call instead.
		/// </summary>
		protected short m_sLastResult;
		/// <summary>
		/// Holds exception messages written by the poll helpers, by Worker and by ReadFIFOBuffer.
		/// Nothing clears it, so it keeps the last message even after later calls succeed.
		/// </summary>
		protected string mLastErrorString;

		/// <summary>
		/// Last input and output port bytes reported through the events. Both start at 0, so a
		/// first read of 0 raises no event unless ForceUpdate was called.
		/// </summary>
		private byte mInput;
		private byte mOutput;
		/// <summary>
		/// The count last reported through OnFIFOBufferCountChanged, including the +2 added when
		/// the buffer was not empty.
		/// </summary>
		private uint mFIFOBufferCount;

		/// <summary>
		/// Private entry points into USB4.dll. Nearly all return a short status that the public
		/// wrappers compare with SUCCESS. The two IsFIFOBuffer* imports instead return bool and
		/// pass their status through sResult, and USB4_Shutdown returns nothing.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_CaptureTimeAndCounts (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ENCODERS)] UInt32[] uiCountArray, [Out] out UInt32 uiTimeStamp);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ClearCapturedStatus (short sDeviceNo, short sEncoder);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ClearDigitalInputTriggerStatus (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ClearFIFOBuffer (short sDeviceNo);
		/// <summary>
		/// Takes no device number. DeviceCount returns this short unchanged rather than converting
		/// it to a bool.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_DeviceCount ();
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_DisableFIFOBuffer (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_EnableFIFOBuffer (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetA2D (short sDeviceNo, short sA2DChannel, [Out] out UInt16 uiA2DValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetA2DSamplingFrequency (short sDeviceNo, [Out] out UInt16 usSamplingFrequency);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetCaptureEnabled (short sDeviceNo, short sEncoder, [Out] out bool bCapturedEnabled);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetControlMode (short sDeviceNo, short sEncoder, [Out] out UInt32 uiControlMode);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetCount (short sDeviceNo, short sEncoder, [Out] out UInt32 ulCountValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetCounterEnabled (short sDeviceNo, short sEncoder, [Out] out bool bCounterEnabled);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetCounterMode (short sDeviceNo, short sEncoder, [Out] out Int16 sCounterMode);
		/// <summary>
		/// Takes a module address instead of a device number and reports the matching device number
		/// through sDeviceNo.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetDeviceNo (byte yModuleAddress, [Out] out Int16 sDeviceNo);
		/// <summary>
		/// Both bool arrays are declared with MAX_ADC_CHANNELS * 2 = 8 elements, the same count as
		/// the Bit0 to Bit7 flags of DigitalInputTriggering.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetDigitalInputTriggerConfig (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] bool[] bEnableTriggerArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] bool[] bTriggerOnRisingEdgeArray);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetDigitalInputTriggerStatus (short sDeviceNo,  [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] bool[] bInputTriggerStatusArray);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetDriverBuildNumber (short sDeviceNo, [Out] out byte yVersion);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetEnableIndex (short sDeviceNo, short sEncoder, [Out] out bool bIndexEnabled);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetEStopBit (short sDeviceNo, [Out] out byte yEStopBit);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetFactoryInfo (short sDeviceNo, [Out] out UInt16 usModel, [Out] out UInt16 usVersion, [Out] out UInt32 uiSerialNumber, [Out] out byte yMonth, [Out] out byte yDay, [Out] out UInt16 usYear);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetFIFOBufferCount (short sDeviceNo, [Out] out UInt32 uiFIFOBufferCount);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetForward (short sDeviceNo, short sEncoder, [Out] out bool bForward);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetInvertIndex (short sDeviceNo, short sEncoder, [Out] out bool bInvertIndex);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetInvertOutput (short sDeviceNo, [Out] out bool bInvertOutput);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetMatch (short sDeviceNo, short sEncoder, [Out] out UInt16 usMatchValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetModuleAddress (short sDeviceNo, [Out] out byte yModuleAddress);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetMultiplier (short sDeviceNo, short sEncoder, [Out] out Int16 sMultiplier);
		/// <summary>
		/// Declares a five-element bool array. The matching setter import,
		/// USB4_SetOutputPortConfig, takes int[] for the same five slots.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetOutputPortConfig (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 5)] bool[] bTriggerOutSignalDrivesOutputPinArray, [Out] out byte yTriggerSignalLengthCode);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetPresetOnIndex (short sDeviceNo, short sEncoder, [Out] out bool bPresetOnIndex);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetPresetValue (short sDeviceNo, short sEncoder, [Out] out UInt32 uiPresetValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetPWM (short sDeviceNo, short sPWMChannel, [Out] out UInt32 uiPulseWidth, [Out] out UInt32 uiPulsePeriod);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetPWMConfig (short sDeviceNo, [Out] out byte yDivisor, [Out] out byte yCaptureToFIFOFlags);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetROM_ID (short sDeviceNo, [Out] out byte yROM_ID);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetRPM (short sDeviceNo, short sEncoder, [Out] out float fRPM);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetSamplesRemaining (short sDeviceNo, [Out] out UInt32 uiSampleRemaing);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetSamplesToCollect (short sDeviceNo, [Out] out UInt32 uiSamplesToCollect);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetSamplingRateCounter (short sDeviceNo, [Out] out UInt32 uiSamplingRateCounter);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetSamplingRateMultiplier (short sDeviceNo, [Out] out UInt32 uiSamplingRateMultiplier);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetStatus (short sDeviceNo, short sEncoder, [Out] out UInt32 uiStatus);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetStatusEx (short sDeviceNo, short sEncoder, [Out] out bool bDecreaseDetected, [Out] out bool bIncreaseDetected, [Out] out bool bIndexDetected, [Out] out bool bRollunderDetected, [Out] out bool bRolloverDetected, [Out] out bool bMatchDetected, [Out] out bool bZeroDetected);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTimeBasedLogSettings (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yInputTrigger1Array, [Out] out byte yInputTrig1And, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yInputTrigger2Array, [Out] out byte yInputTrig2And, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yADCTrigger, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] UInt16[] usADCThreshold, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yPWMTrigger, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst =USB4.MAX_ADC_CHANNELS* 2)] UInt32[] uiPWMThreshold, [Out] out byte yEncoderChannels, [Out] out UInt32 uiNumberOfSamples);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTimeStamp (short sDeviceNo, [Out] out UInt32 uiTimeStamp);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnDecrease (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnDecrease);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnIncrease (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnIncrease);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnIndex (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnIndex);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnMatch (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnMatch);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnRollover (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnRollover);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnRollunder (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnRollunder);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetTriggerOnZero (short sDeviceNo, short sEncoder, [Out] out bool bTriggerOnZero);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_GetVersion (short sDeviceNo, [Out] out UInt16 usVersion);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_Initialize ([Out] out Int16 sDeviceCount);
		/// <summary>
		/// Returns the answer as bool and the status through sResult. IsFIFOBufferEmpty copies that
		/// status into m_sLastResult.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern bool USB4_IsFIFOBufferEmpty (short sDeviceNo, [Out] out Int16 sResult);
		[DllImport("USB4.dll"), ]
		unsafe private static extern bool USB4_IsFIFOBufferFull (short sDeviceNo, [Out] out Int16 sResult);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_PresetCount (short sDeviceNo, short sEncoder);
		/// <summary>
		/// Takes sixteen parallel output arrays, one per record field, each declared with SizeConst
		/// 100000, plus iSize passed by ref and a read timeout.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadFIFOBuffer (short sDeviceNo, ref Int32 iSize, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiTimeStampArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiCount0Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiCount1Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiCount2Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiCount3Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] byte[] yStatus0Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] byte[] yStatus1Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] byte[] yStatus2Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] byte[] yStatus3Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] byte[] yInputArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] byte[] yEStopArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiADC0Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiADC1Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiADC2Array, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 100000)] UInt32[] uiADC3Array, UInt32 uiReadTimeout);
		/// <summary>
		/// Marshals the record array [In, Out], so each element's inline arrays are passed at their
		/// declared lengths. FIFOBufferRecord.CreateArray gives every element those lengths.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadFIFOBufferStruct (short sDeviceNo, ref UInt32 uiSize, [In, Out] FIFOBufferRecord[] fbrArray, UInt32 uiReadTimeout);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadInputPortRegister (short sDeviceNo, [Out] out byte yInputPortValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadOutputLatch (short sDeviceNo, short sEncoder, [Out] out UInt32 uiOutputLatch);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadOutputPortRegister (short sDeviceNo, [Out] out byte yOutputPortValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadRegister (short sDeviceNo, short sRegister, [Out] out UInt32 uiRegisterValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadSavedParameters (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadTimeAndCounts (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ENCODERS)] UInt32[] uiCountArray, [Out] out UInt32 uiTimeStamp);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadTimeStamp (short sDeviceNo, [Out] out UInt32 uiTimeStamp);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadUnlatchedTimeAndCounts (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ENCODERS)] UInt32[] uiCountArray, [Out] out UInt32 uiTimeStamp);
		/// <summary>
		/// The user EEPROM buffer is declared with 256 bytes, the number of values a byte start
		/// address can take.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ReadUserEEPROM (short sDeviceNo, byte yStartAddress, byte yBytesToRead, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 256)] byte[] yDataArray);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ResetCount (short sDeviceNo, short sEncoder);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_ResetTimeStamp (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_RestoreFactoryParameters (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SaveParameters (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetA2DSamplingFrequency (short sDeviceNo, short sSamplingFrequencyValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetCaptureEnabled (short sDeviceNo, short sEncoder, bool bCaptureEnabled);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetControlMode (short sDeviceNo, short sEncoder, UInt32 usControlMode);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetCount (short sDeviceNo, short sEncoder, UInt32 usCount);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetCounterMode (short sDeviceNo, short sEncoder, UInt16 usCountMode);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetD2A (short sDeviceNo, short sChannel, UInt16 usD2AValue, bool bUpdateD2AChannelsNow);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetD2AControlMode (short sDeviceNo, byte yMode);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetDigitalInputTriggerConfig (short sDeviceNo, [In, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] bool[] bEnableTriggerArray, [In, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS*2)] bool[] bTriggerOnRisingEdgeArray);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetCounterEnabled (short sDeviceNo, short sEncoder, bool bCounterEnabled);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetEnableIndex (short sDeviceNo, short sEncoder, bool bIndexEnabled);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetEStopBit (short sDeviceNo, byte yEStopBit);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetForward (short sDeviceNo, short sEncoder, bool bForward);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetInvertIndex (short sDeviceNo, short sEncoder, bool bInvertIndex);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetInvertOutput (short sDeviceNo, bool bInvertOutput);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetMatch (short sDeviceNo, short sEncoder, UInt32 uiMatchValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetModuleAddress (short sDeviceNo, byte yModuleAddress);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetMultiplier (short sDeviceNo, short sEncoder, Int16 sMultiplier);
		/// <summary>
		/// Takes int[] where the Get counterpart takes bool[], so callers of SetOutputPortConfig
		/// supply integers for the five slots.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetOutputPortConfig (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 5)] int[] bTriggerOutSignalDrivesOutputPinArray, byte ucTriggerSignalLengthCode);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetPresetOnIndex (short sDeviceNo, short sEncoder, bool bPresetOnIndex);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetPresetValue (short sDeviceNo, short sEncoder, UInt32 uiPresetValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetPWMConfig (short sDeviceNo, byte yDivisor, byte yCaptureToFIFOFlags);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetSamplesToCollect (short sDeviceNo, UInt32 uiSampleToCollect);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetSamplingRateMultiplier (short sDeviceNo, UInt32 uiSamplingRateMultipler);
		/// <summary>
		/// uiPWMThresholdArray is declared with a literal 8. That equals the MAX_ADC_CHANNELS * 2
		/// used for the other arrays of this import and of USB4_GetTimeBasedLogSettings.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTimeBasedLogSettings (short sDeviceNo, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yInputTrigger1Array, byte yInputTrig1And, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yInputTrigger2Array, byte yInputTrig2And, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2)] byte[] yADCTriggerArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS * 2)] UInt16[] usADCThresholdArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = USB4.MAX_ADC_CHANNELS *2	)] byte[] yPWMTriggerArray, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 8)] UInt32[] uiPWMThresholdArray, byte yEncoderChannels, UInt32 uiNumberOfSamples);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnDecrease (short sDeviceNo, short sEncoder, bool bTriggerOnDecrease);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnIncrease (short sDeviceNo, short sEncoder, bool bTriggerOnIncrease);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnIndex (short sDeviceNo, short sEncoder, bool bTriggerOnIndex);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnMatch (short sDeviceNo, short sEncoder, bool bTriggerOnMatch);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnRollover (short sDeviceNo, short sEncoder, bool bTriggerOnRollover);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnRollunder (short sDeviceNo, short sEncoder, bool bTriggerOnRollunder);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_SetTriggerOnZero (short sDeviceNo, short sEncoder, bool bTriggerOnZero);
		/// <summary>
		/// Returns no status, so Shutdown cannot report a failure and leaves LastError as it was.
		/// </summary>
		[DllImport("USB4.dll"), ]
		unsafe private static extern void USB4_Shutdown ();
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_StartAcquisition (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_StopAcquisition (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_TriggerSoftwareCapture (short sDeviceNo);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_WriteOutputPortRegister (short sDeviceNo, byte yOutputPortValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_WriteRegister (short sDeviceNo, short sRegister, UInt32 uiRegisterValue);
		[DllImport("USB4.dll"), ]
		unsafe private static extern short USB4_WriteUserEEPROM (short sDeviceNo, byte yStartAddress, byte yBytesToWrite,[Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 256)] byte[] yDataArray);

		/// <summary>
		/// Sequential layout with ByValArray fields places the arrays inline: 6 header bytes, the
		/// input and E-stop bytes, a uint time, then four counts, four status bytes and four ADC
		/// words. A default-constructed record holds null arrays, so Create or CreateArray should
		/// be used before passing records to the driver.
		/// </summary>
		[StructLayoutAttribute(LayoutKind.Sequential, CharSet= CharSet.Ansi)]
		public struct FIFOBufferRecord
		{
			[MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst = 6)]
			public byte[] Header;
			public byte Input;
			public byte EStop;
			public uint Time;
			[MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst = 4)]
			public uint[] Count;
			[MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst = 4)]
			public byte[] Status;
			[MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst = 4)]
			public UInt16[] ADC;

            /// <summary>
            /// Allocates each inline array at its SizeConst length (6, 4, 4, 4), using the
            /// constants for the last three. Changing MAX_ENCODERS or MAX_ADC_CHANNELS without
            /// changing the SizeConst attributes would make these lengths disagree.
            /// </summary>
            public static FIFOBufferRecord Create()
            {
                FIFOBufferRecord record = new FIFOBufferRecord();
                record.Header = new byte[6];
                record.Count = new uint[USB4.MAX_ENCODERS];
                record.Status = new byte[USB4.MAX_ENCODERS];
                record.ADC = new UInt16[USB4.MAX_ADC_CHANNELS];
                return record;
            }

            /// <summary>
            /// The elements are structs, so assigning through records[i] fills the array slot
            /// itself, not a copy. An argument of 0 returns an empty array, and a negative argument
            /// makes the array allocation throw OverflowException.
            /// </summary>
            public static FIFOBufferRecord[] CreateArray(int numberOfElements)
            {
                FIFOBufferRecord [] records = new FIFOBufferRecord[numberOfElements];
                for (int i = 0; i < numberOfElements; i++)
                {
                    records[i].Header = new byte[6];
                    records[i].Count = new uint[USB4.MAX_ENCODERS];
                    records[i].Status = new byte[USB4.MAX_ENCODERS];
                    records[i].ADC = new UInt16[USB4.MAX_ADC_CHANNELS];
                }
                return records;
            }
        }

        public struct EncoderCountData
        {
            public int[] counts; // array sized 4 for number of encoders on USB4
            public int timeStamp;
        }

        /// <summary>
        /// A typed copy of the register constants with equal values, so (short)Registers.X can be
        /// passed to ReadRegister. Because COUNTER_REGISTER and RESET_CHANNEL_REGISTER share 0x5,
        /// formatting the value 5 as an enum name may give either name.
        /// </summary>
        public enum Registers : short
        {
            PRESET_REGISTER = 0x0,
            OUTPUT_LATCH_REGISTER = 0x1,
            MATCH_REGISTER = 0x2,
            CONTROL_REGISTER = 0x3,
            STATUS_REGISTER = 0x4,
            COUNTER_REGISTER = 0x5,
            RESET_CHANNEL_REGISTER = 0x5,
            TRANSFER_PRESET_REGISTER = 0x6,
            CMD_REGISTER = 0x7,
            TIMESTAMP_OUTPUT_LATCH_REGISTER = 0xf,
            TIMESTAMP_REGISTER = 0x17,
            ADC01_TRIGGER_CONTROL_REGISTER = 0x18,
            ADC23_TRIGGER_CONTROL_REGISTER = 0x19,
            ENCODER_TYPE_REGISTER = 0x1a,
            INPUT_TRIGGER_CONTROL_REGISTER = 0x1b,
            INPUT_TRIGGER_STATUS_REGISTER = 0x1c,
            SAMPLING_RATE_MULTIPLIER_REGISTER = 0x1e,
            SAMPLING_RATE_COUNTER_REGISTER = 0x1f,
            USB_PWM0_TRIGGER_CONTROL_REGISTER = 0x20,
            USB_PWM1_TRIGGER_CONTROL_REGISTER = 0x21,
            USB_PWM2_TRIGGER_CONTROL_REGISTER = 0x22,
            USB_PWM3_TRIGGER_CONTROL_REGISTER = 0x23,
            FIFO_ON_OFF_REGISTER = 0x25,
            FIFO_STATUS_CONTROL_REGISTER = 0x26,
            FIFO_BUFFER_COUNT = 0x27,
            INPUT_PORT_REGISTER = 0x28,
            INPUT_TRIGGER1_SETUP_REGISTER = 0x29,
            INPUT_TRIGGER2_SETUP_REGISTER = 0x2a,
            SAMPLES_TO_COLLECT_REGISTER = 0x2b,
            SAMPLES_REMAINING_TO_COLLECT_REGISTER = 0x2c,
            AQUISITION_CONTROL_REGISTER = 0x2d,
            OUTPUT_PORT_REGISTER = 0x2e,
            OUTPUT_PORT_SETUP_REGISTER = 0x2f,
            USB4_ENCODER3_BASE = 0x30,
            USB4_A2D_BASE_REGISTER = 0x37,
            USB4_A2D_CHANNEL0_REGISTER = 0x37,
            USB4_A2D_CHANNEL1_REGISTER = 0x38,
            USB4_A2D_CHANNEL2_REGISTER = 0x39,
            USB4_A2D_CHANNEL3_REGISTER = 0x3a,
            USB4_D2A_CONTROL_REGISTER = 0x3b,
            USB4_PW0_REGISTER = 0x3c,
            USB4_PER0_REGISTER = 0x3d,
            USB4_PW1_REGISTER = 0x3e,
            USB4_PER1_REGISTER = 0x3f,
            USB4_PW2_REGISTER = 0x40,
            USB4_PER2_REGISTER = 0x41,
            USB4_PW3_REGISTER = 0x42,
            USB4_PER3_REGISTER = 0x43,
        }

        /// <summary>
        /// A flags view of the control word, used by the overloads of GetControlMode and
        /// SetControlMode that take this enum. QuadratureX1, X2 and X4 and the three counter modes
        /// are values inside two-bit fields, not independent bits. For example, X4 (0xC000)
        /// contains the X1 bit, so HasFlag(QuadratureX1) is also true for X4.
        /// </summary>
        [Flags]
        public enum EncoderControlMode : uint
        {
            NothingSet = 0x0,
            IndexEnableOnMatch = 0x10,
            DataTriggerZero = 0x80,
            DataTriggerMatch = 0x100,
            DataTriggerRollover = 0x200,
            DataTriggerRollunder = 0x400,
            DataTriggerIndex = 0x800,
            DataTriggerIncrease = 0x1000,
            DataTriggerDecrease = 0x2000,
            QuadratureX1 = 0x4000,
            QuadratureX2 = 0x8000,
            QuadratureX4 = 0xC000,
            CounterModeRangeLimit = 0x00010000,
            CounterModeNonRecycle = 0x00020000,
            CounterModeModuloN = 0x00030000,
            CounterEnabled = 0x00040000,
            InvertBDirection = 0x00080000,
            IndexEnabled = 0x00100000,
            IndexInvert = 0x00200000,
            IndexPresetOn = 0x00400000,
            DataTriggerCaptureEnabled = 0x00800000,
            /// <summary>
            /// 0xffff90 keeps bit 4 (IndexEnableOnMatch) and bits 7 through 23. GetControlMode
            /// masks the raw value with it, so bits 0–3, 5, 6 and 24–31 never appear in the enum
            /// result.
            /// </summary>
            AllControlBitsMask = 0xffff90,
        }

        /// <summary>
        /// The low byte enables triggering for input bits 0 to 7, and the high byte selects the
        /// rising edge for the same bits. Bit n's edge flag is its enable flag shifted left by 8;
        /// for example, Bit3Enabled is 0x08 and Bit3RisingEdge is 0x800.
        /// </summary>
        [Flags]
        public enum DigitalInputTriggering : uint
        {
            NothingSet = 0x00,
            Bit0Enabled = 0x00000001,
            Bit1Enabled = 0x00000002,
            Bit2Enabled = 0x00000004,
            Bit3Enabled = 0x00000008,
            Bit4Enabled = 0x00000010,
            Bit5Enabled = 0x00000020,
            Bit6Enabled = 0x00000040,
            Bit7Enabled = 0x00000080,
            Bit0RisingEdge = 0x00000100,
            Bit1RisingEdge = 0x00000200,
            Bit2RisingEdge = 0x00000400,
            Bit3RisingEdge = 0x00000800,
            Bit4RisingEdge = 0x00001000,
            Bit5RisingEdge = 0x00002000,
            Bit6RisingEdge = 0x00004000,
            Bit7RisingEdge = 0x00008000,
            AllTriggerBitsMask = 0x0000ffff
        }

		/// <summary>
		/// Does no work. The device number stays 0 and the driver is untouched until a method is
		/// called.
		/// </summary>
		public USB4()
		{
		}

		/// <summary>
		/// Loop condition for Worker. Start sets it before creating the thread, and Stop clears it.
		/// </summary>
		private bool mKeepThreadRunning =  true;

		/// <summary>
		/// Cached counts compared by ReadEncoderCounts. Starting at zero means a first read of four
		/// zeros raises no OnCountChanged until a count moves or ForceUpdate is called.
		/// </summary>
		private UInt32[] mCounts = {0,0,0,0};
        /// <summary>
        /// Per-channel A2D values last reported through OnA2DChanged. They start at zero, so the
        /// first reading only counts as a change if it is at least A2DThreshold away from 0.
        /// </summary>
        private UInt16[] mA2DValue = { 0, 0, 0, 0 };
        /// <summary>
        /// The smallest absolute change, in raw A2D units, that ReadAnalog treats as a change. The
        /// default of 1 reports any difference.
        /// </summary>
        private UInt16 mA2DThreshold = 1;

		/// <summary>
		/// Milliseconds Worker sleeps after each full pass. It is bounded by the Interval setter.
		/// </summary>
		private int mInterval = 5;

        /// <summary>
        /// With these starting values, the first pass reports a FIFO that is non-empty or disabled.
        /// An empty, enabled FIFO stays unreported until something changes or ForceUpdate is
        /// called.
        /// </summary>
        private bool mIsFIFOEmpty = true;
        private bool mIsFIFOEnabled = true;

        /// <summary>
        /// The lock is static, so it serializes driver calls across every USB4 instance in the
        /// process, not just one board. C# lock is reentrant on the owning thread, which lets the
        /// poll helpers call locked wrappers while already holding it.
        /// </summary>
        private static object mThisLock = new object();

        /// <summary>
        /// Selects the native read used by ReadEncoderCounts: CaptureTimeAndCounts when true,
        /// ReadUnlatchedTimeAndCounts when false.
        /// </summary>
        private bool mSynchronizedCapture = false;

        private Thread mThreadedListener = null;

        /// <summary>
        /// Starts the poller only when DeviceCount returns more than 0. Otherwise it returns false
        /// and starts nothing. DeviceCount also overwrites LastError with the count. The thread
        /// runs at AboveNormal priority and receives this instance as its argument.
        /// </summary>
        public bool Start()
        {
            bool result = false;
            if (DeviceCount() > 0)
            {
                mKeepThreadRunning = true;
                mThreadedListener = new Thread(Worker);
                mThreadedListener.Name = "USB4 Listener";
                mThreadedListener.Priority = ThreadPriority.AboveNormal;
                mThreadedListener.Start(this);
                result = true;
            }
            return result;
        }

        /// <summary>
        /// Clears the loop flag, then waits up to 1000 ms for Worker to finish its current pass and
        /// leave the loop. The wait can end before the thread has exited. The thread reference is
        /// cleared only when the thread was still alive at the check.
        /// </summary>
        public void Stop()
        {
            if (mThreadedListener != null)
            {
                mKeepThreadRunning = false;
                if (mThreadedListener.IsAlive)
                {
                    mThreadedListener.Join(1000);
                    mThreadedListener = null;
                }
            }
        }

        /// <summary>
        /// objP is the instance that Start passed, so thisUsb and this refer to the same object.
        /// The loop flag is checked only between passes, so a pass in progress finishes before Stop
        /// takes effect.
        /// </summary>
        private void Worker(object objP)
        {
            USB4 thisUsb = (USB4)objP;

            // Continuously poll the USB4 board until instructed to stop.
            while (thisUsb.mKeepThreadRunning)
            {
                // An exception ends the current pass and skips the sleep, so the next pass starts
                // immediately. The message is kept in mLastErrorString.
                try
                {
                    // A ForceUpdate that arrives during this pass is kept for the next one.
                    bool bForced = mForceUpdate;
                    // The helpers run in a fixed order. ReadFIFOBufferEnabledFlag runs last and
                    // depends on m_sLastResult as set by its own register read, not by the helpers
                    // before it.
                    ReadEncoderCounts();
                    ReadAnalog();
                    ReadInput();
                    ReadOutput();
                    ReadFIFOBufferCount();
                    ReadFIFOBufferEnabledFlag();
                    // If the flag was already set when the pass began, every helper in this pass
                    // saw it. Each subscribed event whose read succeeded has therefore fired once,
                    // whether or not its value changed.
                    if (bForced)
                    {
                        mForceUpdate = false;
                    }
                    Thread.Sleep(Interval);
                }
                catch (Exception e)
                {
                    mLastErrorString = e.Message;
                }
            }
        }

        /// <summary>
        /// Read by ReadEncoderCounts on each pass, so a change takes effect at the next count read
        /// without restarting the poller.
        /// </summary>
        public bool SynchronizedCapture
        {
            get
            {
                return mSynchronizedCapture;
            }

            set
            {
                mSynchronizedCapture = value;
            }
        }

        /// <summary>
        /// Values outside 1 to 10000 ms are ignored without error, leaving the previous interval.
        /// For example, setting 0 keeps the default of 5.
        /// </summary>
        public int Interval
        {
            get
            {
                return mInterval;
            }
            set
            {
                if ((value > 0) && (value < 10001))
                {
                    mInterval = value;
                }
            }
        }

        /// <summary>
        /// Accepts only 1 through 4094. Any other value, including 0, is silently ignored and the
        /// threshold keeps its previous value.
        /// </summary>
        public UInt16 A2DThreshold
        {
            get
            {
                return mA2DThreshold;
            }
            set
            {
                if ((value > 0) && (value < 4095))
                {
                    mA2DThreshold = value;
                }
            }
        }

        /// <summary>
        /// Set by ForceUpdate on any thread and cleared by Worker. While it is true, each poll
        /// helper raises its event even when nothing changed.
        /// </summary>
        private bool mForceUpdate=false;

        /// <summary>
        /// Only sets a flag. With no poller running the flag stays set, so the first pass after the
        /// next Start reports every subscribed value.
        /// </summary>
        public void ForceUpdate()
        {
            mForceUpdate = true;
        }

        /// <summary>
        /// Reads the four counts only when OnCountChanged has subscribers, which saves driver calls
        /// otherwise. Returns false when the read fails or throws, else true once the block completes.
        /// </summary>
        private bool ReadEncoderCounts()
        {
            // Stays false if the block throws. Otherwise it becomes true once the block completes,
            // including when OnCountChanged has no subscribers and nothing was read.
            bool result=false;
            lock (mThisLock)
            {
                try
                {
                    if (OnCountChanged != null)
                    {
                        // A fresh array on each call, so the driver writes into a local buffer and
                        // mCounts changes only through the comparison loop below.
                        UInt32[] counts = new UInt32[MAX_ENCODERS];
                        UInt32 timeStamp = 0;
                        bool bChanged = false;
                        bool bRead;

                        if (mSynchronizedCapture)
                        {
                            bRead = CaptureTimeAndCounts(counts, out timeStamp);
                        }
                        else
                        {
                            bRead = ReadUnlatchedTimeAndCounts(counts, out timeStamp);
                        }
                        // A failed read, e.g. of an unplugged board, leaves the cache as it was and
                        // raises no event.
                        if (!bRead)
                        {
                            return false;
                        }
                        // Copies only the entries that differ into mCounts. For example, a cache
                        // of {5,0,0,0} and a read of {5,7,0,0} updates index 1 and marks the pass
                        // as changed.
                        for (short i = 0;i< MAX_ENCODERS; i++)
                        {
                            if (mCounts[i] != counts[i])
                            {
                                mCounts[i] = counts[i];
                                bChanged = true;
                            }
                        }

                        // Passes the cached mCounts array together with this read's timestamp.
                        // With ForceUpdate set, the event fires even when all four counts are
                        // unchanged.
                        if ((bChanged) || (mForceUpdate))
                        {
                            OnCountChanged(
                                new CountAndTimeChangeEventArgs(m_sDeviceNo, mCounts, timeStamp)
                                );
                        }
                    }
                    result = true;
                }
                catch (Exception ex)
                {
                    mLastErrorString = "Failed to read USB4 encoder counts: " + ex.Message;
                }
            }
            return result;
        }

        /// <summary>
        /// Reads the four A2D channels only when OnA2DChanged has subscribers, and raises one event
        /// for the whole set. The value returned is the result of the last channel read, and it
        /// stays false when there are no subscribers.
        /// </summary>
        private bool ReadAnalog()
        {
            bool result = false;
            lock (mThisLock)
            {
                try
                {
                    if (OnA2DChanged != null)
                    {
                        UInt16[] A2DReadingValue = new UInt16[MAX_ADC_CHANNELS];
                        bool changed = false;
                        for (short A2DChannel = 0; A2DChannel < MAX_ADC_CHANNELS; A2DChannel++)
                        {
                            result = GetA2D(A2DChannel, out A2DReadingValue[A2DChannel]);
                            // The UInt16 operands are promoted to int before subtraction, so a
                            // falling value gives a negative difference that Math.Abs handles. For
                            // example, with a threshold of 10 and a cached 2000, a reading of 2005
                            // is ignored but 1988 (difference 12) is accepted. A channel whose
                            // read fails keeps its cached value.
                            if (result && ((Math.Abs(A2DReadingValue[A2DChannel] - mA2DValue[A2DChannel]) >= mA2DThreshold) || (mForceUpdate)))
                            {
                                mA2DValue[A2DChannel] = A2DReadingValue[A2DChannel];
                                changed = true;
                            }
                        }
                        // Channels that moved less than the threshold send their older cached
                        // value in the event, not this pass's reading.
                        if (changed)
                        {
                            OnA2DChanged(
                                new A2DChangeEventArgs(m_sDeviceNo, mA2DValue)
                                );
                        }
                    }
                }
                catch (Exception ex)
                {
                    mLastErrorString = "Failed to read USB4 input port: " + ex.Message;
                }
            }
            return result;
        }

        /// <summary>
        /// Reads the input port only when OnInputChanged has subscribers. The value returned is the
        /// status of that read, and it stays false with no subscribers.
        /// </summary>
        private bool ReadInput()
        {
            bool result = false;
            // Starts from the cached byte, so the comparison below has a defined value to work
            // with.
            byte readInput = mInput;
            lock (mThisLock)
            {
                try
                {
                    if (OnInputChanged != null)
                    {
                        result = ReadInputPortRegister(out readInput);
                        if ((mInput != readInput) || (mForceUpdate))
                        {
                            mInput = readInput;
                            OnInputChanged(new ByteChangeEventArgs(m_sDeviceNo, mInput));
                        }
                    }
                }
                catch (Exception ex)
                {
                    mLastErrorString = "Failed to read USB4 input port: " + ex.Message;
                }
            }
            return result;
        }

        /// <summary>
        /// Mirrors ReadInput for the output port, comparing against mOutput and raising
        /// OnOutputChanged.
        /// </summary>
        private bool ReadOutput()
        {
            bool result = false;
            byte readOutput = mOutput;
            lock (mThisLock)
            {
                try
                {
                    if (OnOutputChanged != null)
                    {
                        result = ReadOutputPortRegister(out readOutput);
                        if ((mOutput != readOutput) || (mForceUpdate))
                        {
                            mOutput = readOutput;
                            OnOutputChanged(new ByteChangeEventArgs(m_sDeviceNo, mOutput));
                        }
                    }
                }
                catch (Exception ex)
                {
                    mLastErrorString = "Failed to read USB4 output port: " + ex.Message;
                }
            }
            return result;
        }

        /// <summary>
        /// Makes two driver calls per pass: IsFIFOBufferEmpty, then GetFIFOBufferCount. Only the
        /// second decides the value returned and whether an event can fire.
        /// </summary>
        private bool ReadFIFOBufferCount()
        {
            bool result=false;
            lock (mThisLock)
            {
                try
                {
                    if (OnFIFOBufferCountChanged != null)
                    {
                        bool newEmptyState = IsFIFOBufferEmpty();
                        UInt32 newBufferCount = 0;

                        result = GetFIFOBufferCount(out newBufferCount);
                        // Fires when emptiness changes, when a non-empty count differs from the
                        // cached one after the +2 adjustment, or when forced. For example, a
                        // cached 12 and a reported 10 give 12 == 10 + 2, so nothing fires; a
                        // reported 11 fires with 13.
                        if (result && ((mIsFIFOEmpty!=newEmptyState) || ((!newEmptyState) && (mFIFOBufferCount != newBufferCount + 2)) || (mForceUpdate)))
                        {
                            mIsFIFOEmpty = newEmptyState;
                            if (!newEmptyState)
                            {
                                // Add two since the buffer is never reported as 0 unless it's empty.
                                newBufferCount += 2;
                            }
                            // A count read while the buffer is empty is stored without the +2
                            // adjustment.
                            mFIFOBufferCount = newBufferCount;
                            OnFIFOBufferCountChanged(
                                new CountChangeEventArgs(m_sDeviceNo, mFIFOBufferCount)
                                );
                        }
                    }
                }
                catch (Exception ex)
                {
                    mLastErrorString = "Failed to read the USB4 FIFO buffer count: " + ex.Message;
                }
            }
            return result;
        }

        private bool ReadFIFOBufferEnabledFlag()
        {
            bool result = false;
            lock (mThisLock)
            {
                try
                {
                    if (OnFIFOBufferEnableChanged != null)
                    {
                        // IsFIFOEnabled goes through ReadRegister, which sets m_sLastResult. The
                        // condition below reads that status to tell a failed read from a disabled
                        // FIFO.
                        bool newEnabledState = IsFIFOEnabled();
                        // A failed register read gives false, which is no state to report.
                        if ((m_sLastResult == SUCCESS) && ((mIsFIFOEnabled != newEnabledState) || (mForceUpdate)))
                        {
                            mIsFIFOEnabled = newEnabledState;
                            OnFIFOBufferEnableChanged(
                                new BooleanChangeEventArgs(m_sDeviceNo, mIsFIFOEnabled)
                                );
                        }
                    }
                }
                catch (Exception ex)
                {
                    mLastErrorString = "Failed to read USB4 input port: " + ex.Message;
                }
            }
            return result;
        }

		/// <summary>
		/// The pattern most wrappers follow: call the import under mThisLock, keep its status in
		/// m_sLastResult, and return whether it equals SUCCESS. The caller's array receives
		/// MAX_ENCODERS counts and uiTimeStamp the matching timestamp.
		/// </summary>
		public bool CaptureTimeAndCounts(UInt32 [] uiCountArray, out UInt32 uiTimeStamp)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_CaptureTimeAndCounts(m_sDeviceNo, uiCountArray, out uiTimeStamp);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// sEncoder is passed to the driver unchanged; this wrapper does not range-check it against
		/// MAX_ENCODERS.
		/// </summary>
		public bool ClearCapturedStatus(short sEncoder)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ClearCapturedStatus(m_sDeviceNo, sEncoder);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ClearDigitalInputTriggerStatus()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ClearDigitalInputTriggerStatus(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ClearFIFOBuffer()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ClearFIFOBuffer(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Returns the driver's short directly instead of a bool, and also stores it in
		/// m_sLastResult. After this call LastError holds a device count rather than a status.
		/// Start treats any value above 0 as devices present.
		/// </summary>
		public short DeviceCount()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_DeviceCount();
			}
			return m_sLastResult;
		}

		public bool DisableFIFOBuffer()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_DisableFIFOBuffer(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool EnableFIFOBuffer()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_EnableFIFOBuffer(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// ReadAnalog calls this while already holding mThisLock. The reentrant lock lets this
		/// nested acquire succeed on the same thread.
		/// </summary>
		public bool GetA2D(short sA2DChannel, out UInt16 uiA2DValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetA2D(m_sDeviceNo, sA2DChannel, out uiA2DValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetA2DSamplingFrequency(out UInt16 usSamplingFrequency)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetA2DSamplingFrequency(m_sDeviceNo, out usSamplingFrequency);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetCaptureEnabled(short sEncoder, out bool bCapturedEnabled)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetCaptureEnabled(m_sDeviceNo, sEncoder, out bCapturedEnabled);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetControlMode(short sEncoder, out UInt32 uiControlMode)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetControlMode(m_sDeviceNo, sEncoder, out uiControlMode);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Masks the raw word with AllControlBitsMask. For example, 0x0004C00F becomes 0x4C000,
		/// which is CounterEnabled | QuadratureX4. It returns false both on a failed call and when
		/// no masked bit is set, so a false result can come with a LastError of SUCCESS.
		/// </summary>
		public bool GetControlMode(short sEncoder, out EncoderControlMode encoderControlMode)
		{
            encoderControlMode = EncoderControlMode.NothingSet;
            lock (mThisLock)
            {
                UInt32 controlMode;
                m_sLastResult = USB4_GetControlMode(m_sDeviceNo, sEncoder, out controlMode);
                if (m_sLastResult == SUCCESS)
                {
                    encoderControlMode = (EncoderControlMode)(controlMode & (uint)EncoderControlMode.AllControlBitsMask);
                }
            }
            return ((m_sLastResult == SUCCESS) && (encoderControlMode != EncoderControlMode.NothingSet));
		}

		public bool GetCount(short sEncoder, out UInt32 ulCountValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetCount(m_sDeviceNo, sEncoder, out ulCountValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetCounterEnabled(short sEncoder, out bool bCounterEnabled)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetCounterEnabled(m_sDeviceNo, sEncoder, out bCounterEnabled);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetCounterMode(short sEncoder, out Int16 sCounterMode)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetCounterMode(m_sDeviceNo, sEncoder, out sCounterMode);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetDeviceNo(byte yModuleAddress, out Int16 sDeviceNo)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetDeviceNo(yModuleAddress, out sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// The caller supplies both arrays, declared in the import with eight elements. The driver
		/// writes into them in place.
		/// </summary>
		public bool GetDigitalInputTriggerConfig(
                bool[] bEnableTriggerArray, 
                bool[] bTriggerOnRisingEdgeArray)
		{
			lock(mThisLock)
			{
                m_sLastResult = USB4_GetDigitalInputTriggerConfig(m_sDeviceNo, bEnableTriggerArray, bTriggerOnRisingEdgeArray);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Reads INPUT_TRIGGER_CONTROL_REGISTER into a local status, so unlike most wrappers it
		/// leaves LastError untouched. It keeps the low 16 bits; for example, 0x00010101 gives
		/// Bit0Enabled | Bit0RisingEdge. It returns false both on a failed read and when no trigger
		/// bit is set.
		/// </summary>
		public bool GetDigitalInputTriggerConfig(out DigitalInputTriggering digitalInputTriggeringFlags)
		{
            digitalInputTriggeringFlags = DigitalInputTriggering.NothingSet;
            UInt32 registerValue=0;
            short readResult;
            lock(mThisLock)
            {
                readResult = USB4_ReadRegister(m_sDeviceNo, USB4.INPUT_TRIGGER_CONTROL_REGISTER, out registerValue);
            }
            if (readResult == SUCCESS)
            {
                digitalInputTriggeringFlags = (USB4.DigitalInputTriggering)(registerValue & (uint)DigitalInputTriggering.AllTriggerBitsMask);
            }
            return ((readResult == SUCCESS) && (digitalInputTriggeringFlags!=DigitalInputTriggering.NothingSet ));
		}

		public bool GetDigitalInputTriggerStatus(bool[] bInputTriggerStatusArray)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetDigitalInputTriggerStatus(m_sDeviceNo, bInputTriggerStatusArray);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetDriverBuildNumber(out byte yVersion)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetDriverBuildNumber(m_sDeviceNo, out yVersion);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetEnableIndex(short sEncoder, out bool bIndexEnabled)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetEnableIndex(m_sDeviceNo, sEncoder, out bIndexEnabled);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Any nonzero byte from the driver counts as stopped, so values 1 and 0xFF both set
		/// isEStopped to true.
		/// </summary>
		public bool GetEStopBit(out bool isEStopped)
		{
            lock (mThisLock)
            {
                byte yEStopBit = 0;
                m_sLastResult = USB4_GetEStopBit(m_sDeviceNo, out yEStopBit);
                isEStopped = (yEStopBit != 0);
            }
			return (m_sLastResult == SUCCESS);
		}

		public bool GetFactoryInfo(out UInt16 usModel, out UInt16 usVersion, out UInt32 uiSerialNumber, out byte yMonth, out byte yDay, out UInt16 usYear)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetFactoryInfo(m_sDeviceNo, out usModel, out usVersion, out uiSerialNumber, out yMonth, out yDay, out usYear);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Returns the raw driver count. ReadFIFOBufferCount adds 2 to non-empty counts before
		/// reporting them, so event values and this method's output can differ by 2.
		/// </summary>
		public bool GetFIFOBufferCount(out UInt32 uiFIFOBufferCount)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetFIFOBufferCount(m_sDeviceNo, out uiFIFOBufferCount);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetForward(short sEncoder, out bool bForward)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetForward(m_sDeviceNo, sEncoder, out bForward);
			}
			return (m_sLastResult == SUCCESS);
		}

        public bool GetInvertIndex(short sEncoder, out bool bInvertIndex)
        {
            lock (mThisLock)
            {
                m_sLastResult = USB4_GetInvertIndex(m_sDeviceNo, sEncoder, out bInvertIndex);
            }
            return (m_sLastResult == SUCCESS);
        }

        public bool GetInvertOutput(out bool bInvertOutput)
        {
            lock (mThisLock)
            {
                m_sLastResult = USB4_GetInvertOutput(m_sDeviceNo, out bInvertOutput);
            }
            return (m_sLastResult == SUCCESS);
        }

		public bool GetMatch(short sEncoder, out UInt16 usMatchValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetMatch(m_sDeviceNo, sEncoder, out usMatchValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetModuleAddress(out byte yModuleAddress)
		{
			lock(mThisLock)
			{
                m_sLastResult = USB4_GetModuleAddress(m_sDeviceNo, out yModuleAddress);
			}
			return (m_sLastResult == SUCCESS);
		}

        public bool GetMultiplier(short sEncoder, out short sMultiplier)
        {
            lock (mThisLock)
            {
                m_sLastResult = USB4_GetMultiplier(m_sDeviceNo, sEncoder, out sMultiplier);
            }
            return (m_sLastResult == SUCCESS);
        }

        /// <summary>
        /// bTriggerOutSignalDrivesOutputPinArray receives five entries, as the import declares.
        /// yTriggerSignalLengthCode is returned as a raw code.
        /// </summary>
        public bool GetOutputPortConfig(
                bool[] bTriggerOutSignalDrivesOutputPinArray,
                out byte yTriggerSignalLengthCode)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetOutputPortConfig(m_sDeviceNo, bTriggerOutSignalDrivesOutputPinArray, out yTriggerSignalLengthCode);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetPresetOnIndex(short sEncoder, out bool bPresetOnIndex)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetPresetOnIndex(m_sDeviceNo, sEncoder, out bPresetOnIndex);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetPresetValue(short sEncoder, out UInt32 uiPresetValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetPresetValue(m_sDeviceNo, sEncoder, out uiPresetValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetPWM(short sPWMChannel, out UInt32 uiPulseWidth, out UInt32 uiPulsePeriod)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetPWM(m_sDeviceNo, sPWMChannel, out uiPulseWidth, out uiPulsePeriod);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetPWMConfig(out byte yDivisor, out byte yCaptureToFIFOFlags)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetPWMConfig(m_sDeviceNo, out yDivisor, out yCaptureToFIFOFlags);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetROM_ID(out byte yROM_ID)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetROM_ID(m_sDeviceNo, out yROM_ID);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetRPM(short sEncoder, out float fRPM)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetRPM(m_sDeviceNo, sEncoder, out fRPM);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetSamplesRemaining(out UInt32 uiSampleRemaing)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetSamplesRemaining(m_sDeviceNo, out uiSampleRemaing);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetSamplesToCollect(out UInt32 uiSamplesToCollect)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetSamplesToCollect(m_sDeviceNo, out uiSamplesToCollect);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetSamplingRateCounter(out UInt32 uiSamplingRateCounter)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetSamplingRateCounter(m_sDeviceNo, out uiSamplingRateCounter);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetSamplingRateMultiplier(out UInt32 uiSamplingRateMultiplier)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetSamplingRateMultiplier(m_sDeviceNo, out uiSamplingRateMultiplier);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetStatus(short sEncoder, out UInt32 uiStatus)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetStatus(m_sDeviceNo, sEncoder, out uiStatus);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetStatusEx(short sEncoder, out bool bDecreaseDetected, out bool bIncreaseDetected, out bool bIndexDetected, out bool bRollunderDetected, out bool bRolloverDetected, out bool bMatchDetected, out bool bZeroDetected)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetStatusEx(m_sDeviceNo, sEncoder, out bDecreaseDetected, out bIncreaseDetected, out bIndexDetected, out bRollunderDetected, out bRolloverDetected, out bMatchDetected, out bZeroDetected);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// The caller allocates each array, declared in the import with eight elements. The driver
		/// fills them together with the out scalars.
		/// </summary>
		public bool GetTimeBasedLogSettings(
                byte[] yInputTrigger1Array, 
                out byte yInputTrig1And, 
                byte[] yInputTrigger2Array, 
                out byte yInputTrig2And, 
                byte[] yADCTrigger, 
                UInt16[] usADCThreshold, 
                byte[] yPWMTrigger, 
                UInt32[] uiPWMThreshold, out byte yEncoderChannels, out UInt32 uiNumberOfSamples)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTimeBasedLogSettings(m_sDeviceNo, yInputTrigger1Array, out yInputTrig1And, yInputTrigger2Array, out yInputTrig2And, yADCTrigger, usADCThreshold, yPWMTrigger, uiPWMThreshold, out yEncoderChannels, out uiNumberOfSamples);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Accepts signed arrays and returns the sample count as int. The signed arrays are
		/// reinterpreted as unsigned arrays of the same element size and passed straight to the
		/// import.
		/// </summary>
		public bool GetTimeBasedLogSettings_vb(
            ref byte[] yInputTrigger1Array,
            out byte yInputTrig1And,
            ref byte[] yInputTrigger2Array,
            out byte yInputTrig2And,
            ref byte[] yADCTrigger,
            ref short[] sADCThreshold,
            ref byte[] yPWMTrigger,
            ref int[] iPWMThreshold,
                out byte yEncoderChannels, out int iNumberOfSamples)
		{
			lock(mThisLock)
			{
                // The cast through object reinterprets the same short[] as UInt16[], which the CLR
                // allows for same-size integer arrays. No new array is made, so the driver writes
                // into the caller's array.
                UInt16[] usADCThreshold = (UInt16[])(object)sADCThreshold;
                UInt32[] uiPWMThreshold = (UInt32[])(object)iPWMThreshold;
                UInt32 uiNumberOfSamples;
				m_sLastResult = USB4_GetTimeBasedLogSettings(m_sDeviceNo, yInputTrigger1Array, out yInputTrig1And, yInputTrigger2Array, out yInputTrig2And, yADCTrigger, usADCThreshold, yPWMTrigger, uiPWMThreshold, out yEncoderChannels, out uiNumberOfSamples);
                // An unchecked conversion: a count above int.MaxValue, for example 0x80000000,
                // comes back negative.
                iNumberOfSamples = (int)uiNumberOfSamples;
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTimeStamp(out UInt32 uiTimeStamp)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTimeStamp(m_sDeviceNo, out uiTimeStamp);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnDecrease(short sEncoder, out bool bTriggerOnDecrease)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnDecrease(m_sDeviceNo, sEncoder, out bTriggerOnDecrease);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnIncrease(short sEncoder, out bool bTriggerOnIncrease)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnIncrease(m_sDeviceNo, sEncoder, out bTriggerOnIncrease);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnIndex(short sEncoder, out bool bTriggerOnIndex)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnIndex(m_sDeviceNo, sEncoder, out bTriggerOnIndex);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnMatch(short sEncoder, out bool bTriggerOnMatch)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnMatch(m_sDeviceNo, sEncoder, out bTriggerOnMatch);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnRollover(short sEncoder, out bool bTriggerOnRollover)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnRollover(m_sDeviceNo, sEncoder, out bTriggerOnRollover);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnRollunder(short sEncoder, out bool bTriggerOnRollunder)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnRollunder(m_sDeviceNo, sEncoder, out bTriggerOnRollunder);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetTriggerOnZero(short sEncoder, out bool bTriggerOnZero)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetTriggerOnZero(m_sDeviceNo, sEncoder, out bTriggerOnZero);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool GetVersion(out UInt16 usVersion)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_GetVersion(m_sDeviceNo, out usVersion);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Besides returning the status, keeps the driver's reported device count in
		/// m_sDeviceCount.
		/// </summary>
		public bool Initialize()
		{
			lock(mThisLock)
			{
                Int16 tempDeviceCount = 0;
                m_sLastResult = USB4_Initialize(out tempDeviceCount);
                m_sDeviceCount = tempDeviceCount;
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// The status of the latest call that set m_sLastResult on any thread, or a device count
		/// after DeviceCount.
		/// </summary>
		public short LastError
		{
			get
			{
				return m_sLastResult;
			}
		}

		/// <summary>
		/// Holds only exception text. A driver call that returns a nonzero status does not change
		/// it, so check LastError for those.
		/// </summary>
		public String LastErrorString
		{
			get
			{
				return mLastErrorString;
			}
		}

		/// <summary>
		/// Neither locked nor validated. The new value applies to the next driver call made by any
		/// thread, including the poller's.
		/// </summary>
		public short DeviceNo
		{
			get
			{
				return m_sDeviceNo;
			}
			set
			{
				m_sDeviceNo = value;
			}
		}

		/// <summary>
		/// The native call returns the answer as bool and the status through returnCode, which is
		/// copied into m_sLastResult after the lock is released. A false result alone cannot
		/// distinguish a non-empty buffer from a failed query; check LastError.
		/// </summary>
		public bool IsFIFOBufferEmpty()
		{
            bool result=false;
            short returnCode=0;
            lock (mThisLock)
            {
                result = USB4_IsFIFOBufferEmpty(m_sDeviceNo, out returnCode);
            }
            m_sLastResult = returnCode;
			return result;
		}

		/// <summary>
		/// Same shape as IsFIFOBufferEmpty: the bool is the answer, and LastError says whether the
		/// query itself succeeded.
		/// </summary>
		public bool IsFIFOBufferFull()
		{
			bool result = false;
			short returnCode=0;
			lock(mThisLock)
			{
				result = USB4_IsFIFOBufferFull(m_sDeviceNo, out returnCode);
			}
			m_sLastResult = returnCode;
			return result;
		}

        /// <summary>
        /// Reads FIFO_ON_OFF_REGISTER and tests bit 0x100. For example, 0x100 or 0x1FF gives true
        /// and 0xFF gives false. A failed read also gives false, with the failure left in
        /// LastError.
        /// </summary>
        public bool IsFIFOEnabled()
        {
			bool result = false;
            UInt32 registerValue = 0;
            lock(mThisLock)
            {
                if (ReadRegister(USB4.FIFO_ON_OFF_REGISTER, out registerValue))
                {
                    result = ((registerValue & 0x00000100) == 0x00000100);
                }
            }
			return result;
        }

		public bool PresetCount(short sEncoder)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_PresetCount(m_sDeviceNo, sEncoder);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// An exception from the native call is recorded in LastErrorString, LastError then reads
		/// FATAL_ERROR and the call returns false.
		/// </summary>
		public bool ReadFIFOBuffer(ref Int32 iSize, UInt32[] uiTimeStampArray, UInt32[] uiCount0Array, UInt32[] uiCount1Array, UInt32[] uiCount2Array, UInt32[] uiCount3Array, byte[] yStatus0Array, byte[] yStatus1Array, byte[] yStatus2Array, byte[] yStatus3Array, byte[] yInputArray, byte[] yEStopArray, UInt32[] uiADC0Array, UInt32[] uiADC1Array, UInt32[] uiADC2Array, UInt32[] uiADC3Array, UInt32 uiReadTimeout)

		{
			// Unlike the other wrappers, this one catches exceptions from its import and turns
			// them into the FATAL_ERROR status.
			lock(mThisLock)
			{
                try
                {
                    m_sLastResult = USB4_ReadFIFOBuffer(m_sDeviceNo, ref iSize, uiTimeStampArray, uiCount0Array, uiCount1Array, uiCount2Array, uiCount3Array, yStatus0Array, yStatus1Array, yStatus2Array, yStatus3Array, yInputArray, yEStopArray, uiADC0Array, uiADC1Array, uiADC2Array, uiADC3Array, uiReadTimeout);
                }
                catch(Exception e)
                {
                    mLastErrorString = e.Message;
                    m_sLastResult = FATAL_ERROR;
                }
			}
			uiReadTimeout = 0;
			return (m_sLastResult == SUCCESS);
		}

        /// <summary>
        /// fbrArray should come from FIFOBufferRecord.CreateArray so each element's inline arrays
        /// have their declared lengths. uiSize is passed by ref to the driver.
        /// </summary>
        public bool ReadFIFOBufferStruct(ref UInt32 uiSize, FIFOBufferRecord [] fbrArray, UInt32 uiReadTimeout)
		{
			lock(mThisLock)
			{
                m_sLastResult = USB4_ReadFIFOBufferStruct(m_sDeviceNo, ref uiSize, fbrArray, uiReadTimeout);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ReadInputPortRegister(out byte yInputPortValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadInputPortRegister(m_sDeviceNo, out yInputPortValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ReadOutputLatch(short sEncoder, out UInt32 uiOutputLatch)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadOutputLatch(m_sDeviceNo, sEncoder, out uiOutputLatch);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ReadOutputPortRegister(out byte yOutputPortValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadOutputPortRegister(m_sDeviceNo, out yOutputPortValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// General register access by number, taking either the register constants or a cast
		/// Registers value. IsFIFOEnabled relies on this call setting m_sLastResult.
		/// </summary>
		public bool ReadRegister(short sRegister, out UInt32 uiRegisterValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadRegister(m_sDeviceNo, sRegister, out uiRegisterValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ReadSavedParameters()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadSavedParameters(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ReadTimeAndCounts(UInt32 [] uiCountArray, out UInt32 uiTimeStamp)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadTimeAndCounts(m_sDeviceNo, uiCountArray, out uiTimeStamp);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// For callers holding Int32 arrays. Counts up to MAX_COUNT (16777215) fit in a positive
		/// Int32, so the reinterpreted values read the same either way.
		/// </summary>
		public bool ReadTimeAndCountsVB(Int32 [] iCountArray, out UInt32 uiTimeStamp)
		{
			lock(mThisLock)
			{
                // The object cast reinterprets the caller's Int32[] as UInt32[] without creating a
                // new array, so the driver writes directly into iCountArray.
                UInt32[] uiCountArray = (UInt32 [])(object) iCountArray;
				m_sLastResult = USB4_ReadTimeAndCounts(m_sDeviceNo, uiCountArray, out uiTimeStamp);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool ReadTimeStamp(out UInt32 uiTimeStamp)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadTimeStamp(m_sDeviceNo, out uiTimeStamp);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// ReadEncoderCounts uses this unless SynchronizedCapture is set. It fills MAX_ENCODERS
		/// entries of uiCountArray and sets uiTimeStamp.
		/// </summary>
		public bool ReadUnlatchedTimeAndCounts(UInt32 [] uiCountArray, out UInt32 uiTimeStamp)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadUnlatchedTimeAndCounts(m_sDeviceNo, uiCountArray, out uiTimeStamp);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// yDataArray is declared in the import as 256 bytes. yStartAddress and yBytesToRead are
		/// passed unchecked.
		/// </summary>
		public bool ReadUserEEPROM(byte yStartAddress, byte yBytesToRead, byte[] yDataArray)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ReadUserEEPROM(m_sDeviceNo, yStartAddress, yBytesToRead, yDataArray);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool  ResetCount(short sEncoder)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ResetCount(m_sDeviceNo, sEncoder);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool  ResetTimeStamp()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_ResetTimeStamp(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool  RestoreFactoryParameters()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_RestoreFactoryParameters(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SaveParameters()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SaveParameters(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetA2DSamplingFrequency(short sSamplingFrequencyValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetA2DSamplingFrequency(m_sDeviceNo, sSamplingFrequencyValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetCaptureEnabled(short sEncoder, bool bCaptureEnabled)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetCaptureEnabled(m_sDeviceNo, sEncoder, bCaptureEnabled);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// usControlMode is a bit combination such as the CONTROL_BIT_* and CONTROL_BITS_*
		/// constants. For example, CONTROL_BIT_COUNTER_ENABLE | CONTROL_BITS_MULTIPLIER is 0x4C000.
		/// </summary>
		public bool SetControlMode(short sEncoder, uint usControlMode)
		{
			lock(mThisLock)
			{
                m_sLastResult = USB4_SetControlMode(m_sDeviceNo, sEncoder, usControlMode);			
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Re-enters mThisLock on the same thread and forwards the raw flag value. Unlike the
		/// matching GetControlMode overload, it applies no mask.
		/// </summary>
		public bool SetControlMode(short sEncoder, EncoderControlMode encoderControlMode)
		{
			lock (mThisLock)
			{
                return SetControlMode(sEncoder, (uint)encoderControlMode);
			}
		}

		public bool SetCount(short sEncoder, uint usCount)
		{
			lock(mThisLock)
			{
                m_sLastResult = USB4_SetCount(m_sDeviceNo, sEncoder, usCount);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetCounterMode(short sEncoder, ushort usCountMode)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetCounterMode(m_sDeviceNo, sEncoder, usCountMode);
			}
			return (m_sLastResult == SUCCESS);
		}

        /// <summary>
        /// This routine sets a D2A analog voltage level based on the input argument. 
        /// The D2A output is a 2-wire digitally controlled analog voltage from 0 to 3.3 vdc.
        /// This D2A out will follow Counter 3’s outputs. User must follow the protocol for the D2A channel that will be used for each user to get proper functionality.
        /// It is not recommended to use the D2A output for closed loop feedback control. 
        /// Due to mechanical resonance and elasticities in the system, using the D2A output for tuning control loops can drive the controlling system unstable.
        /// </summary>
        public bool SetD2A(short sChannel, UInt16 usD2AValue, bool bUpdateD2AChannelsNow)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetD2A(m_sDeviceNo, sChannel, usD2AValue, bUpdateD2AChannelsNow);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetD2AControlMode(byte yMode)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetD2AControlMode(m_sDeviceNo, yMode);
			}
			return (m_sLastResult == SUCCESS);
		}

        /// <summary>
        /// Both arrays are declared with eight elements in the import and are passed to the driver
        /// as input.
        /// </summary>
        public bool SetDigitalInputTriggerConfig(
                bool[] bEnableTriggerArray, 
                bool[] bTriggerOnRisingEdgeArray)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetDigitalInputTriggerConfig(m_sDeviceNo, bEnableTriggerArray, bTriggerOnRisingEdgeArray);
			}
			return (m_sLastResult == SUCCESS);
		}


		/// <summary>
		/// Writes the flag value to INPUT_TRIGGER_CONTROL_REGISTER without masking; WriteRegister
		/// sets LastError. For example, Bit2Enabled | Bit2RisingEdge writes 0x404.
		/// </summary>
		public bool SetDigitalInputTriggerConfig(DigitalInputTriggering digitalInputFlags)
		{
			lock(mThisLock)
			{
                return WriteRegister(INPUT_TRIGGER_CONTROL_REGISTER,(uint)digitalInputFlags);
			}
		}

		public bool SetCounterEnabled(short sEncoder, bool bCounterEnabled)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetCounterEnabled(m_sDeviceNo, sEncoder, bCounterEnabled);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetEnableIndex(short sEncoder, bool bIndexEnabled)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetEnableIndex(m_sDeviceNo, sEncoder, bIndexEnabled);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Converts the bool to the byte the import expects: true sends 1 and false sends 0.
		/// </summary>
		public bool SetEStopBit(bool isEStopped)
		{
			lock(mThisLock)
			{
                m_sLastResult = USB4_SetEStopBit(m_sDeviceNo, (byte)((isEStopped) ? 1 : 0));
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetForward(short sEncoder, bool bForward)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetForward(m_sDeviceNo, sEncoder, bForward);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetInvertIndex(short sEncoder, bool bInvertIndex)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetInvertIndex(m_sDeviceNo, sEncoder, bInvertIndex);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetInvertOutput(bool bInvertOutput)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetInvertOutput(m_sDeviceNo, bInvertOutput);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetMatch(short sEncoder, UInt32 uiMatchValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetMatch(m_sDeviceNo, sEncoder, uiMatchValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetModuleAddress(byte yModuleAddress)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetModuleAddress(m_sDeviceNo, yModuleAddress);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetMultiplier(short sEncoder, Int16 sMultiplier)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetMultiplier(m_sDeviceNo, sEncoder, sMultiplier);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Passes the five-slot int array straight to the driver; its length is not checked here.
		/// </summary>
		public bool SetOutputPortConfig(int[] bTriggerOutSignalDrivesOutputPinArray, byte ucTriggerSignalLengthCode)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetOutputPortConfig(m_sDeviceNo, bTriggerOutSignalDrivesOutputPinArray, ucTriggerSignalLengthCode);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetPresetOnIndex(short sEncoder, bool bPresetOnIndex)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetPresetOnIndex(m_sDeviceNo, sEncoder, bPresetOnIndex);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetPresetValue(short sEncoder, UInt32 uiPresetValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetPresetValue(m_sDeviceNo, sEncoder, uiPresetValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetPWMConfig(byte yDivisor, byte yCaptureToFIFOFlags)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetPWMConfig(m_sDeviceNo, yDivisor, yCaptureToFIFOFlags);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// The requested sample count is passed through unchanged. GetSamplesToCollect reads it
		/// back and GetSamplesRemaining reports what is left.
		/// </summary>
		public bool SetSamplesToCollect(uint uiSampleToCollect)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetSamplesToCollect(m_sDeviceNo, uiSampleToCollect);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetSamplingRateMultiplier(uint uiSamplingRateMultipler)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetSamplingRateMultiplier(m_sDeviceNo, uiSamplingRateMultipler);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// The array arguments are declared with eight elements each in the import. All values,
		/// including yEncoderChannels and uiNumberOfSamples, are passed through without checks.
		/// </summary>
		public bool SetTimeBasedLogSettings(
                byte[] yInputTrigger1Array, byte yInputTrig1And, 
                byte[] yInputTrigger2Array, byte yInputTrig2And, 
                byte[] yADCTriggerArray, 
                UInt16[] usADCThresholdArray, 
                byte[] yPWMTriggerArray, 
                UInt32[] uiPWMThresholdArray
                , byte yEncoderChannels, UInt32 uiNumberOfSamples)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTimeBasedLogSettings(m_sDeviceNo, yInputTrigger1Array, yInputTrig1And, yInputTrigger2Array, yInputTrig2And, yADCTriggerArray, usADCThresholdArray, yPWMTriggerArray, uiPWMThresholdArray, yEncoderChannels, uiNumberOfSamples);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnDecrease(short sEncoder, bool bTriggerOnDecrease)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnDecrease(m_sDeviceNo, sEncoder, bTriggerOnDecrease);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnIncrease(short sEncoder, bool bTriggerOnIncrease)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnIncrease(m_sDeviceNo, sEncoder, bTriggerOnIncrease);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnIndex(short sEncoder, bool bTriggerOnIndex)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnIndex(m_sDeviceNo, sEncoder, bTriggerOnIndex);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnMatch(short sEncoder, bool bTriggerOnMatch)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnMatch(m_sDeviceNo, sEncoder, bTriggerOnMatch);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnRollover(short sEncoder, bool bTriggerOnRollover)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnRollover(m_sDeviceNo, sEncoder, bTriggerOnRollover);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnRollunder(short sEncoder, bool bTriggerOnRollunder)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnRollunder(m_sDeviceNo, sEncoder, bTriggerOnRollunder);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool SetTriggerOnZero(short sEncoder, bool bTriggerOnZero)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_SetTriggerOnZero(m_sDeviceNo, sEncoder, bTriggerOnZero);
			}
			return (m_sLastResult == SUCCESS);
		}

		public void Shutdown()
		{
            // Stop waits at most one second for the poller. Should it still run, the lock keeps the
            // release from overlapping one of its driver calls.
            Stop();
            lock(mThisLock)
            {
                USB4_Shutdown();
            }
		}

		/// <summary>
		/// Sets only LastError and the return value. FIFO polling and events continue through the
		/// poller independently of acquisition state.
		/// </summary>
		public bool StartAcquisition()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_StartAcquisition(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool StopAcquisition()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_StopAcquisition(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool TriggerSoftwareCapture()
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_TriggerSoftwareCapture(m_sDeviceNo);
			}
			return (m_sLastResult == SUCCESS);
		}

		public bool WriteOutputPortRegister(byte yOutputPortValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_WriteOutputPortRegister(m_sDeviceNo, yOutputPortValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// Raw register write used by SetDigitalInputTriggerConfig(DigitalInputTriggering). Neither
		/// the register number nor the value is validated here.
		/// </summary>
		public bool WriteRegister(short sRegister, 	UInt32 uiRegisterValue)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_WriteRegister(m_sDeviceNo, sRegister, uiRegisterValue);
			}
			return (m_sLastResult == SUCCESS);
		}

		/// <summary>
		/// yDataArray is declared with 256 bytes, as in the import. yStartAddress and yBytesToWrite
		/// are passed through unchecked.
		/// </summary>
		public bool WriteUserEEPROM(byte yStartAddress, byte yBytesToWrite, [Out, MarshalAs (UnmanagedType.LPArray, SizeConst = 256)] byte[] yDataArray)
		{
			lock(mThisLock)
			{
				m_sLastResult = USB4_WriteUserEEPROM(m_sDeviceNo, yStartAddress, yBytesToWrite, yDataArray);
			}
			return (m_sLastResult == SUCCESS);
		}
    }
}
