/*
 * Runs a Network form as the main window of the WinForms message loop.
 */
using System;
using System.Windows.Forms;

namespace InternetCheck
{
    public static class Program
    {
        [STAThread]
        public static void Main()
        {
            Application.Run(new Network());
        }
    }
}
