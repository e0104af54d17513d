/*
 * Starts the application on a single-threaded apartment thread, sets up visual styles and runs
 * MainForm's message loop.
 */
using System;
using System.Windows.Forms;

namespace CSharpDemo
{
    static class Program
    {
        /// <summary>
        /// 应用程序的主入口点。
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new MainForm());
        }
    }
}
