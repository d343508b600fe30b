/*
 * Enables visual styles, then runs the update form on an STA thread until it closes.
 */
using System;
using System.Windows.Forms;
namespace update
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new update());
        }
    }
}
