// Stand-in for NCAD, the outside CAM program that Obdatix.NCAD.Automation (001) starts and
// drives. It opens, saves, saves under a new name and closes files; other commands answer
// CallNotImplemented.
using System;
using System.Windows.Forms;

namespace NCAD
{
    static class Program
    {
        /// <summary>
        /// NCAD [main path]: starts hidden and waits for remote commands (RemoteServer).
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            MainForm form = new MainForm(args.Length > 0 ? args[0] : string.Empty);
            form.FormClosed += (s, e) => Application.ExitThread();
            IntPtr hwnd = form.Handle;
            using (RemoteServer server = new RemoteServer(form))
            {
                server.Start(hwnd);
                Application.Run();
            }
        }
    }
}
