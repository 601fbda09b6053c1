/*
 * Tests the trace-counts Form1 against one board at address 0. It covers the live count labels,
 * the path kept in mCoordinates, inverting an axis and keeping that choice in the user settings,
 * logging buffered records to a tab-separated file, and reading such a file back into a path. Each
 * test gets a new form from Start and a temporary log file; Dispose closes the form and deletes
 * the file. Get reaches controls and fields by reflection, and Shows waits, pumping messages,
 * until a label shows the given text.
 */
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using USB4TraceCounts;
using Xunit;

namespace USB4.Tests
{
    /// <summary>005_USB4TraceCounts through Form1 as Program starts it, one job a test, and the rules they rest on.</summary>
    public class TraceCountsTests : System.IDisposable
    {
        /// <summary>
        /// The test's own instance, opened in Start after the form, reads and drives the same board
        /// the form uses: its direction and an acquisition.
        /// </summary>
        private readonly USB4Wrapper.USB4 board = new USB4Wrapper.USB4();
        /// <summary>
        /// GetTempFileName also creates the empty file, so the log path already exists when a test
        /// enters it.
        /// </summary>
        private readonly string logFile = System.IO.Path.GetTempFileName();
        private Form1 form;

        public TraceCountsTests()
        {
            // One board at module address 0, with all four counts at zero.
            Bus.Fresh("0 0 0 0 0");
            form = Start();
        }

        public void Dispose()
        {
            form.Close();
            File.Delete(logFile);
        }

        private Form1 Start()
        {
            var started = new Form1();
            started.Show();
            board.Initialize();
            return started;
        }

        private T Get<T>(string name) { return Bus.Control<T>(form, name); }
        private void Click(string button) { Get<Button>(button).PerformClick(); }
        private List<Point> Path() { return Get<List<Point>>("mCoordinates"); }
        private bool Shows(string label, string text) { return Bus.Until(() => Get<Label>(label).Text == text); }

        [Fact]
        public void ShowsLiveCountsAndDrawsTheirPath()
        {
            Bus.Set("0 10 20 3 4");
            Assert.True(Shows("lblEncoder0", "10") && Shows("lblEncoder1", "20") && Shows("lblEncoder3", "4"));
            Bus.Set("0 30 50 3 4");
            Assert.True(Shows("lblEncoder1", "50"));
            // The path holds encoders 0 and 1 as X and Y, one point per change; the starting zero
            // counts added no point.
            Assert.Equal(new[] { new Point(10, 20), new Point(30, 50) }, Path());
            Click("btnClearCanvas");
            Assert.Empty(Path());
        }

        [Fact]
        public void InvertsDirectionKeepsItAcrossRunsAndResetsCounts()
        {
            // Checking chkInvertY makes encoder 1 count backward on the board, which the test's
            // own instance reads back.
            Get<CheckBox>("chkInvertY").Checked = true;
            bool forward;
            Assert.True(board.GetForward(1, out forward));
            Assert.False(forward);
            Bus.Set("0 5 5 0 0");
            // With encoder 1 inverted, a bus count of 5 reads as 16777211, which is 2^24 − 5, so
            // counts wrap within 24 bits; encoder 0 still reads 5.
            Assert.True(Shows("lblEncoder1", "16777211") && Shows("lblEncoder0", "5"));
            Click("btnResetCounts");
            Assert.True(Shows("lblEncoder0", "0") && Shows("lblEncoder1", "0"));

            form.Close();
            // Reload discards the in-memory settings and reads the saved ones again, so the new
            // form sees only what the closed form saved.
            USB4TraceCounts.Properties.Settings.Default.Reload();
            form = Start();
            // Both the checkbox and the board's direction come back from the saved setting.
            Assert.True(Get<CheckBox>("chkInvertY").Checked);
            Assert.True(board.GetForward(1, out forward));
            Assert.False(forward);
            // Unchecked again so the saved setting does not leave later tests and runs inverted.
            Get<CheckBox>("chkInvertY").Checked = false;
        }

        [Fact]
        public void CapturesEveryBufferedRecordToTheLogFile()
        {
            Get<TextBox>("txtLogFileName").Text = logFile;
            // With all fields included, the header gains Status0 and further columns, which the
            // record pattern below counts after the time difference.
            Get<CheckBox>("chkIncludeAllFields").Checked = true;
            Click("btnStartLogging");
            Assert.Equal("Collecting Data...", Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text);
            Bus.Set("0 1 0 0 0");
            Assert.True(Shows("lblSamplesCollected", "1"));
            // Puts at least 0.3 seconds of board time between the two records, which the
            // time-difference check below relies on.
            System.Threading.Thread.Sleep(300);
            Bus.Set("0 1 2 0 0");
            Assert.True(Shows("lblSamplesCollected", "2"));
            Click("btnStopLogging");
            Assert.Equal("Data saved to log file.", Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text);
            // Unchecked again before any assert can fail, in the same way the inversion test
            // resets chkInvertY.
            Get<CheckBox>("chkIncludeAllFields").Checked = false;

            string[] lines = File.ReadAllLines(logFile);
            // The header plus one line for each of the two records.
            Assert.Equal(3, lines.Length);
            Assert.StartsWith("RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp (1unit=0.000000021seconds)\tTimeDiffInSeconds\tStatus0", lines[0]);
            // The first record's time difference is 0.000000000 because there is no earlier
            // record.
            Assert.Matches("^1\t1\t0\t0\t0\t0\t[0-9]+\t0.000000000\t([0-9]+\t){8}0$", lines[1]);
            Assert.Matches("^2\t1\t2\t0\t0\t0\t", lines[2]);
            string[] first = lines[1].Split('\t'), second = lines[2].Split('\t');
            // Timestamps tick 48,000,000 times a second, the rate the header's unit implies. A 300
            // ms gap is about 14,400,000 ticks, giving 0.3 seconds, and the log must show that
            // value with nine decimals.
            double seconds = (uint.Parse(second[6]) - uint.Parse(first[6])) / 48000000.0;
            Assert.InRange(seconds, 0.3, 5);
            Assert.Equal(seconds.ToString("F9"), second[7]);
        }

