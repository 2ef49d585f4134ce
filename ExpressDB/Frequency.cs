using DevExpress.Xpo;

namespace ExpressDB
{
    /// <summary>The result of a test at one frequency (kHz).</summary>
    public class Frequency : XPObject
    {
        public Frequency(Session session) : base(session) { }

        public double FrequencyValue { get; set; }
        public int SNR { get; set; }
        public int DPTEEmissions { get; set; }
        public int NF { get; set; }
        /// <summary>'P' pass, 'R' refer, ' ' none.</summary>
        public char Result { get; set; }
        /// <summary>Percentage of the averaged blocks that were accepted; 0 when none was averaged.</summary>
        public double PercentBlockAccept { get; set; }

        [Association("Test-Frequencies")]
        public Test TestBase { get; set; }

        // Display values, set by Test.SetValuesToDisplay.
        public double DPTEEmissionsToPlot { get; set; }
        public double NFToPlot { get; set; }
        public double SNRToPlot { get; set; }
        public double ClippedSNRToPlot { get; set; }
    }

    public class TETestFrequency : Frequency
    {
        public TETestFrequency(Session session) : base(session) { }

        public short TEPeak { get; set; }
    }

    public class DPTestFrequency : Frequency
    {
        public DPTestFrequency(Session session) : base(session) { }

        public short P1 { get; set; }
        public short P2 { get; set; }
        // Boys Town norm percentiles at this frequency, set by MainForm.ComputeBTValues.
        public float BTNPercentile95 { get; set; }
        public float BTNPercentile90 { get; set; }
        public float BTNPercentile10 { get; set; }
        public float BTNPercentile5 { get; set; }
    }
}
