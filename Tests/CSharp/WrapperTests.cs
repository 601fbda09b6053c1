/*
 * Exercises the USB4 wrapper's public calls against a bus of two boards, one group of calls per
 * test. Each test resets the bus with Bus.Fresh and initializes a new instance, and Dispose shuts
 * it down. As the asserts read a bus line, it gives the module address, four encoder counts, the
 * input port byte, the E-stop bit and up to four A2D values. Tests move a board by rewriting these
 * lines with Bus.Set and then read the result through the wrapper. A failing call returns false
 * and leaves a code in LastError.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using USB4Wrapper;
using Xunit;

namespace USB4.Tests
{
    /// <summary>The wrapper's public calls, through the USB4 stand-in, one job group a test.</summary>
    public class WrapperTests : IDisposable
    {
        private readonly USB4Wrapper.USB4 usb4 = new USB4Wrapper.USB4();

        public WrapperTests()
        {
            // The boards at addresses 3 and 7 become device numbers 0 and 1 in line order; the
            // second line has no A2D values.
            Bus.Fresh("3 100 200 300 400 5 0 10 20 30 40", "7 1 2 3 4 0 1");
            Assert.True(usb4.Initialize());
        }

        public void Dispose()
        {
            usb4.Shutdown();
        }

        [Fact]
        public void ConnectsAndCountsBoards()
        {
            Assert.Equal(2, usb4.DeviceCount());
            short device;
            // GetDeviceNo maps a module address to a device number: address 7 is on the second
            // line, so it gives 1, and no line has address 9.
            Assert.True(usb4.GetDeviceNo(7, out device));
            Assert.Equal(1, device);
            Assert.False(usb4.GetDeviceNo(9, out device));
            Assert.Equal(USB4Wrapper.USB4.MODULE_NUMBER_NOT_FOUND, usb4.LastError);

            // With two boards, device numbers run 0 and 1, so 2 fails; encoders run 0 to 3, so
            // encoder 4 fails.
            usb4.DeviceNo = 2;
            uint count;
            Assert.False(usb4.GetCount(0, out count));
            Assert.Equal(USB4Wrapper.USB4.INVALID_DEVICE_NUMBER, usb4.LastError);
            usb4.DeviceNo = 0;
            Assert.False(usb4.GetCount(4, out count));
            Assert.Equal(USB4Wrapper.USB4.INVALID_ENCODER_NUMBER, usb4.LastError);

            // After Shutdown a read reports DEVICE_NOT_OPEN.
            usb4.Shutdown();
            Assert.False(usb4.GetCount(0, out count));
            Assert.Equal(USB4Wrapper.USB4.DEVICE_NOT_OPEN, usb4.LastError);

            // A line starting with # names no board, so Initialize finds none.
            Bus.Set("# no board");
            Assert.False(usb4.Initialize());
            Assert.Equal(USB4Wrapper.USB4.NO_DEVICES_FOUND, usb4.LastError);
        }

        [Fact]
        public void ReadsCountsAndTime()
        {
            uint[] counts = new uint[4];
            uint first, second;
            // CaptureTimeAndCounts also latches the counts, which ReadOutputLatch returns further
            // down.
            Assert.True(usb4.CaptureTimeAndCounts(counts, out first));
            Assert.Equal(new uint[] { 100, 200, 300, 400 }, counts);

            Thread.Sleep(20);
            // After 20 ms the first count rises by 50, the second falls by 10 and the fourth is
            // set to -1.
            Bus.Set("3 150 190 300 -1 5 0 10 20 30 40", "7 1 2 3 4 0 1");
            Assert.True(usb4.ReadUnlatchedTimeAndCounts(counts, out second));
            // -1 reads as 16777215: counts are 24-bit, so -1 wraps to 2^24 − 1.
            Assert.Equal(new uint[] { 150, 190, 300, 16777215 }, counts);
            // The timestamp ticks 48,000 times a millisecond, so 20 ms is about 960,000 ticks,
            // inside the 15 ms to 5 s window the assert allows.
            Assert.InRange(second - first, 48000u * 15, 48000u * 5000);

            uint latch;
            // The unlatched read left the latch at the 100 captured first; ReadTimeAndCounts
            // latches again, which gives 150.
            Assert.True(usb4.ReadOutputLatch(0, out latch));
            Assert.Equal(100u, latch);
            Assert.True(usb4.ReadTimeAndCounts(counts, out second));
            Assert.True(usb4.ReadOutputLatch(0, out latch));
            Assert.Equal(150u, latch);
            float rpm;
            Assert.True(usb4.GetRPM(0, out rpm));
            Assert.Equal(0, rpm);
        }

        [Fact]
        public void ConfiguresEncodersAndLatchesStatus()
        {
            uint mode;
            // After forward off, multiplier 3 and counter mode 2, the control mode holds
            // InvertBDirection, QuadratureX4 and CounterModeNonRecycle, plus two DataTrigger flags
            // that this test never sets.
            Assert.True(usb4.SetForward(1, false));
            Assert.True(usb4.SetMultiplier(1, 3));
            Assert.True(usb4.SetCounterMode(1, 2));
            Assert.False(usb4.SetCounterMode(1, 4));
            Assert.Equal(USB4Wrapper.USB4.INVALID_COUNTER_MODE, usb4.LastError);
            Assert.True(usb4.GetControlMode(1, out mode));
            Assert.Equal((uint)(USB4Wrapper.USB4.EncoderControlMode.InvertBDirection | USB4Wrapper.USB4.EncoderControlMode.QuadratureX4 | USB4Wrapper.USB4.EncoderControlMode.CounterModeNonRecycle
                | USB4Wrapper.USB4.EncoderControlMode.DataTriggerIncrease | USB4Wrapper.USB4.EncoderControlMode.DataTriggerDecrease), mode);
            USB4Wrapper.USB4.EncoderControlMode typed;
            // A raw zero mode is accepted, but the enum overload of GetControlMode fails on it;
            // the enum overload of SetControlMode then turns on capture.
            Assert.True(usb4.SetControlMode(2, 0u));
            Assert.False(usb4.GetControlMode(2, out typed));
            Assert.True(usb4.SetControlMode(2, USB4Wrapper.USB4.EncoderControlMode.DataTriggerCaptureEnabled));
            bool flag;
            Assert.True(usb4.GetCaptureEnabled(2, out flag) && flag);

            // Encoder 1 moves on the bus from 200 to 210, but it now counts backward, so it reads
            // 190 and latches a retard rather than an advance.
            Bus.Set("3 100 210 300 400 5 0 10 20 30 40", "7 1 2 3 4 0 1");
            uint count, status;
            Assert.True(usb4.GetCount(1, out count));
            Assert.Equal(190u, count);
            Assert.True(usb4.GetStatus(1, out status));
            Assert.Equal((uint)USB4Wrapper.USB4.STATUS_BIT_LATCHED_RETARD_DETECTED, status & (uint)USB4Wrapper.USB4.STATUS_BIT_LATCHED_RETARD_DETECTED);
            bool decrease, increase, index, rollunder, rollover, match, zero;
            Assert.True(usb4.GetStatusEx(1, out decrease, out increase, out index, out rollunder, out rollover, out match, out zero));
            Assert.True(decrease && !increase && !zero);
            // ClearCapturedStatus clears the latched bits; 0x3F80 covers bits 7 to 13 of the
            // status.
            Assert.True(usb4.ClearCapturedStatus(1));
            Assert.True(usb4.GetStatus(1, out status));
            Assert.Equal(0u, status & 0x3F80u);

            // PresetCount loads the preset value into the count, SetCount writes the count
            // directly, and ResetCount sets it to zero.
            Assert.True(usb4.SetPresetValue(1, 499) && usb4.PresetCount(1) && usb4.GetCount(1, out count));
            Assert.Equal(499u, count);
            Assert.True(usb4.SetCount(1, 7) && usb4.GetCount(1, out count));
            Assert.Equal(7u, count);
            Assert.True(usb4.ResetCount(1) && usb4.GetCount(1, out count));
            Assert.Equal(0u, count);
        }

        [Fact]
        public void BuffersRecordsInTheFIFO()
        {
            // Capture is on for encoder 0 and triggering on a decrease is off, so only an increase
            // in its count should add a record.
            Assert.True(usb4.EnableFIFOBuffer());
            Assert.True(usb4.IsFIFOEnabled());
            Assert.True(usb4.SetCaptureEnabled(0, true) && usb4.SetTriggerOnDecrease(0, false));
            // 99 is a decrease from 100 and adds nothing; the next line's 101 is an increase and
            // adds one record.
            Bus.Set("3 99 200 300 400 5 0 10 20 30 40", "7 1 2 3 4 0 1");
            Assert.True(usb4.IsFIFOBufferEmpty());
            Bus.Set("3 101 200 300 400 5 0 10 20 30 40", "7 1 2 3 4 0 1");
            Assert.False(usb4.IsFIFOBufferEmpty());
            // 103, together with input 6, E-stop 1 and A2D 11, makes the second record, which
            // holds those values.
            Bus.Set("3 103 200 300 400 6 1 11 20 30 40", "7 1 2 3 4 0 1");
            uint buffered;
            Assert.True(usb4.GetFIFOBufferCount(out buffered));
            Assert.Equal(2u, buffered);
            Assert.False(usb4.IsFIFOBufferFull());

            int size = 1;
            uint[] time = new uint[10], c0 = new uint[10], c1 = new uint[10], c2 = new uint[10], c3 = new uint[10];
            uint[] a0 = new uint[10], a1 = new uint[10], a2 = new uint[10], a3 = new uint[10];
            byte[] s0 = new byte[10], s1 = new byte[10], s2 = new byte[10], s3 = new byte[10], input = new byte[10], estop = new byte[10];
            // size goes in as the most records to read and comes out as the number read; the
            // oldest record, count 101, comes first.
            Assert.True(usb4.ReadFIFOBuffer(ref size, time, c0, c1, c2, c3, s0, s1, s2, s3, input, estop, a0, a1, a2, a3, 0));
            Assert.Equal(1, size);
            Assert.Equal(new uint[] { 101, 200, 300, 400 }, new[] { c0[0], c1[0], c2[0], c3[0] });
            // A record's byte status is the status shifted right by seven bits, so the advance bit
            // is tested at that shifted position.
            Assert.Equal(USB4Wrapper.USB4.STATUS_BIT_LATCHED_ADVANCE_DETECTED >> 7, s0[0] & (USB4Wrapper.USB4.STATUS_BIT_LATCHED_ADVANCE_DETECTED >> 7));

            // Asks for up to five records but only the one with count 103 is left, and it was
            // taken later, so its time is greater.
            uint structSize = 5;
            USB4Wrapper.USB4.FIFOBufferRecord[] records = USB4Wrapper.USB4.FIFOBufferRecord.CreateArray(5);
            Assert.True(usb4.ReadFIFOBufferStruct(ref structSize, records, 0));
            Assert.Equal(1u, structSize);
            Assert.Equal(103u, records[0].Count[0]);
            Assert.Equal(6, records[0].Input);
            Assert.Equal(1, records[0].EStop);
            Assert.Equal(11, records[0].ADC[0]);
            Assert.True(records[0].Time > time[0]);

            // A decrease to 90 adds nothing until triggering on a decrease is turned on, after
            // which the decrease to 80 adds a record.
            Bus.Set("3 90 200 300 400 6 1 11 20 30 40", "7 1 2 3 4 0 1");
            Assert.True(usb4.IsFIFOBufferEmpty());
            Assert.True(usb4.SetTriggerOnDecrease(0, true));
            Bus.Set("3 80 200 300 400 6 1 11 20 30 40", "7 1 2 3 4 0 1");
            Assert.False(usb4.IsFIFOBufferEmpty());
            Assert.True(usb4.ClearFIFOBuffer());
            Assert.True(usb4.IsFIFOBufferEmpty());
            Assert.True(usb4.DisableFIFOBuffer());
            Assert.False(usb4.IsFIFOEnabled());
        }

        [Fact]
        public void DrivesDigitalIOAndInputTriggers()
        {
            byte value;
            Assert.True(usb4.ReadInputPortRegister(out value));
            Assert.Equal(5, value);
            // What is written to the output port reads back unchanged, 0xA5 here.
            Assert.True(usb4.WriteOutputPortRegister(0xA5) && usb4.ReadOutputPortRegister(out value));
            Assert.Equal(0xA5, value);
            bool isStopped;
            Assert.True(usb4.SetEStopBit(true) && usb4.GetEStopBit(out isStopped) && isStopped);
            Assert.True(usb4.SetInvertOutput(true) && usb4.GetInvertOutput(out isStopped) && isStopped);
            // Five drive settings given as ints, 1 meaning on, come back as bools, and the second
            // argument, 2, comes back as the out byte.
            Assert.True(usb4.SetOutputPortConfig(new[] { 1, 0, 1, 0, 0 }, 2));
            bool[] drives = new bool[5];
            Assert.True(usb4.GetOutputPortConfig(drives, out value));
            Assert.Equal(new[] { true, false, true, false, false }, drives);
            Assert.Equal(2, value);

            // Triggers are enabled on bits 0 and 2 with a rising edge only on bit 0, so bit 2
            // triggers on a falling edge.
            bool[] enable = { true, false, true, false, false, false, false, false };
            bool[] rising = { true, false, false, false, false, false, false, false };
            Assert.True(usb4.SetDigitalInputTriggerConfig(enable, rising));
            USB4Wrapper.USB4.DigitalInputTriggering flags;
            Assert.True(usb4.GetDigitalInputTriggerConfig(out flags));
            Assert.Equal(USB4Wrapper.USB4.DigitalInputTriggering.Bit0Enabled | USB4Wrapper.USB4.DigitalInputTriggering.Bit2Enabled | USB4Wrapper.USB4.DigitalInputTriggering.Bit0RisingEdge, flags);
            // The enum overload adds bit 1, and the array overload reads back all three settings.
            Assert.True(usb4.SetDigitalInputTriggerConfig(flags | USB4Wrapper.USB4.DigitalInputTriggering.Bit1Enabled));
            Assert.True(usb4.GetDigitalInputTriggerConfig(enable, rising));
            Assert.True(enable[1] && rising[0] && !rising[2]);

            usb4.EnableFIFOBuffer();
            Bus.Set("3 100 200 300 400 0 0 10 20 30 40", "7 1 2 3 4 0 1");  // bit 0 falls, bit 2 falls
            bool[] status = new bool[8];
            Assert.True(usb4.GetDigitalInputTriggerStatus(status));
            // Input going from 5 to 0 drops both bits, but only bit 2 triggers on a falling edge,
            // so only bit 2 latches.
            Assert.Equal(new[] { false, false, true, false, false, false, false, false }, status);
            Bus.Set("3 100 200 300 400 1 0 10 20 30 40", "7 1 2 3 4 0 1");  // bit 0 rises
            Assert.True(usb4.GetDigitalInputTriggerStatus(status));
            // Bit 2 stays latched when bit 0 rises, and each trigger added one FIFO record, two in
            // all.
            Assert.True(status[0] && status[2]);
            uint buffered;
            Assert.True(usb4.GetFIFOBufferCount(out buffered));
            Assert.Equal(2u, buffered);
            Assert.True(usb4.ClearDigitalInputTriggerStatus() && usb4.GetDigitalInputTriggerStatus(status));
            Assert.DoesNotContain(true, status);
        }

        [Fact]
        public void ReadsA2DAndSetsD2AAndPWM()
        {
            ushort a2d;
            // Channel 3 is the fourth A2D value on the first board's line, 40; channels run 0 to
            // 3, so channel 4 fails.
            Assert.True(usb4.GetA2D(3, out a2d));
            Assert.Equal(40, a2d);
            Assert.False(usb4.GetA2D(4, out a2d));
            Assert.Equal(USB4Wrapper.USB4.INVALID_A2D_CHANNEL, usb4.LastError);
            Assert.True(usb4.SetA2DSamplingFrequency(250) && usb4.GetA2DSamplingFrequency(out a2d));
            Assert.Equal(250, a2d);
            // D2A accepts 4095 and rejects 4096, and it rejects channel 4.
            Assert.True(usb4.SetD2A(0, 4095, true));
            Assert.False(usb4.SetD2A(4, 1, true));
            Assert.Equal(USB4Wrapper.USB4.INVALID_D2A_CHANNEL, usb4.LastError);
            Assert.False(usb4.SetD2A(0, 4096, true));
            Assert.True(usb4.SetD2AControlMode(1));

            byte divisor = 0, flags = 0;
            // GetPWMConfig returns what SetPWMConfig stored, and GetPWM reads channel 1's width
            // and period from the PW1 and PER1 registers written just before.
            Assert.True(usb4.SetPWMConfig(8, 3) && usb4.GetPWMConfig(out divisor, out flags));
            Assert.Equal(new byte[] { 8, 3 }, new[] { divisor, flags });
            uint width, period;
            Assert.True(usb4.WriteRegister(USB4Wrapper.USB4.USB4_PW1_REGISTER, 25) && usb4.WriteRegister(USB4Wrapper.USB4.USB4_PER1_REGISTER, 100));
            Assert.True(usb4.GetPWM(1, out width, out period));
            Assert.Equal(new uint[] { 25, 100 }, new[] { width, period });
        }

        [Fact]
        public void ReadsAndWritesRegisters()
        {
            uint value;
            // A register address is a channel base plus an offset: encoder 3's counter register
            // holds its bus count, 400, and writing its reset register sets the count to zero.
            Assert.True(usb4.ReadRegister(USB4Wrapper.USB4.USB4_ENCODER3_BASE + USB4Wrapper.USB4.COUNTER_REGISTER, out value));
            Assert.Equal(400u, value);
            Assert.True(usb4.WriteRegister(USB4Wrapper.USB4.USB4_ENCODER3_BASE + USB4Wrapper.USB4.RESET_CHANNEL_REGISTER, 0));
            Assert.True(usb4.GetCount(3, out value));
            Assert.Equal(0u, value);
            Assert.True(usb4.WriteRegister(USB4Wrapper.USB4.MATCH_REGISTER, 1234) && usb4.ReadRegister(USB4Wrapper.USB4.MATCH_REGISTER, out value));
            Assert.Equal(1234u, value);
            Assert.True(usb4.ReadRegister(USB4Wrapper.USB4.INPUT_PORT_REGISTER, out value));
            Assert.Equal(5u, value);
            // The A2D channel 2 register reads the third A2D value, 30; address 0x44 is rejected
            // with INVALID_REGISTER_NUMBER.
            Assert.True(usb4.ReadRegister(USB4Wrapper.USB4.USB4_A2D_CHANNEL2_REGISTER, out value));
            Assert.Equal(30u, value);
            Assert.False(usb4.ReadRegister(0x44, out value));
            Assert.Equal(USB4Wrapper.USB4.INVALID_REGISTER_NUMBER, usb4.LastError);
        }

        [Fact]
        public void KeepsBoardInfoEEPROMAndParameters()
        {
            ushort version, model, year;
            byte build, rom, month, day;
            uint serial;
            // Only checks that the info calls succeed, not the values they return.
            Assert.True(usb4.GetVersion(out version) && usb4.GetDriverBuildNumber(out build) && usb4.GetROM_ID(out rom));
            Assert.True(usb4.GetFactoryInfo(out model, out version, out serial, out month, out day, out year));

            byte[] data = new byte[256];
            data[0] = 42; data[1] = 43;
            // Two bytes written at 10 and three read from 9 give 0, 42, 43, so the byte before the
            // write reads zero; a two-byte read starting at 255 fails.
            Assert.True(usb4.WriteUserEEPROM(10, 2, data));
            byte[] read = new byte[256];
            Assert.True(usb4.ReadUserEEPROM(9, 3, read));
            Assert.Equal(new byte[] { 0, 42, 43 }, new[] { read[0], read[1], read[2] });
            Assert.False(usb4.ReadUserEEPROM(255, 2, read));

            byte address = 0;
            Assert.True(usb4.SetModuleAddress(9) && usb4.GetModuleAddress(out address));
            Assert.Equal(9, address);
            // Address 7 belongs to the other board, so it is refused with
            // MODULE_NUMBER_ALREADY_ASSIGNED.
            Assert.False(usb4.SetModuleAddress(7));
            Assert.Equal(USB4Wrapper.USB4.MODULE_NUMBER_ALREADY_ASSIGNED, usb4.LastError);

            uint preset = 0;
            // SaveParameters stores preset 11; after the preset is changed to 22,
            // ReadSavedParameters brings 11 back.
            Assert.True(usb4.SetPresetValue(0, 11) && usb4.SaveParameters());
            Assert.True(usb4.SetPresetValue(0, 22) && usb4.ReadSavedParameters() && usb4.GetPresetValue(0, out preset));
            Assert.Equal(11u, preset);
            // RestoreFactoryParameters sets the preset to zero and the module address back to 3,
            // the address from the bus line, not the 9 set above.
            Assert.True(usb4.RestoreFactoryParameters() && usb4.GetPresetValue(0, out preset) && usb4.GetModuleAddress(out address));
            Assert.Equal(0u, preset);
            Assert.Equal(3, address);
        }

        [Fact]
        public void KeepsTimeBasedLogSettingsAndAcquires()
        {
            byte[] trig1 = { 1, 2, 3, 4, 5, 6, 7, 8 }, trig2 = new byte[8], adc = new byte[8], pwm = new byte[8];
            ushort[] adcThreshold = { 100, 0, 0, 0, 0, 0, 0, 9 };
            uint[] pwmThreshold = { 0, 0, 0, 0, 0, 0, 0, 70000 };
            // Every array, the two values read back as and1 and and2, the channel mask and the
            // sample count read back as set; 70000 is a PWM threshold too large for 16 bits.
            Assert.True(usb4.SetTimeBasedLogSettings(trig1, 1, trig2, 0, adc, adcThreshold, pwm, pwmThreshold, 0xF, 500));
            byte[] rTrig1 = new byte[8], rTrig2 = new byte[8], rAdc = new byte[8], rPwm = new byte[8];
            ushort[] rAdcThreshold = new ushort[8];
            uint[] rPwmThreshold = new uint[8];
            byte and1, and2, channels;
            uint samples;
            Assert.True(usb4.GetTimeBasedLogSettings(rTrig1, out and1, rTrig2, out and2, rAdc, rAdcThreshold, rPwm, rPwmThreshold, out channels, out samples));
            Assert.Equal(trig1, rTrig1);
            Assert.Equal(adcThreshold, rAdcThreshold);
            Assert.Equal(pwmThreshold, rPwmThreshold);
            Assert.Equal(new object[] { (byte)1, (byte)0, (byte)0xF, 500u }, new object[] { and1, and2, channels, samples });

            // With multiplier 48000 and five samples, Until waits for the samples remaining to
            // reach 0, after which the FIFO holds exactly five records.
            Assert.True(usb4.SetSamplingRateMultiplier(48000) && usb4.SetSamplesToCollect(5) && usb4.StartAcquisition());
            uint remaining, buffered;
            Assert.True(Bus.Until(() => usb4.GetSamplesRemaining(out remaining) && remaining == 0));
            Assert.True(usb4.GetFIFOBufferCount(out buffered));
            Assert.Equal(5u, buffered);
            Assert.True(usb4.StopAcquisition());
        }

        [Fact]
        public void PollingThreadRaisesTheSixEvents()
        {
            var seen = new List<string>();
            // The handlers run on the polling thread, so each access to seen is locked.
            usb4.OnCountChanged += a => { lock (seen) seen.Add("count " + a.Counts[0]); };
            usb4.OnInputChanged += a => { lock (seen) seen.Add("input " + a.Value); };
            usb4.OnOutputChanged += a => { lock (seen) seen.Add("output " + a.Value); };
            usb4.OnA2DChanged += a => { lock (seen) seen.Add("a2d " + a.A2DValues[0]); };
            usb4.OnFIFOBufferCountChanged += a => { lock (seen) seen.Add("fifo " + a.Count); };
            usb4.OnFIFOBufferEnableChanged += a => { lock (seen) seen.Add("enabled " + a.Value); };
            Func<string, bool> saw = s => { lock (seen) return seen.Contains(s); };
            usb4.Interval = 20;
            Assert.Equal(20, usb4.Interval);
            // Once Start begins polling, the current values count 100, input 5, A2D 10 and FIFO
            // disabled are raised as events.
            Assert.True(usb4.Start());
            Assert.True(Bus.Until(() => saw("count 100") && saw("input 5") && saw("a2d 10") && saw("enabled False")));

            // Enabling the FIFO with capture on an increase, writing output 3 and raising the
            // count to 101 fires all six events, with the FIFO event reporting a count of 3.
            usb4.EnableFIFOBuffer();
            usb4.SetCaptureEnabled(0, true);
            usb4.SetTriggerOnIncrease(0, true);
            usb4.WriteOutputPortRegister(3);
            Bus.Set("3 101 200 300 400 4 0 12 20 30 40", "7 1 2 3 4 0 1");
            Assert.True(Bus.Until(() => saw("count 101") && saw("input 4") && saw("a2d 12") && saw("output 3") && saw("enabled True") && saw("fifo 3")));

            lock (seen) seen.Clear();
            // ForceUpdate raises count, input, output and FIFO state events again even though
            // nothing changed.
            usb4.ForceUpdate();
            Assert.True(Bus.Until(() => saw("count 101") && saw("input 4") && saw("output 3") && saw("enabled True")));
            lock (seen) seen.Clear();
            // About five polls at 20 ms go by without raising any event.
            Bus.Set("# the board is unplugged: its reads fail and report no values");
            Thread.Sleep(100);
            lock (seen) Assert.Empty(seen);
            // After Stop, a changed bus raises no event.
            usb4.Stop();
            lock (seen) seen.Clear();
            Bus.Set("3 102 200 300 400 4 0 12 20 30 40", "7 1 2 3 4 0 1");
            Thread.Sleep(100);
            Assert.Empty(seen);
        }
    }
}
