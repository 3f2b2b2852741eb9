/*
 * Starts the Windows Forms app with one main form and lets only one copy run. A named mutex, plus
 * a file lock under Mono, decides whether this launch is the first. The first launch runs the form
 * and then releases the mutex. A later launch finds the running copy by executable name, and
 * WindowHelper restores and focuses that copy's main window.
 */
using System;
using System.Threading;
using System.Windows.Forms;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;

namespace LanleRio
{
    public static class Program
    {
        /// <summary>
        /// Windows Forms needs its main thread in a single-threaded apartment for COM-based
        /// features such as the clipboard and drag and drop.
        /// </summary>
        [STAThread]
        public static void Main()
        {

            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            bool firstInstance;
            // Only one instance runs: firstInstance is true only when this process newly created, and so
            // owns, the mutex named after the product.
            Mutex mu = new Mutex(true, Application.ProductName, out firstInstance);
            // Mono does not share named mutexes between processes: there a lock on a file named after the
            // product tells a second launch that a copy runs.
            FileStream monoLock = null;
            if (firstInstance && Type.GetType("Mono.Runtime") != null)
            {
                try
                {
                    // FileShare.ReadWrite lets a second launch open the same file, so the clash
                    // shows up as an IOException from Lock on byte 0.
                    monoLock = new FileStream(Path.Combine(Path.GetTempPath(), Application.ProductName + ".lock"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
                    monoLock.Lock(0, 1);
                }
                catch (IOException)
                {
                    firstInstance = false;
                }
            }

            if (firstInstance)
            {
                try
                {
                    Application.Run(new MainForm());
                    mu.ReleaseMutex();
                    // Keeps the lock file stream reachable until the form closes, so it is not
                    // finalized and its lock freed while the app still runs.
                    GC.KeepAlive(monoLock);
                }
                catch (Exception ex)
                {

                    // Each exception detail goes to its own message box, and a fixed hint follows
                    // last.
                    System.Windows.Forms.MessageBox.Show(ex.Source);
                    System.Windows.Forms.MessageBox.Show(ex.Message);
                    System.Windows.Forms.MessageBox.Show(ex.StackTrace);
                    if (ex.TargetSite != null)
                        System.Windows.Forms.MessageBox.Show(ex.TargetSite.ToString());
                    if (ex.InnerException != null)
                        System.Windows.Forms.MessageBox.Show(ex.InnerException.Message);
                    System.Windows.Forms.MessageBox.Show("OSP API are not installed,not properly functioning\nor the API version is lower than 1.12.1.");
                }
            }
            else
            {
                Process[] localByName = Process.GetProcesses();

                foreach (Process a in localByName)
                {
                    // Matches on this executable's file name and skips the current process. Only
                    // the first match is raised, and if there is no match Main simply returns.
                    if (a.ProcessName == Path.GetFileNameWithoutExtension(AppDomain.CurrentDomain.FriendlyName) && a.Id != Process.GetCurrentProcess().Id)
                    {
                        LanleRio.WindowHelper.BringProcessToFront(a);
                        return;
                    }
                }

            }
        }
    }

    public static class WindowHelper
    {
        /// <summary>
        /// The Win32 SW_RESTORE value for ShowWindow.
        /// </summary>
        const int SWRESTORE = 9;

        [DllImport("User32.dll")]
        static extern bool SetForegroundWindow(IntPtr handle);
        [DllImport("User32.dll")]
        static extern bool ShowWindow(IntPtr handle, int nCmdShow);
        [DllImport("User32.dll")]
        static extern bool IsIconic(IntPtr handle);

        public static void BringProcessToFront(Process process)
        {
            IntPtr handle = process.MainWindowHandle;
            // Restores a minimized window first, because bringing it to the foreground alone would
            // leave it minimized.
            if (IsIconic(handle))
            {
                ShowWindow(handle, SWRESTORE);
            }

            SetForegroundWindow(handle);
        }

    }
}
