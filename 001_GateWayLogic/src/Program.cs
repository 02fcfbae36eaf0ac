/*
 * Starts the Windows Forms application on a single-threaded apartment and runs Form1 until it
 * closes.
 */
using System;
using System.Windows.Forms;

namespace GateWayLogic
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new Form1());
        }
    }
}
