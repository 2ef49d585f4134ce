/*
 * Entry point: runs MyApplication with the arguments on an STA thread, as WinForms needs.
 */
using System;
using ExpressDB.My;

namespace ExpressDB
{
    static class Program
    {
        [STAThread]
        static void Main(string[] args)
        {
            MyProject.Application.Run(args);
        }
    }
}