        [Fact]
        public void CapturesMoreRecordsThanOnePassHoldsInOrder()
        {
            // 12000 records: the first pass writes the 10000 the arrays hold, the next the 2000 left.
            Get<TextBox>("txtLogFileName").Text = logFile;
            Click("btnStartLogging");
            // The test's own instance starts an acquisition of 12000 samples at multiplier 1, and
            // the form, already logging, collects them.
            Assert.True(board.SetSamplingRateMultiplier(1) && board.SetSamplesToCollect(12000) && board.StartAcquisition());
            Assert.True(Shows("lblSamplesCollected", "12000"));
            Click("btnStopLogging");
            string[] lines = File.ReadAllLines(logFile);
            // 12000 records plus the header, with the last record numbered 12000.
            Assert.Equal(12001, lines.Length);
            Assert.StartsWith("12000\t", lines[12000]);
            uint[] stamps = lines.Skip(1).Select(line => uint.Parse(line.Split('\t')[6])).ToArray();
            // Timestamps never decrease, so the second pass's records come after the first pass's
            // in the file.
            Assert.Equal(stamps.OrderBy(stamp => stamp), stamps);
        }

        [Fact]
        public void StartsWithNoBoardAndDrawsTheLogFilesPath()
        {
            // Restarts the form with an empty bus, so it comes up with no board.
            form.Close();
            Bus.Set();
            form = Start();
            // A log without status columns, holding the two points (100,100) and (300,300), can
            // still be read.
            File.WriteAllLines(logFile, new[] { "RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp", "1\t100\t100\t0\t0\t0\t5", "2\t300\t300\t0\t0\t0\t9" });
            Get<TextBox>("txtLogFileName").Text = logFile;
            Click("btnReadFile");
            PictureBox canvas = Get<PictureBox>("picCanvas");
            Bitmap drawn = new Bitmap(canvas.Width, canvas.Height);
            canvas.DrawToBitmap(drawn, new Rectangle(0, 0, canvas.Width, canvas.Height));
            // Samples the pixel at 210/499 of the client width and height and expects it to be the
            // path's blue.
            Assert.Equal(Color.Blue.ToArgb(), drawn.GetPixel(210 * canvas.ClientSize.Width / 499, 210 * canvas.ClientSize.Height / 499).ToArgb());
            // The form must stay open for half a second with no board.
            Assert.False(Bus.Until(() => !form.Visible, 500));
        }

        [Fact]
        public void ReadsThePathFromALogFileAndRejectsOtherFiles()
        {
            // The records (0,0), (4,8), (4,8) and (6,9) give only two points, because the origin
            // and the repeated point add none.
            File.WriteAllLines(logFile, new[] { "RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp", "1\t0\t0\t0\t0\t0\t5", "2\t4\t8\t0\t0\t0\t9", "3\t4\t8\t0\t0\t0\t12", "4\t6\t9\t0\t0\t0\t15" });
            Get<TextBox>("txtLogFileName").Text = logFile;
            Click("btnReadFile");
            Assert.Equal(new[] { new Point(4, 8), new Point(6, 9) }, Path());
            Assert.Equal("Ready", Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text);

            Click("btnClearCanvas");
            File.WriteAllLines(logFile, new[] { "RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp", "1\t4\t8\t0\t0\t0\t5", "2\tx\t9\t0\t0\t0\t9", "3\t6\t9\t0\t0\t0\t15" });
            Click("btnReadFile");
            // Reading stops at the row containing x: the point before it is kept, the one after it
            // is not, and the status reports a bad format.
            Assert.Equal(new[] { new Point(4, 8) }, Path());
            Assert.Equal("Invalid file format.", Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text);

            // A header whose first column is not RecNo, or one with too few columns, is rejected
            // before any row is read.
            foreach (string header in new[] { "Count\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp", "RecNo\tEncoder0\tEncoder1" })
            {
                Click("btnClearCanvas");
                File.WriteAllLines(logFile, new[] { header, "1\t4\t8\t0\t0\t0\t5" });
                // Cleared so the assert below sees the message this read sets, not one left from
                // an earlier read.
                Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text = "";
                Click("btnReadFile");
                Assert.Empty(Path());
                Assert.Equal("Invalid file format.", Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text);
            }

            // a line of two columns ends the read in an exception, and the file is let go
            File.WriteAllLines(logFile, new[] { "RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp", "1\t4" });
            Click("btnReadFile");
            Assert.StartsWith("Caught exception reading log file", Get<ToolStripStatusLabel>("toolStripStatusLabel1").Text);
            File.WriteAllText(logFile, "");
        }
    }
}
