/*
 * Connects to a USB4 encoder board when the form loads, sets up each channel, and subscribes to
 * two board events that arrive off the UI thread and are moved back onto it with BeginInvoke.
 * Count events update the four labels and append encoder 0 and 1 positions to mCoordinates, which
 * picCanvas_Paint draws as a scaled path. Start Capture clears and enables the board's FIFO and
 * opens a tab-separated log; while capturing, each FIFO count change drains records through the
 * parallel arrays into the file until Stop closes it. Read File replays encoder 0 and 1 columns
 * from such a log onto the canvas. Invert flags, the field choice and the log path are restored
 * from settings on load and saved on closing.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using USB4Wrapper;

namespace USB4TraceCounts
{
   public partial class Form1 : Form
   {
      //Text file filter for file dialogs
      private const string TEXT_FILE_FILTER = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*";

      /// <summary>
      /// Null until Form1_Load creates it and null again after FormClosing shuts it down; the
      /// invert handlers test for null before using it.
      /// </summary>
      private USB4 mUSB4 = null;

      /// <summary>
      /// One timestamp unit in seconds, 1/48,000,000, which F9 formatting prints as 0.000000021; a
      /// difference of 48,000 units is 0.001 seconds.
      /// </summary>
      private const double USB4_TIMESTAMP_NS_DELTA = 1.0000000000 / 48000000;  //Time period for USB4 timestamp in seconds

      /// <summary>
      /// Indexed by channel so the count loop can update the label for encoder i; the constructor
      /// fills slots 0 to 3.
      /// </summary>
      private Label[] mlblCounts = new Label[USB4.MAX_ENCODERS];

      /// <summary>
      /// Last counts shown, compared with each event's counts so labels and canvas points change
      /// only on a difference. It starts at zeros, so an event reporting 0,0 for encoders 0 and 1
      /// adds no point.
      /// </summary>
      private uint[] mCounts = null;

      /// <summary>
      /// Divisors for the canvas scale; paint uses index 0 for X and index 1 for Y. They are set to
      /// 499 before Initialize so paint never divides by zero, and each is raised to at least 499
      /// after the preset is read.
      /// </summary>
      private uint[] mScaledValues = null;

      /// <summary>
      /// Points in raw count units, one per change of encoder 0 or 1, added by count events and by
      /// Read File; cleared by Clear Canvas and Start Capture.
      /// </summary>
      List<Point> mCoordinates = new List<Point>();

      /// <summary>
      /// Capacity of every parallel array below, so also the most records one read pass can take.
      /// </summary>
      private static int FIFO_BUFFER_ARRAY_SIZE = 10000;

      /// <summary>
      /// Last FIFO count seen; the count event skips repeats by comparing with it, and the save
      /// pass overwrites it with fresh reads and with the clamped read size.
      /// </summary>
      private uint mFIFOBufferCount = 0;

      /// <summary>
      /// Parallel arrays: index i in each array belongs to the same FIFO record, filled by one
      /// ReadFIFOBuffer call.
      /// </summary>
      private uint[] uiTimeStampArray = new uint[FIFO_BUFFER_ARRAY_SIZE];

      private uint[] uiCount0Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      private uint[] uiCount1Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      private uint[] uiCount2Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      private uint[] uiCount3Array = new uint[FIFO_BUFFER_ARRAY_SIZE];

      private byte[] yStatus0Array = new byte[FIFO_BUFFER_ARRAY_SIZE];
      private byte[] yStatus1Array = new byte[FIFO_BUFFER_ARRAY_SIZE];
      private byte[] yStatus2Array = new byte[FIFO_BUFFER_ARRAY_SIZE];
      private byte[] yStatus3Array = new byte[FIFO_BUFFER_ARRAY_SIZE];

      private byte[] yInputArray = new byte[FIFO_BUFFER_ARRAY_SIZE];
      private byte[] yEStopArray = new byte[FIFO_BUFFER_ARRAY_SIZE];

      private uint[] uiADC0Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      private uint[] uiADC1Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      private uint[] uiADC2Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      private uint[] uiADC3Array = new uint[FIFO_BUFFER_ARRAY_SIZE];
      /// <summary>
      /// Records written in the current capture; it supplies RecNo, and zero marks the next record
      /// as the first, whose time difference is 0.
      /// </summary>
      private uint mSamplesCollected = 0;
      /// <summary>
      /// Timestamp of the last record written, kept across save passes for the time difference
      /// column.
      /// </summary>
      private uint mPreviousTimeStamp = 0;
      /// <summary>
      /// Open log writer between a successful Start and Stop; null otherwise.
      /// </summary>
      private StreamWriter mFile = null;
      /// <summary>
      /// Gates whether FIFO count events write to the file or only update the label.
      /// </summary>
      private bool mCollectingData = false;

      public Form1()
      {
         // Must run before the label array is filled, since it creates the label controls.
         InitializeComponent();

         mlblCounts[0] = lblEncoder0;
         mlblCounts[1] = lblEncoder1;
         mlblCounts[2] = lblEncoder2;
         mlblCounts[3] = lblEncoder3;
      }

      private void Form1_Load(object sender, EventArgs e)
      {
         this.Text = Form1.ApplicationName + ' ' + Application.ProductVersion;

         try
         {
            chkIncludeAllFields.Checked = USB4TraceCounts.Properties.Settings.Default.IncludeAllFIFOFields;
            txtLogFileName.Text = USB4TraceCounts.Properties.Settings.Default.LogFile;

            mUSB4 = new USB4();
            mCounts = new uint[USB4.MAX_ENCODERS];
            // Set before the board is touched so the canvas scale has usable divisors even if
            // Initialize fails.
            mScaledValues = new uint[] { 499, 499, 499, 499 };

            // When Initialize returns false no channel is configured and no events are subscribed,
            // yet the invert boxes and Reset button are still enabled below.
            if (mUSB4.Initialize())
            {
               for (short channel = 0; channel < mCounts.Length; channel++)
               {
                  // Every channel starts forward; restoring a stored true below raises
                  // CheckedChanged and sets it reverse, while a stored false leaves Checked
                  // unchanged, fires no event, and keeps this forward setting.
                  mUSB4.SetForward(channel, true);
                  mUSB4.SetCounterMode(channel, 0x0003);
                  mUSB4.SetMultiplier(channel, 1); //quad channel A and B
                  // The preset becomes the canvas divisor for this channel; a preset of 999 scales
                  // to 999, while a preset of 100 is raised to 499.
                  mUSB4.GetPresetValue(channel, out mScaledValues[channel]);

                  if (mScaledValues[channel] < 499)
                  {
                     mScaledValues[channel] = 499;
                  }
               }

               mUSB4.Interval = 10;
               mUSB4.Start();

               // Both handlers are attached only after Start, and only when Initialize succeeded.
               mUSB4.OnCountChanged += mUSB4_OnCountChanged;
               mUSB4.OnFIFOBufferCountChanged += mUSB4_OnFIFOBufferCountChanged;
               
               for (short i = 0; i < USB4.MAX_ENCODERS; i++)
               {
                  mUSB4.SetTriggerOnIncrease(i, true);  //enable fifo buffer
                  mUSB4.SetTriggerOnDecrease(i, true);  //enable fifo buffer
                  mUSB4.SetCaptureEnabled(i, true);  //enable fifo buffer
               }
            }

            // Restored after the board's channels are set forward, so a kept inversion reaches the board.
            chkInvertX.Checked = USB4TraceCounts.Properties.Settings.Default.Invert0;
            chkInvertY.Checked = USB4TraceCounts.Properties.Settings.Default.Invert1;
            chkInvertEncoder2.Checked = USB4TraceCounts.Properties.Settings.Default.Invert2;
            chkInvertEncoder3.Checked = USB4TraceCounts.Properties.Settings.Default.Invert3;

            // Reached only if nothing above threw; an exception leaves these controls disabled.
            btnResetCounts.Enabled = true;
            chkInvertX.Enabled = true;
            chkInvertY.Enabled = true;
            chkInvertEncoder2.Enabled = true;
            chkInvertEncoder3.Enabled = true;

         }
         catch (Exception ex)
         {
            MessageBox.Show(this, "Caught exception: " + ex.Message, "Loading USB4 Trace Counts",
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
         }
      }

      /// <summary>
      /// Uses the entry assembly's title attribute, falling back to the assembly name when the
      /// title is blank or whitespace.
      /// </summary>
      public static string ApplicationName
      {
         get
         {
            Assembly assembly = Assembly.GetEntryAssembly();
            string appName =
               ((AssemblyTitleAttribute)assembly.GetCustomAttributes(typeof(AssemblyTitleAttribute), false)[0]).Title;
            if (String.IsNullOrWhiteSpace(appName))
            {
               appName = assembly.GetName().Name;
            }

            return appName;
         }
      }

      #region Events

      #region mUSB4_OnFIFOBufferCountChanged

      /// <summary>
      /// Same signature as the handler so it can post itself to the UI thread.
      /// </summary>
      private delegate void OnFIFOCountChangedDelegate(CountChangeEventArgs args);

      /// <summary>
      /// Board events may arrive on another thread; the handler re-queues itself with BeginInvoke
      /// and does its work only on the UI thread.
      /// </summary>
      private void mUSB4_OnFIFOBufferCountChanged(CountChangeEventArgs args)
      {
         if (this.InvokeRequired)
         {
            this.BeginInvoke(new OnFIFOCountChangedDelegate(mUSB4_OnFIFOBufferCountChanged), args);
         }
         else
         {
            // Repeated reports of the same count do nothing, so a save pass runs only when the
            // buffered count changes.
            if (mFIFOBufferCount != args.Count)
            {
               lblSamplesBuffered.Text = args.Count.ToString();
               mFIFOBufferCount = args.Count;

               // Outside a capture the count is only displayed; the records stay in the board's
               // buffer.
               if (mCollectingData)
               {
                  SaveCollectedDataToFile();
               }
            }
         }
      }

      #endregion mUSB4_OnFIFOBufferCountChanged

      #region Form1_FormClosing

      /// <summary>
      /// Shuts the board down first so no more events are queued, then saves settings, then closes
      /// a log left open if the form closes during a capture without Stop.
      /// </summary>
      private void Form1_FormClosing(object sender, FormClosingEventArgs e)
      {
         if (mUSB4 != null)
         {
            mUSB4.Shutdown();

            mUSB4 = null;
         }

         USB4TraceCounts.Properties.Settings.Default.Invert0 = chkInvertX.Checked;
         USB4TraceCounts.Properties.Settings.Default.Invert1 = chkInvertY.Checked;
         USB4TraceCounts.Properties.Settings.Default.Invert2 = chkInvertEncoder2.Checked;
         USB4TraceCounts.Properties.Settings.Default.Invert3 = chkInvertEncoder3.Checked;
         USB4TraceCounts.Properties.Settings.Default.IncludeAllFIFOFields = chkIncludeAllFields.Checked;
         USB4TraceCounts.Properties.Settings.Default.LogFile = txtLogFileName.Text;

         USB4TraceCounts.Properties.Settings.Default.Save();

         if (mFile != null)
         {
            mFile.Close();
            mFile = null;
         }
      }

      #endregion Form1_FormClosing

      #region mUSB4_OnCountChanged

      private delegate void OnCountChangedDelegate(CountAndTimeChangeEventArgs args);

      /// <summary>
      /// Marshals to the UI thread like the FIFO handler, then records a canvas point and refreshes
      /// changed labels.
      /// </summary>
      private void mUSB4_OnCountChanged(CountAndTimeChangeEventArgs args)
      {
         if (this.InvokeRequired)
         {
            this.BeginInvoke(new OnCountChangedDelegate(mUSB4_OnCountChanged), args);
         }
         else
         {
            // The point added is the new position. The cast turns counts above int.MaxValue
            // negative, e.g. 4294967295 becomes -1.
            if ((mCounts[0] != args.Counts[0]) || (mCounts[1] != args.Counts[1]))
            {
               mCoordinates.Add(new Point((int)args.Counts[0], (int)args.Counts[1]));
               // Refresh repaints at once, redrawing the whole path each time a point is added.
               picCanvas.Refresh();
            }

            // mCounts is updated only after the point check above, so that check compares against
            // the previous values.
            for (short i = 0; i < mCounts.Length; i++)
            {
               if (mCounts[i] != args.Counts[i])
               {
                  mlblCounts[i].Text = args.Counts[i].ToString();
                  mCounts[i] = args.Counts[i];
               }
            }
         }
      }

      #endregion mUSB4_OnCountChanged

      #region btnResetCounts_Click

      /// <summary>
      /// Only asks the board to zero each channel; the labels and canvas change when later count
      /// events report the new values.
      /// </summary>
      private void btnResetCounts_Click(object sender, EventArgs e)
      {
         for (short i = 0; i < mCounts.Length; i++)
         {
            mUSB4.ResetCount(i);
         }
      }

      #endregion btnResetCounts_Click

      #region picCanvas_Paint

      /// <summary>
      /// Draws axes, border and origin text in pixel space, then sets a transform so points in
      /// count units map onto the box. With default prepend order the translate applies before the
      /// scale: for width 526 and divisor 499, x is (count + 10) × 1.054, so count 0 lands near
      /// pixel 10.5 and count 489 at pixel 526.
      /// </summary>
      private void picCanvas_Paint(object sender, PaintEventArgs e)
      {
         Graphics g = e.Graphics;

         // The same pen is reused for the path below after its colour, width and end cap are
         // changed.
         Pen pen = new Pen(Color.LightGray, 7);
         pen.StartCap = System.Drawing.Drawing2D.LineCap.Round;
         pen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor;
         g.DrawLine(pen, 0, 0, picCanvas.ClientSize.Width, 0);
         g.DrawLine(pen, 0, 0, 0, picCanvas.ClientSize.Height);

         using (Pen border = new Pen(Color.Red, 1))
         {
            // Drawn 10 pixels short of the client size on each axis.
            g.DrawRectangle(border, 0, 0, picCanvas.ClientSize.Width - 10, picCanvas.ClientSize.Height - 10);
         }

         using (Font font = new Font("Arial", 12))
         {
            g.DrawString("(0,0)", font, Brushes.Black, new PointF(5, 5));
         }

         // Scale model and view
         g.ScaleTransform(picCanvas.ClientSize.Width / (float)mScaledValues[0], picCanvas.ClientSize.Height / (float)mScaledValues[1]);
         g.TranslateTransform(10, 10);

         // A path needs at least two points; a single point is not drawn.
         if (mCoordinates.Count > 1)
         {
            System.Drawing.Drawing2D.GraphicsPath path = new System.Drawing.Drawing2D.GraphicsPath();
            // Joins consecutive points in capture order, so the path follows the sequence of
            // positions.
            path.AddLines(mCoordinates.ToArray());

            pen.Color = Color.Blue;
            pen.Width = 2;
            pen.EndCap = System.Drawing.Drawing2D.LineCap.Round;

            g.DrawPath(pen, path);
            path.Dispose();
         }

         //Cleanup
         pen.Dispose();
      }

      #endregion picCanvas_Paint

      #region btnClearCanvas_Click

      private void btnClearCanvas_Click(object sender, EventArgs e)
      {
         // Clears only the drawing; counts and the log are untouched.
         mCoordinates.Clear();
         picCanvas.Refresh();
      }

      #endregion btnClearCanvas_Click

      #region chkInvertX_CheckedChanged

      /// <summary>
      /// Checked means reverse counting, so the board receives the negation; the same rule holds
      /// for all four boxes.
      /// </summary>
      private void chkInvertX_CheckedChanged(object sender, EventArgs e)
      {
         if (mUSB4 != null)
            mUSB4.SetForward(0, !chkInvertX.Checked);
      }

      #endregion chkInvertX_CheckedChanged

      #region chkInvertY_CheckedChanged

      private void chkInvertY_CheckedChanged(object sender, EventArgs e)
      {
         if (mUSB4 != null)
            mUSB4.SetForward(1, !chkInvertY.Checked);
      }

      #endregion chkInvertY_CheckedChanged

      #region chkInvertEncoder2_CheckedChanged

      private void chkInvertEncoder2_CheckedChanged(object sender, EventArgs e)
      {
         if (mUSB4 != null)
            mUSB4.SetForward(2, !chkInvertEncoder2.Checked);
      }

      #endregion chkInvertEncoder2_CheckedChanged

      #region chkInvertEncoder3_CheckedChanged

      private void chkInvertEncoder3_CheckedChanged(object sender, EventArgs e)
      {
         if (mUSB4 != null)
            mUSB4.SetForward(3, !chkInvertEncoder3.Checked);
      }

      #endregion chkInvertEncoder3_CheckedChanged

      #region btnStartLogging_Click

      private void btnStartLogging_Click(object sender, EventArgs e)
      {
         // Empties the board's buffer so the log starts with records from this capture only.
         mUSB4.ClearFIFOBuffer();
         mUSB4.EnableFIFOBuffer();

         //Clear drawing canvas
         mCoordinates.Clear();

         //Get fifo buffer count
         mUSB4.GetFIFOBufferCount(out mFIFOBufferCount);
         lblSamplesBuffered.Text = mFIFOBufferCount.ToString();

         //Refresh canvas
         picCanvas.Refresh();

         // Restarts RecNo at 1 and makes the first record's time difference 0.
         mSamplesCollected = 0;

         try
         {
            //If internal file writer is open, close it first just to make sure we clean up.
            if (mFile != null)
            {
               // A writer still open is closed before the same or another path is opened again.
               mFile.Close();
            }

            //Open log file for writing
            mFile = new StreamWriter(txtLogFileName.Text, false);

            //Write header line into file
            if (chkIncludeAllFields.Checked)
            {
               // Column order matches the rows written in SaveCollectedDataToFile;
               // TimeDiffInSeconds and the later columns appear only with all fields on.
               mFile.WriteLine("RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp (1unit=" + USB4_TIMESTAMP_NS_DELTA.ToString("F9") + "seconds)\tTimeDiffInSeconds\tStatus0\tStatus1\tStatus2\tStatus3\tADC0\tADC1\tADC2\tADC3\tEStop");
            }
            else
            {
               mFile.WriteLine("RecNo\tEncoder0\tEncoder1\tEncoder2\tEncoder3\tInput\tTimeStamp (1unit=" + USB4_TIMESTAMP_NS_DELTA.ToString("F9") + "seconds)");
            }

            // Locks the path and field choice during capture; the field choice is read for every
            // record, so locking it keeps rows matching the header.
            txtLogFileName.Enabled = false;
            btnSetLogFileName.Enabled = false;
            btnStopLogging.Enabled = true;
            btnStartLogging.Enabled = false;
            btnReadFile.Enabled = false;
            chkIncludeAllFields.Enabled = false;

            // Set only after the file opened, so a failed open leaves events writing nothing.
            mCollectingData = true;

            toolStripStatusLabel1.Text = "Collecting Data...";

            lblSamplesCollected.Text = mSamplesCollected.ToString();
         }
         catch (Exception ex)
         {
            // On failure the FIFO stays enabled but mCollectingData stays false, so count events
            // only update the label.
            MessageBox.Show("Failed to open file: " + txtLogFileName.Text + "\n" + ex.Message);
         }
      }

      #endregion btnStartLogging_Click

      #region btnStopLogging_Click

      private void btnStopLogging_Click(object sender, EventArgs e)
      {
         // Cleared first so a queued FIFO event arriving during stop does not write.
         mCollectingData = false;
         mUSB4.DisableFIFOBuffer();

         // If a save pass already closed and nulled mFile, Close throws here; the message goes to
         // the status bar and the controls below are still re-enabled.
         try
         {
            //Write last data buffer to file and close it.
            mFile.Close();
            mFile = null;

            toolStripStatusLabel1.Text = "Data saved to log file.";
         }
         catch (Exception ex)
         {
            toolStripStatusLabel1.Text = "Exception: " + ex.Message;
         }

         txtLogFileName.Enabled = true;
         btnSetLogFileName.Enabled = true;
         btnStopLogging.Enabled = false;
         btnStartLogging.Enabled = true;
         btnReadFile.Enabled = true;
         chkIncludeAllFields.Enabled = true;
      }

      /// <summary>
      /// Drains the buffered records to the log, at most FIFO_BUFFER_ARRAY_SIZE a pass. RecNo
      /// continues from mSamplesCollected across calls. On any exception the file is closed and the
      /// count reset, so later passes write nothing until capture is started again.
      /// </summary>
      private void SaveCollectedDataToFile()
      {
         try
         {
            // With no open file nothing is read, but the buffered count label is still refreshed
            // below.
            if (mFile != null)
            {
               //Read out the fifo buffer values
               mUSB4.GetFIFOBufferCount(out mFIFOBufferCount);

               // One pass reads at most what the arrays hold; the rest follow on the next count
               // change.
               mFIFOBufferCount = Math.Min(mFIFOBufferCount, (uint)FIFO_BUFFER_ARRAY_SIZE);
               // Timeout of 0; a false result, a short read included, skips writing for this pass
               // and leaves mSamplesCollected unchanged.
               if (ReadFIFOBuffer((int)mFIFOBufferCount, 0))
               {
                  double timeDiffInSeconds;

                  for (uint i = 0; i < mFIFOBufferCount; i++)
                  {
                     // Seconds from the previous record of this capture, 0 for its first. The
                     // unsigned difference stays right when the timestamp wraps past uint.MaxValue.
                     timeDiffInSeconds = mSamplesCollected == 0 ? 0 : unchecked(uiTimeStampArray[i] - mPreviousTimeStamp) * USB4_TIMESTAMP_NS_DELTA;
                     // Kept across passes, so the next pass's first record is timed against this
                     // one; previous 4294967290 and current 10 give 16 units, about 0.00000033
                     // seconds.
                     mPreviousTimeStamp = uiTimeStampArray[i];
                     // Incremented before writing, so the first row of a capture has RecNo 1.
                     mSamplesCollected += 1;

                     // Read for each record; the checkbox is locked during capture so rows stay
                     // consistent with the header.
                     if (chkIncludeAllFields.Checked)
                     {
                        mFile.WriteLine(mSamplesCollected.ToString() + '\t' +
                                       uiCount0Array[i].ToString() + '\t' +
                                       uiCount1Array[i].ToString() + '\t' +
                                       uiCount2Array[i].ToString() + '\t' +
                                       uiCount3Array[i].ToString() + '\t' +
                                       yInputArray[i].ToString() + '\t' +
                                       uiTimeStampArray[i].ToString() + '\t' +
                                       timeDiffInSeconds.ToString("F9") + '\t' +
                                       yStatus0Array[i].ToString() + '\t' +
                                       yStatus1Array[i].ToString() + '\t' +
                                       yStatus2Array[i].ToString() + '\t' +
                                       yStatus3Array[i].ToString() + '\t' +
                                       uiADC0Array[i].ToString() + '\t' +
                                       uiADC1Array[i].ToString() + '\t' +
                                       uiADC2Array[i].ToString() + '\t' +
                                       uiADC3Array[i].ToString() + '\t' +
                                       yEStopArray[i].ToString());
                     }
                     else
                     {
                        mFile.WriteLine(mSamplesCollected.ToString() + '\t' +
                                       uiCount0Array[i].ToString() + '\t' +
                                       uiCount1Array[i].ToString() + '\t' +
                                       uiCount2Array[i].ToString() + '\t' +
                                       uiCount3Array[i].ToString() + '\t' +
                                       yInputArray[i].ToString() + '\t' +
                                       uiTimeStampArray[i].ToString());
                     }
                  }
               }

               // Flushed after each pass so the file holds every row written so far.
               mFile.Flush();
            }

            // Read again after draining so the label shows what is still buffered, e.g. 15,000
            // when 25,000 were waiting and 10,000 were read.
            mUSB4.GetFIFOBufferCount(out mFIFOBufferCount);
            lblSamplesBuffered.Text = mFIFOBufferCount.ToString();
         }
         catch (Exception ex)
         {
            toolStripStatusLabel1.Text = "Caught exception: " + ex.Message;
            // Closing and nulling the file ends writing for this capture; Stop must be used before
            // Start is enabled again.
            if (mFile != null)
            {
               mFile.Close();
               mFile = null;
               mSamplesCollected = 0;
            }
         }

         // Updated on every pass, including after an exception, when it shows 0.
         lblSamplesCollected.Text = mSamplesCollected.ToString();
      }

      /// <summary>
      /// Wraps the board read into the shared arrays; the record count is passed by reference and
      /// compared afterwards. A thrown exception is shown in a message box and yields false.
      /// </summary>
      private bool ReadFIFOBuffer(int recordsToRead, uint timeoutInMilliseconds)
      {
         bool bReadSuccess = false;

         // Clamped again so the board is never asked for more records than the arrays hold.
         int recordsToReadFromArray = Math.Min(recordsToRead, FIFO_BUFFER_ARRAY_SIZE);

         try
         {

            bReadSuccess = mUSB4.ReadFIFOBuffer(ref recordsToReadFromArray,
                                  uiTimeStampArray,
                                  uiCount0Array, uiCount1Array, uiCount2Array, uiCount3Array,
                                  yStatus0Array, yStatus1Array, yStatus2Array, yStatus3Array,
                                  yInputArray, yEStopArray, uiADC0Array, uiADC1Array, uiADC2Array, uiADC3Array, 0);
         }
         catch (Exception ex)
         {
            MessageBox.Show("Failed to read FIFO buffer: \n" + ex.Message);
         }

         // True only when the device read succeeded and returned exactly recordsToRead records.
         return bReadSuccess && recordsToRead == recordsToReadFromArray;
      }

      #endregion btnStopLogging_Click

      /// <summary>
      /// Start and Read File need a non-empty path. The box is disabled during capture, so Stop is
      /// never disabled mid-capture here.
      /// </summary>
      private void txtLogFileName_TextChanged(object sender, EventArgs e)
      {
         btnStartLogging.Enabled = txtLogFileName.Text.Length > 0;
         btnReadFile.Enabled = btnStartLogging.Enabled;
         btnStopLogging.Enabled = false;
      }

      /// <summary>
      /// No overwrite prompt is shown; Start later opens the chosen file with append false,
      /// replacing its contents.
      /// </summary>
      private void btnSetLogFileName_Click(object sender, EventArgs e)
      {
         SaveFileDialog saveFileDialog = new SaveFileDialog();
         saveFileDialog.Title = "Where do you want to save the log file?";
         saveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
         saveFileDialog.Filter = TEXT_FILE_FILTER;
         saveFileDialog.RestoreDirectory = true;
         saveFileDialog.FileName = "USB4 Logfile.txt";
         saveFileDialog.CheckFileExists = false;
         saveFileDialog.CreatePrompt = false;
         saveFileDialog.OverwritePrompt = false;

         if (saveFileDialog.ShowDialog() == DialogResult.OK)
         {
            txtLogFileName.Text = saveFileDialog.FileName;
         }
      }

      /// <summary>
      /// Appends encoder 0 and 1 positions from a log to the existing points without clearing them.
      /// The header must start with "Rec" and have at least 7 tab-separated fields; each following
      /// row's columns 1 and 2 must parse as unsigned integers.
      /// </summary>
      private void btnReadFile_Click(object sender, EventArgs e)
      {
         int iCount = 0;
         string szLine;
         string[] ary;
         UInt32[] count = new UInt32[2];
         UInt32[] previousCount = new UInt32[2];
         bool bSuccess = false;
         StreamReader reader = null;

         try
         {
            reader = new StreamReader(txtLogFileName.Text);

            szLine = reader.ReadLine();
            if (szLine != null)
            {
               if (szLine.StartsWith("Rec"))
               {
                  ary = szLine.Split(new char[] { '\t' });
                  if (ary.Length >= 7)
                  {
                     bSuccess = true;
                  }
               }
            }

            // Stops at end of file, at the first bad row, or once more than 1,000,000 rows have
            // been parsed.
            while (bSuccess && ((szLine = reader.ReadLine()) != null) && (iCount <= 1000000))
            {
               ary = szLine.Split(new char[] { '\t' });
               if (UInt32.TryParse(ary[1], out count[0]))
               {
                  if (UInt32.TryParse(ary[2], out count[1]))
                  {
                     // A row repeating the previous position adds no point; previousCount starts
                     // at 0,0, so a first row at 0,0 is skipped too.
                     if ((previousCount[0] != count[0]) || (previousCount[1] != count[1]))
                     {
                        mCoordinates.Add(new Point((int)count[0], (int)count[1]));
                        previousCount[0] = count[0];
                        previousCount[1] = count[1];
                     }
                     iCount++;
                  }
                  else
                  {
                     bSuccess = false;
                  }
               }
               else
               {
                  bSuccess = false;
               }
            }

            // Reaching the end of the file keeps bSuccess true; an empty file, a bad header or an
            // unparseable row reports the format error, keeping any points added before the bad
            // row.
            if (!bSuccess)
            {
               toolStripStatusLabel1.Text = "Invalid file format.";
            }

            picCanvas.Refresh();
         }
         catch (Exception ex)
         {
            toolStripStatusLabel1.Text = "Caught exception reading log file: " + ex.ToString();
         }
         finally
         {
            // Closes the file in one place, also after an exception, e.g. a line of fewer than
            // three columns, so it is not left open.
            if (reader != null)
            {
               reader.Close();
            }
         }
      }

      #endregion Events
   }
}
