// STAND-IN for Windows' WMI event service (System.Management), which Mono lacks: only what
// 004_USB4MultipleDevices calls. A started ManagementEventWatcher watches the simulated bus of the
// USB4 stand-in (the file that USB4_DEVICES names) at the query's "within" interval, and raises
// __InstanceCreationEvent or __InstanceDeletionEvent for each board that appears or goes, with a
// TargetInstance whose Dependent names the board as USB\VID_09C9&PID_0044\ plus its address.
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;

namespace System.Management
{
    /// <summary>
    /// Each watcher tick rereads the bus file and compares its set of addresses with the previous
    /// one, raising deletion events before creation events. The scope and its options are stored
    /// but never used to connect.
    /// </summary>
    public class ConnectionOptions
    {
        public bool EnablePrivileges { get; set; }
    }

    public class ManagementScope
    {
        public ManagementScope(string path)
        {
            Path = path;
        }

        public string Path { get; private set; }

        public ConnectionOptions Options { get; } = new ConnectionOptions();
    }

    public class WqlEventQuery
    {
        public WqlEventQuery(string queryString)
        {
            QueryString = queryString;
        }

        public string QueryString { get; private set; }

        /// <summary>The polling interval that the query's "within" clause gives, in seconds.</summary>
        internal double Within
        {
            get
            {
                Match within = Regex.Match(QueryString, @"\bwithin\s+([0-9.]+)", RegexOptions.IgnoreCase);
                return within.Success ? double.Parse(within.Groups[1].Value, CultureInfo.InvariantCulture) : 1;
            }
        }
    }

    public class ManagementPath
    {
        private readonly string mPath;

        public ManagementPath(string path)
        {
            mPath = path;
        }

        public override string ToString()
        {
            return mPath;
        }
    }

    public class PropertyData
    {
        public PropertyData(object value)
        {
            Value = value;
        }

        public object Value { get; private set; }
    }

    public class PropertyDataCollection
    {
        private readonly Dictionary<string, PropertyData> mProperties = new Dictionary<string, PropertyData>(StringComparer.OrdinalIgnoreCase);

        public PropertyData this[string propertyName]
        {
            get { return mProperties[propertyName]; }
        }

        internal void Add(string name, object value)
        {
            mProperties[name] = new PropertyData(value);
        }
    }

    public class ManagementBaseObject : IDisposable
    {
        internal ManagementBaseObject(string className)
        {
            ClassPath = new ManagementPath(className);
        }

        public ManagementPath ClassPath { get; private set; }

        public PropertyDataCollection Properties { get; } = new PropertyDataCollection();

        /// <summary>
        /// This stub releases nothing, unlike System.Management, where Dispose frees the underlying
        /// WMI object.
        /// </summary>
        public void Dispose()
        {
        }
    }

    public class EventArrivedEventArgs : EventArgs
    {
        internal EventArrivedEventArgs(ManagementBaseObject newEvent)
        {
            NewEvent = newEvent;
        }

        public ManagementBaseObject NewEvent { get; private set; }
    }

    public delegate void EventArrivedEventHandler(object sender, EventArrivedEventArgs e);

    public class ManagementEventWatcher
    {
        private readonly WqlEventQuery mQuery;
        private Timer mTimer;
        private HashSet<string> mBoards;

        /// <summary>
        /// The scope is ignored here, so Start never connects and never fails on a bad namespace
        /// path, unlike System.Management, which throws a ManagementException.
        /// </summary>
        public ManagementEventWatcher(ManagementScope scope, WqlEventQuery query)
        {
            mQuery = query;
        }

        public event EventArrivedEventHandler EventArrived;

        public void Start()
        {
            mBoards = Boards();
            int interval = (int)(mQuery.Within * 1000);
            mTimer = new Timer(state => Watch(), null, interval, interval);
        }

        public void Stop()
        {
            if (mTimer != null)
            {
                mTimer.Dispose();
                mTimer = null;
            }
        }

        /// <summary>The addresses of the boards on the bus: the first field of each line.</summary>
        private static HashSet<string> Boards()
        {
            string bus = Environment.GetEnvironmentVariable("USB4_DEVICES");
            if (string.IsNullOrEmpty(bus) || !File.Exists(bus))
            {
                return new HashSet<string>();
            }
            return new HashSet<string>(File.ReadAllLines(bus)
                .Select(line => line.Split('#')[0].Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries))
                .Where(fields => fields.Length > 0)
                .Select(fields => fields[0]));
        }

        private void Watch()
        {
            HashSet<string> boards;
            try
            {
                boards = Boards();
            }
            catch (IOException)
            {
                return;  // the file is being replaced: look again at the next interval
            }
            foreach (string gone in mBoards.Except(boards))
            {
                Raise("__InstanceDeletionEvent", gone);
            }
            foreach (string added in boards.Except(mBoards))
            {
                Raise("__InstanceCreationEvent", added);
            }
            mBoards = boards;
        }

        private void Raise(string eventClass, string address)
        {
            var target = new ManagementBaseObject("Win32_USBControllerDevice");
            target.Properties.Add("Dependent", @"USB\VID_09C9&PID_0044\" + address);
            var newEvent = new ManagementBaseObject(eventClass);
            newEvent.Properties.Add("TargetInstance", target);
            EventArrivedEventHandler handler = EventArrived;
            if (handler != null)
            {
                handler(this, new EventArrivedEventArgs(newEvent));
            }
        }
    }
}
