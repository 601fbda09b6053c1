using System;
using System.IO;
using System.Threading;

namespace USB4.Tests
{
    /// <summary>The simulated bus of the USB4 stand-in: a file of board lines that USB4_DEVICES names.</summary>
    public static class Bus
    {
        public static readonly string Path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "usb4-tests-" + System.Diagnostics.Process.GetCurrentProcess().Id + ".txt");

        /// <summary>Replaces the bus with these lines at once, so no reader sees half a file.</summary>
        public static void Set(params string[] boards)
        {
            Environment.SetEnvironmentVariable("USB4_DEVICES", Path);
            File.WriteAllLines(Path + ".new", boards);
            if (File.Exists(Path)) File.Replace(Path + ".new", Path, null);
            else File.Move(Path + ".new", Path);
        }

        /// <summary>Takes the boards of the last test off the bus, then puts these on it, so they start fresh.</summary>
        public static void Fresh(params string[] boards)
        {
            Set();
            new USB4Wrapper.USB4().Initialize();
            Set(boards);
        }

        /// <summary>A control or field of a form that the tests' assembly can't name.</summary>
        public static T Control<T>(object form, string name)
        {
            const System.Reflection.BindingFlags any = System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic;
            var field = form.GetType().GetField(name, any);
            return (T)(field != null ? field.GetValue(form) : form.GetType().GetProperty(name, any).GetValue(form, null));
        }

        /// <summary>Runs a console program of the tests' folder under Mono, presses a key for it, returns what it printed.</summary>
        public static string Run(string program)
        {
            var start = new System.Diagnostics.ProcessStartInfo("mono", System.IO.Path.Combine(System.IO.Path.GetDirectoryName(typeof(Bus).Assembly.Location), program))
            {
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true
            };
            using (var process = System.Diagnostics.Process.Start(start))
            {
                process.StandardInput.WriteLine();
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                return output;
            }
        }

        /// <summary>Waits until the condition holds, pumping the window messages meanwhile.</summary>
        public static bool Until(Func<bool> condition, int milliseconds = 5000)
        {
            DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
            while (!condition())
            {
                if (DateTime.Now > end) return false;
                System.Windows.Forms.Application.DoEvents();
                Thread.Sleep(10);
            }
            return true;
        }
    }
}
