/*
 * Runs USB4WrapperEnums.exe on a one-board bus and checks the control modes and input triggers it
 * prints, then runs it on an empty bus to check its failure line. Also checks that its two
 * control-mode conversions agree.
 */
using USB4Wrapper;
using USB4WrapperEnums;
using Xunit;

namespace USB4.Tests
{
    /// <summary>007_USB4WrapperEnums, run as a user runs it, and its two conversions of a control mode.</summary>
    public class WrapperEnumsTests
    {
        [Fact]
        public void PrintsControlModesAndTriggersAsSetAndReadBack()
        {
            Bus.Set("1 0 0 0 0");
            string output = Bus.Run("USB4WrapperEnums.exe");
            Assert.Contains("Encoder 0 control mode read back as 0x0014C000.", output);
            Assert.Contains("0x0014C000 converted to USB4.EncoderControlMode Enum: QuadratureX4, CounterEnabled, IndexEnabled.", output);
            // Compared ignoring case, so the hex digits may be printed in either case.
            Assert.Contains("Encoder 1 control mode set to 0x0094F800.", output, System.StringComparison.OrdinalIgnoreCase);
            Assert.Contains("Encoder 1 control mode read back as USB4.EncoderControlMode Enum: DataTriggerIndex, DataTriggerIncrease, DataTriggerDecrease, QuadratureX4, CounterEnabled, IndexEnabled, DataTriggerCaptureEnabled.", output);
            Assert.Contains("DigitalInputTrigger configuration read back as: Bit0Enabled, Bit1Enabled, Bit0RisingEdge, Bit1RisingEdge", output);

            Bus.Set();
            Assert.Contains("Failed to initialize USB4. No device found.", Bus.Run("USB4WrapperEnums.exe"));
        }

        [Fact]
        public void BothConversionsAgreeOnTheModesItSets()
        {
            // 0xFFFFFF sets all 24 bits, more than the two modes the program sets, so the two
            // conversions must also agree when every flag is present.
            foreach (uint mode in new uint[] { 0x14C000, 0x94F800, 0xFFFFFF })
                Assert.Equal(USB4Program.ConvertHexToEncoderControlMode_version2(mode), USB4Program.ConvertHexToEncoderControlMode(mode));
        }
    }
}
