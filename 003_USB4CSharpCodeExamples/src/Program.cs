/*
 * Sets the console title from assembly metadata, then opens the USB4 wrapper, takes one snapshot
 * of encoder counts and a timestamp, prints them and shuts the device down. Any exception ends the
 * process with exit code -1; otherwise the program waits for a key before closing.
 */
using System;
using System.Reflection;
using USB4Wrapper;

namespace USB4CSharpCodeExamples
{
    class USB4Program
    {
        public static string ApplicationName
        {
            get
            {
                Assembly assembly = Assembly.GetEntryAssembly();
                var attributes = assembly.GetCustomAttributes(typeof(AssemblyTitleAttribute), false);
                AssemblyTitleAttribute titleAttribute = (AssemblyTitleAttribute)attributes[0];
                string applicationTitle = titleAttribute.Title;
                // A blank or whitespace-only title falls back to the assembly's simple name.
                if( string.IsNullOrWhiteSpace( applicationTitle ) ) applicationTitle = assembly.GetName().Name;
                return applicationTitle;
            }
        }

        static void Main(string[] args)
        {
            // If Version is null, the ?. yields null and the concatenation adds nothing after the
            // trailing space.
            Console.Title = ApplicationName + " " + Assembly.GetExecutingAssembly().GetName().Version?.ToString();            
            try
            {
                USB4 usb4Device = new USB4();
                if (usb4Device.Initialize())
                {
                    Console.WriteLine("Found {0} USB4 device(s).", usb4Device.DeviceCount().ToString());
                    // Buffer sized by MAX_ENCODERS and filled in place by the capture call; only
                    // indices 0 to 3 are printed.
                    uint[] encoderCounts = new uint[USB4.MAX_ENCODERS];
                    uint timestamp = 0;

                    if(usb4Device.CaptureTimeAndCounts(encoderCounts, out timestamp))
                    {
                        Console.WriteLine("Encoder 0 = {0}\nEncoder 1 = {1}\nEncoder 2 = {2}\nEncoder 3 = {3}\nTimeStamp = {4}",
                            encoderCounts[0].ToString(),
                            encoderCounts[1].ToString(),
                            encoderCounts[2].ToString(),
                            encoderCounts[3].ToString(),
                            timestamp.ToString());
                    }
                    // Reached whenever Initialize succeeded, whether or not the capture returned
                    // true.
                    usb4Device.Shutdown();
                }
                else
                {
                    Console.WriteLine("Failed to initialize USB4. No device found.");
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("Caught Exception: " + ex.Message);
                Console.WriteLine("The application will close.");
                // Exiting here skips the key-press prompt below.
                System.Environment.Exit(-1);
            }

            Console.WriteLine("Press any key to exit.");
            Console.ReadKey(true);
        }
    }
}
