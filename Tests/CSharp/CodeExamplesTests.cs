/*
 * Runs USB4CSharpCodeExamples.exe as a separate process against a two-board bus and then a bus
 * with no board, and checks what it prints.
 */
using Xunit;

namespace USB4.Tests
{
    /// <summary>003_USB4CSharpCodeExamples, run as a user runs it.</summary>
    public class CodeExamplesTests
    {
        [Fact]
        public void PrintsBoardsAndCountsWithTheTimeStamp()
        {
            Bus.Set("1 11 22 33 44", "2 0 0 0 0");
            string output = Bus.Run("USB4CSharpCodeExamples.exe");
            Assert.Contains("Found 2 USB4 device(s).", output);
            // Carriage returns are stripped so the pattern matches either line ending; the counts
            // 11 to 44 come from the first bus line.
            Assert.Matches("Encoder 0 = 11\nEncoder 1 = 22\nEncoder 2 = 33\nEncoder 3 = 44\nTimeStamp = [0-9]+", output.Replace("\r", ""));
        }

        [Fact]
        public void PrintsItsFailureLineWithNoBoard()
        {
            Bus.Set("# nothing connected");
            Assert.Contains("Failed to initialize USB4. No device found.", Bus.Run("USB4CSharpCodeExamples.exe"));
        }
    }
}
