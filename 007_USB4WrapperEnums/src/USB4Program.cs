using System;
using System.Reflection;
using USB4Wrapper;

namespace USB4WrapperEnums
{
  internal class USB4Program
  {
    /// <summary>
    /// Returns the friendly name or title of the application.
    /// This is not fully qualified, so it will only show the file
    /// name without the path.
    /// </summary>
    /// <value>Returns the attribute "AssemblyTitle", which is typically the same as the filename 
    /// without the extension unless specified otherwise.</value>
    public static string ApplicationName
    {
      get
      {
        // GetEntryAssembly can return null when this is hosted from unmanaged code, and the [0]
        // index assumes an AssemblyTitle attribute exists; without one the read throws.
        Assembly asm = Assembly.GetEntryAssembly();
        string applicationTitle = ((AssemblyTitleAttribute)asm.GetCustomAttributes(typeof(AssemblyTitleAttribute), false)[0]).Title;

        // if the AssemblyTitle Attribute was not set, use the name of the Assembly
        if (String.IsNullOrWhiteSpace(applicationTitle))
        {
          applicationTitle = asm.GetName().Name;
        }
        return applicationTitle;
      }
    }

    /*
     * Main Method
     */
    static void Main(string[] args)
    {
      //Set the console's title with the name and version of this executable;
      Console.Title = ApplicationName + " " + System.Reflection.Assembly.GetExecutingAssembly().GetName().Version?.ToString();

      USB4 myUSB4 = new USB4();
      bool bInitialized = false;

      try
      {
        bInitialized = myUSB4.Initialize();
        if (bInitialized)
        {
          Console.WriteLine("Found {0} USB4 device(s).\n", myUSB4.DeviceCount().ToString());

          //There are many different 'control modes' available
          USB4.EncoderControlMode mode1 = (USB4.EncoderControlMode)0x14C000;

          short iEncoder0 = 0;
          myUSB4.SetControlMode(iEncoder0, mode1);

          //Ask the USB4 device for the control mode it is currently in see below for alternative using USB4.EncoderControlMode
          uint iControlReadback1;
          myUSB4.GetControlMode(iEncoder0, out iControlReadback1);

          // Turns the raw register readback into named masks so the enum prints as flag names
          // rather than a number.
          USB4.EncoderControlMode usbReadbackMode1 = ConvertHexToEncoderControlMode(iControlReadback1);

          Console.WriteLine("Encoder 0 control mode set to 0x{0}.", mode1.ToString("x"));
          Console.WriteLine("Encoder 0 control mode read back as 0x{0}.", iControlReadback1.ToString("X8"));
          Console.WriteLine("\t0x{0} converted to USB4.EncoderControlMode Enum: {1}.\n", iControlReadback1.ToString("X8"),usbReadbackMode1.ToString());

          /*
           * Configure encoder 1 different to encoder 0
           */
          USB4.EncoderControlMode mode2 = mode1;
          // Encoder 1 keeps every bit of mode1 and ORs in the extra masks, so its readback should
          // always contain mode1's bits plus these.
          mode2 |= USB4.EncoderControlMode.DataTriggerCaptureEnabled
            | USB4.EncoderControlMode.DataTriggerDecrease
            | USB4.EncoderControlMode.DataTriggerIncrease
            | USB4.EncoderControlMode.DataTriggerIndex;

          short iEncoder1 = 1;
          // Encoder 1 takes the uint overload, encoder 0 the enum overload; both receive the same
          // bit pattern.
          myUSB4.SetControlMode(iEncoder1, (uint)mode2);

          //Ask the USB4 device for the control mode it is currently in see below for alternative using USB4.EncoderControlMode
          uint iControlReadback2;
          myUSB4.GetControlMode(iEncoder1, out iControlReadback2);

          // Alternative method is to get USB4.EncoderControlMode for the encoder specified
          USB4.EncoderControlMode controlMode2;
          // The enum overload returns the mode already typed, so no conversion helper is needed
          // for encoder 1.
          myUSB4.GetControlMode(iEncoder1, out controlMode2);


          Console.WriteLine("Encoder 1 control mode set to 0x{0}.", mode2.ToString("x"));
          Console.WriteLine("Encoder 1 control mode read back as 0x{0}.", iControlReadback2.ToString("X8"));
          Console.WriteLine("Encoder 1 control mode read back as USB4.EncoderControlMode Enum: {0}.\n", controlMode2.ToString());


          /*
           * Configure the digital inputs
           */

          // Set the digital input configuration
          USB4.DigitalInputTriggering digInputConfig_Write = USB4.DigitalInputTriggering.Bit0Enabled | USB4.DigitalInputTriggering.Bit1Enabled | USB4.DigitalInputTriggering.Bit0RisingEdge | USB4.DigitalInputTriggering.Bit1RisingEdge;

          myUSB4.SetDigitalInputTriggerConfig(digInputConfig_Write);

          // Read back the digital input configuration
          USB4.DigitalInputTriggering digInputConfig_Read;
          myUSB4.GetDigitalInputTriggerConfig(out digInputConfig_Read);
          // The "F" format prints the value as a comma-separated list of flag names.
          Console.WriteLine("DigitalInputTrigger configuration read back as: {0}\n", digInputConfig_Read.ToString("F"));


          // Reached when every call above succeeds; after an exception the catch shuts the device
          // down.
          myUSB4.Shutdown();
        }
        else
        {
          Console.WriteLine("Failed to initialize USB4. No device found.");
        }

      }
      catch (Exception ex)
      {
        // Only the message is printed, so the stack trace and any inner exception are not shown.
        Console.WriteLine("Caught Exception: " + ex.Message);
        if (bInitialized)
        {
          myUSB4.Shutdown();
        }
      }

      Console.WriteLine("Press any key to exit.");
      // Waits for a key, without echoing it, so the console window stays open long enough to read
      // the output.
      Console.ReadKey(true);
    } //end main

