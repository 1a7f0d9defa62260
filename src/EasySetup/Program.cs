/*
 * Loads the workspace, sets the culture and scans apps before building FormMain, whose constructor
 * fills its lists from that scan.
 */
using System;
using System.Windows.Forms;

namespace EasySetup
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Workspace.Default();
            Workspace.SetCulture();
            Apps.Scan();
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new FormMain());
        }
    }
}
