/*
 * Drives the multiple-devices Form1 against a bus of two boards, reading its lvDevices rows and
 * private fields by reflection. Each test builds a new form, resets the bus with Bus.Fresh, then
 * shows the form, and Dispose closes it. Some tests change the bus and use Shows to wait for the
 * form's own polls and rescans to update the rows. Others call the form's private handlers
 * directly on the test's thread to feed it events or a hardware notification.
 */
using System.Collections.Generic;
using System.Linq;
using System.Management;
using System.Reflection;
using System.Windows.Forms;
using USB4MultipleDevices;
using Xunit;

namespace USB4.Tests
{
    /// <summary>004_USB4MultipleDevices through Form1, one job a test, and the rule of its hardware events.</summary>
    public class MultipleDevicesTests : System.IDisposable
    {
        /// <summary>
        /// The field initializer runs before the constructor body, so Form1 is built before
        /// Bus.Fresh sets the bus but is shown only after.
        /// </summary>
        private readonly Form1 form = new Form1();

        public MultipleDevicesTests()
        {
            Bus.Fresh("1 10 20 30 40 3", "2 5 6 7 8 255");
            // Show creates the window and raises Load, so whatever the form does at startup runs
            // against the fresh two-board bus.
            form.Show();
        }

        public void Dispose()
        {
            form.Close();
        }

        /// <summary>
        /// Each row as the text of its cells: device index, module address, four counts, then the
        /// input as two lowercase hex digits, as the expected rows show.
        /// </summary>
        private string[][] Rows()
        {
            return Bus.Control<ListView>(form, "lvDevices").Items.Cast<ListViewItem>()
                .Select(row => row.SubItems.Cast<ListViewItem.ListViewSubItem>().Select(cell => cell.Text).ToArray()).ToArray();
        }

        /// <summary>A private method of the form, run on this, the UI thread.</summary>
        private void Call(string method, params object[] args)
        {
            typeof(Form1).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, args);
        }

        /// <summary>
        /// True once the list has exactly these rows in this order, and false if Bus.Until's five
        /// seconds pass first. Rows is re-read on each check because the form's polls change the
        /// list in the meantime.
        /// </summary>
        private bool Shows(params string[][] rows)
        {
            return Bus.Until(() => Rows().Length == rows.Length && Enumerable.Range(0, rows.Length).All(i => rows[i].SequenceEqual(Rows()[i])));
        }

        [Fact]
        public void ListsEachBoardWithAddressCountsAndInput()
        {
            // as the scan writes them, before a poll: the input in the case that the polls write
            Call("ScanForDevices");
            Assert.Equal(new[] { new[] { "0", "1", "10", "20", "30", "40", "03" }, new[] { "1", "2", "5", "6", "7", "8", "ff" } }, Rows());
        }

        [Fact]
        public void CountsAndInputFollowTheBus()
        {
            // Changes one count on each board and sets the second board's input from 255 to 16,
            // which its row shows in hex as 10.
            Bus.Set("1 10 21 30 40 3", "2 5 6 7 9 16");
            Assert.True(Shows(new[] { "0", "1", "10", "21", "30", "40", "03" }, new[] { "1", "2", "5", "6", "7", "9", "10" }));
        }

        [Fact]
        public void RescansWhenABoardComesOrGoes()
        {
            // A third board, at address 4, appears as row index 2.
            Bus.Set("1 10 20 30 40 3", "2 5 6 7 8 255", "4 1 2 3 4 1");
            Assert.True(Shows(new[] { "0", "1", "10", "20", "30", "40", "03" }, new[] { "1", "2", "5", "6", "7", "8", "ff" }, new[] { "2", "4", "1", "2", "3", "4", "01" }));
            // With address 1 gone the rows are renumbered: address 2 moves to index 0 and address
            // 4 to index 1, so indexes follow bus order rather than staying fixed.
            Bus.Set("2 5 6 7 8 255", "4 1 2 3 4 1");
            Assert.True(Shows(new[] { "0", "2", "5", "6", "7", "8", "ff" }, new[] { "1", "4", "1", "2", "3", "4", "01" }));
        }

        [Fact]
        public void UpdatesOfABoardThatWentAreDroppedAfterTheRescan()
        {
            Bus.Set("1 10 20 30 40 3", "2 5 6 7 8 255", "4 1 2 3 4 1");
            // Waits for the rescan to add the third row, so device number 2 exists before the
            // board is taken away.
            Assert.True(Bus.Until(() => Rows().Length == 3));
            Bus.Set("1 10 20 30 40 3", "2 5 6 7 8 255");
            Assert.True(Bus.Until(() => Rows().Length == 2));
            // as the updates that the third board's poller queued before it stopped, run on the UI thread
            Call("m_USBInput_OnCountChanged", new USB4Wrapper.CountAndTimeChangeEventArgs(2, new uint[] { 9, 9, 9, 9 }, 0));
            Call("m_USBInput_OnInputChanged", new USB4Wrapper.ByteChangeEventArgs(2, 9));
            // Both rows are unchanged: once only two boards are left, updates carrying device
            // number 2 match no row.
            Assert.True(Shows(new[] { "0", "1", "10", "20", "30", "40", "03" }, new[] { "1", "2", "5", "6", "7", "8", "ff" }));
        }

        [Fact]
        public void ClosingStopsTheWatcherAndTheBoards()
        {
            // The first board's USB4 instance is kept aside because closing the form empties this
            // list.
            var devices = Bus.Control<List<USB4Device>>(form, "mDevices");
            var polled = devices[0].m_USBInput;
            form.Close();
            // After closing, the watcher field is null, the list is empty and the kept instance
            // fails with DEVICE_NOT_OPEN, which shows the form shut that board down.
            Assert.Null(Bus.Control<ManagementEventWatcher>(form, "mEventWatcher"));
            Assert.Empty(devices);
            uint count;
            Assert.False(polled.GetCount(0, out count));
            Assert.Equal(USB4Wrapper.USB4.DEVICE_NOT_OPEN, polled.LastError);
        }

        [Fact]
        public void OnlyThisDevicesEventsRescan()
        {
            var devices = Bus.Control<List<USB4Device>>(form, "mDevices");
            USB4Device first = devices[0];
            foreach (string dependent in new[] { @"USB\VID_046D&PID_C077\5&1", @"USB\VID_09C9&PID_0044\1" })
            {
                // Builds a creation event whose TargetInstance is a Win32_USBControllerDevice
                // holding the path as Dependent, and hands it straight to ProcessHardwareEvent
                // instead of going through the watcher.
                var target = new ManagementBaseObject("Win32_USBControllerDevice");
                target.Properties.Add("Dependent", dependent);
                var arrived = new ManagementBaseObject("__InstanceCreationEvent");
                arrived.Properties.Add("TargetInstance", target);
                Call("ProcessHardwareEvent", new EventArrivedEventArgs(arrived));
                // Only the path containing 09C9 makes the form rebuild mDevices, so the first
                // board object is gone afterwards; the other path leaves the list as it was.
                Assert.Equal(dependent.Contains("09C9"), !devices.Contains(first));
            }
        }
    }
}
