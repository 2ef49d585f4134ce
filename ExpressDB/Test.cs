using System;
using DevExpress.Xpo;
using DevExpress.Xpo.DB;

namespace ExpressDB
{
    /// <summary>
    /// An otoacoustic-emission test of one ear: a negative TestType is transient-evoked, any other
    /// is distortion-product.
    /// </summary>
    public class Test : XPObject
    {
        public Test(Session session) : base(session) { }

        public int TestType { get; set; }
        public DateTime TestDate { get; set; }
        public char Ear { get; set; }
        /// <summary>Bit 1: values stored scaled by 256. Bit 2: the minimum-emissions pass line applies.</summary>
        public int Flags { get; set; }
        public int MinPassSetting { get; set; }
        public int PassSNR { get; set; }

        [Association("Patient-Tests")]
        public Patient Patient { get; set; }

        [Association("Test-Frequencies")]
        public XPCollection<Frequency> Frequencies { get { return GetCollection<Frequency>("Frequencies"); } }

        public void SortByFrequency()
        {
            Frequencies.Sorting = new SortingCollection(new SortProperty("FrequencyValue", SortingDirection.Ascending));
        }

        /// <summary>Sets the ...ToPlot values, divided by 256 when Flags bit 1 marks them scaled.</summary>
        public void SetValuesToDisplay()
        {
            double scale = (Flags & 1) != 0 ? 256.0 : 1.0;
            foreach (Frequency f in Frequencies)
            {
                f.DPTEEmissionsToPlot = f.DPTEEmissions / scale;
                f.NFToPlot = f.NF / scale;
                f.SNRToPlot = f.SNR / scale;
                f.ClippedSNRToPlot = Math.Max(f.SNRToPlot, 0.0);
            }
        }
    }

    /// <summary>A distortion-product test with its target stimulus levels.</summary>
    public class DPTest : Test
    {
        public DPTest(Session session) : base(session) { }

        public short TargetP1 { get; set; }
        public short TargetP2 { get; set; }
    }
}