    /*
     * Function to convert from the value returned by USB4 GetControlMode
     * to its corresponding enum value.
     * 
     * The control modes are not individual bits but masks of bits to set
     * (a convenience as there may be many to set to specify a given mode
     * of operation of the encoder).
     * 
     * This method tests which bits are set in the hex value from the USB4
     * GetControlMode and sets the masks if matches are found.
     * 
     * Alternatively, we could have created a sorted array of enum values in ascending 
     * order and progress through the array discounting members of the enum when
     * a match was found in the hex value and masking the GetControlMode value 
     * with complements of values already discovered.
     */
    /// <summary>
    /// Create an EncoderControlMode value from the bits set in hexValue.
    /// Test each mask of USB4Wrapper ‘EncoderControlMode’; when found, the mask is
    /// added to ‘result’.
    /// </summary> 
    /// <param name="hexValue">uint representing EncoderControlMode values</param>
    /// <returns>USB4.EncoderControlMode</returns>
    public static USB4.EncoderControlMode ConvertHexToEncoderControlMode(uint hexValue)
    {
      // Starts with no flags set, so a readback with none of the tested bits yields 0.
      USB4.EncoderControlMode result = USB4.EncoderControlMode.NothingSet; //set the starting result to 0

      //test flags
      if ((hexValue & 0x10u) == 0x10u) { result |= USB4.EncoderControlMode.IndexEnableOnMatch; }

      //test bits from the data sheet
      if ((hexValue & 0x80u) == 0x80u) { result |= USB4.EncoderControlMode.DataTriggerZero; }
      // Each of these single bits is tested independently, so any combination can appear in the
      // result; bits with no test here, such as 0x20, are dropped.
      if ((hexValue & 0x100u) == 0x100u) { result |= USB4.EncoderControlMode.DataTriggerMatch; }
      if ((hexValue & 0x200u) == 0x200u) { result |= USB4.EncoderControlMode.DataTriggerRollover; }
      // DataTriggerRollunder is read back from bit 0x400 like any other flag.
      if ((hexValue & 0x400u) == 0x400u) { result |= USB4.EncoderControlMode.DataTriggerRollunder; }
      if ((hexValue & 0x800u) == 0x800u) { result |= USB4.EncoderControlMode.DataTriggerIndex; }
      if ((hexValue & 0x1000u) == 0x1000u) { result |= USB4.EncoderControlMode.DataTriggerIncrease; }
      if ((hexValue & 0x2000u) == 0x2000u) { result |= USB4.EncoderControlMode.DataTriggerDecrease; }

      //quadrature
      if ((hexValue & 0xC000u) == 0xC000u) { result |= USB4.EncoderControlMode.QuadratureX4; }
      else if ((hexValue & 0x4000u) == 0x4000u) { result |= USB4.EncoderControlMode.QuadratureX1; }
      else if ((hexValue & 0x8000u) == 0x8000u) { result |= USB4.EncoderControlMode.QuadratureX2; }

      //counter mode
      if ((hexValue & 0x30000u) == 0x30000u) { result |= USB4.EncoderControlMode.CounterModeModuloN; }
      else if ((hexValue & 0x10000u) == 0x10000u) { result |= USB4.EncoderControlMode.CounterModeRangeLimit; }
      else if ((hexValue & 0x20000u) == 0x20000u) { result |= USB4.EncoderControlMode.CounterModeNonRecycle; }

      //counter enable, B direction and index enable
      if ((hexValue & 0x40000u) == 0x40000u) { result |= USB4.EncoderControlMode.CounterEnabled; }
      // Bits 0x40000, 0x80000 and 0x100000 are tested independently, so a readback with more than
      // one of them set gets every matching mask.
      if ((hexValue & 0x80000u) == 0x80000u) { result |= USB4.EncoderControlMode.InvertBDirection; }
      if ((hexValue & 0x100000u) == 0x100000u) { result |= USB4.EncoderControlMode.IndexEnabled; }

      //index invert, preset on index and capture
      if ((hexValue & 0x200000u) == 0x200000u) { result |= USB4.EncoderControlMode.IndexInvert; }
      // These three bits are independent, so a value like 0xE00000 maps to all three
      // masks at once.
      if ((hexValue & 0x400000u) == 0x400000u) { result |= USB4.EncoderControlMode.IndexPresetOn; }
      if ((hexValue & 0x800000u) == 0x800000u) { result |= USB4.EncoderControlMode.DataTriggerCaptureEnabled; }

      // Only the bits tested above reach the result; every other bit in hexValue is ignored.
      return result;
    }

    // Version 2: used to convert from the value returned by USB4 GetControlMode to its corresponding enum.
    // All that's necessary is to mask off the non-control bits in the hex value returned.
    
    public static USB4.EncoderControlMode ConvertHexToEncoderControlMode_version2(uint hexValue)
    {
      // Mask off the non-control bits in the hex representation of the EncoderControlMode
      return (USB4.EncoderControlMode)hexValue & USB4.EncoderControlMode.AllControlBitsMask;
    }
  }

}
