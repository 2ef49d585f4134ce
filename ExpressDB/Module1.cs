using System;
using System.Diagnostics;
using DevExpress.XtraEditors;
using Resources = CommonResources.My.Resources.Resources;

namespace ExpressDB
{
    static class Module1
    {
        public const string BrandedProductName = "ExpressDB";

        /// <summary>Writes the exception to the trace log and, when show is true, shows its message.</summary>
        public static void LogException(Exception ex, bool show)
        {
            Trace.WriteLine(ex.ToString());
            if (show)
                XtraMessageBox.Show(null, ex.Message, BrandedProductName);
        }

        /// <summary>The word for the frequency's result: 'P' pass, 'R' refer, anything else empty.</summary>
        public static string GetLocalizedOutcome(Frequency f)
        {
            switch (f.Result)
            {
                case 'P': return Resources.Pass;
                case 'R': return Resources.Refer;
                default: return "";
            }
        }
    }
}
