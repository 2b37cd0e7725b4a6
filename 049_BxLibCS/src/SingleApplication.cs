using System.Diagnostics;
using System.Threading;
using System.Windows.Forms;

namespace BxLibCS
{
    /// <summary>
    /// Runs a program's main form once per user session: a second start of the same program finds
    /// the first one's named mutex and ends without opening a window.
    /// </summary>
    public static class SingleApplication
    {
        public static bool Run(Form mainForm)
        {
            string name = "BxLibCS.SingleApplication." + Process.GetCurrentProcess().ProcessName;
            bool createdNew;
            using (Mutex mutex = new Mutex(true, name, out createdNew))
            {
                if (!createdNew)
                    return false;
                Application.Run(mainForm);
                return true;
            }
        }
    }
}
