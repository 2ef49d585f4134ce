/*
 * Runs the WinForms app: MyApplication turns on visual styles and creates MainForm, and MyProject
 * holds the one instance that Program.Main runs.
 */
using Microsoft.VisualBasic.ApplicationServices;

namespace ExpressDB.My
{
    internal static class MyProject
    {
        static readonly MyApplication application = new MyApplication();

        internal static MyApplication Application { get { return application; } }
    }

    internal class MyApplication : WindowsFormsApplicationBase
    {
        public MyApplication()
        {
            EnableVisualStyles = true;
            // MainForm binds its size and place to MySettings.Default, so saving here is what
            // reopens it where it was closed.
            SaveMySettingsOnExit = true;
        }

        protected override void OnCreateMainForm()
        {
            MainForm = new global::ExpressDB.MainForm();
        }
    }

    internal static class MySettingsProperty
    {
        internal static MySettings Settings { get { return MySettings.Default; } }
    }
}
