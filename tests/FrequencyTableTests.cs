/*
 * Tests the frequency text that MainForm shows in memoEditFrequencies for a focused test. DP tests
 * get one row per frequency, sorted by frequency, with result letters spelled out. TE tests with
 * flags 1 get scaled values. A frequency of the wrong kind gives an "Invalid frequency" line, and
 * a test with no frequencies gives a message. Each test builds its data through Sample, focuses it
 * with Sample.Focus, then checks the memo text.
 */
using Xunit;

namespace ExpressDB.Tests
{
    public class FrequencyTableTests
    {
        [Fact]
        public void FocusedDPTestListsOneRowPerFrequencyInAscendingOrder()
        {
            // Rows are added out of order (4.0, 1.0, 2.0), so the expected ascending order shows
            // that the form sorts them.
            DPTest test = Sample.DP();
            Sample.Add<DPTestFrequency>(test, 4.0, 12, 2, 10, result: ' ');
            Sample.Add<DPTestFrequency>(test, 1.0, 10, 4, 6, result: 'P');
            Sample.Add<DPTestFrequency>(test, 2.0, 3, 5, -2, result: 'R');
            // Add has no parameters for P1 and P2, so they are set here; they appear as the L1 and
            // L2 columns (65 and 55).
            foreach (DPTestFrequency f in test.Frequencies)
            {
                f.P1 = 65;
                f.P2 = 55;
            }
            using (MainForm form = new MainForm())
            {
                Sample.Focus(form, test);

                Assert.StartsWith("\r\nTest date and time: \r\n", form.memoEditFrequencies.Text);
                // Result 'P' prints as Pass and 'R' as Refer, while ' ' leaves four blank
                // characters.
                Assert.EndsWith("\r\n  F2  L1  L2   DP   NF   SNR \r\n\r\n"
                    + " 1.0  65  55   10    4    6Pass\r\n"
                    + " 2.0  65  55    3    5   -2Refer\r\n"
                    + " 4.0  65  55   12    2   10    \r\n", form.memoEditFrequencies.Text);
            }
        }

        [Fact]
        public void ScaledTETestPrintsThePeakOnItsFirstRowAndDashesWhereNoBlockWasAccepted()
        {
            // With flags 1 the expected values are the stored ones divided by 256: for example
            // 3200 prints as 12.5 and 640 as 2.5.
            Test test = Sample.TE(flags: 1);
            Sample.Add<TETestFrequency>(test, 12.0, 3200, 640, 2560, result: 'R').TEPeak = 7680;
            // With zero percent of blocks accepted, the row shows dashes in place of its values.
            Sample.Add<TETestFrequency>(test, 2.0, 2560, 1024, 1536, percentBlockAccept: 0);
            // This peak, 12800, prints as 50 in the L column of the first row (1.0). The 7680 peak
            // on the 12 row is not printed.
            Sample.Add<TETestFrequency>(test, 1.0, 2560, 1024, 1536).TEPeak = 12800;
            using (MainForm form = new MainForm())
            {
                Sample.Focus(form, test);

                Assert.EndsWith("\r\n   F       L     TE     NF    SNR\r\n\r\n"
                    + " 1.0      50   10.0    4.0    6.0Pass\r\n"
                    + " 2.0   ---------------------\r\n"
                    + "  12           12.5    2.5   10.0Refer\r\n", form.memoEditFrequencies.Text);
            }
        }

        [Fact]
        public void TestsWithoutFrequenciesOrWithTheWrongKindShowTheirLines()
        {
            Test wrongTE = Sample.TE();
            Sample.Add<DPTestFrequency>(wrongTE, 2.5, 10, 4, 6);
            // This test is built as TE but switched to type 1, the type Sample.DP uses, and then
            // given a TE frequency.
            Test wrongDP = Sample.TE();
            wrongDP.TestType = 1;
            Sample.Add<TETestFrequency>(wrongDP, 1.5, 10, 4, 6);
            using (MainForm form = new MainForm())
            {
                Sample.Focus(form, wrongTE);
                Assert.EndsWith("\r\nInvalid frequency 2.5\r\n", form.memoEditFrequencies.Text);

                Sample.Focus(form, wrongDP);
                Assert.EndsWith("\r\nInvalid frequency 1.5\r\n", form.memoEditFrequencies.Text);

                // The chart's data source is captured so the check below can show that focusing a
                // test without frequencies leaves it unchanged.
                object charted = form.ChartDPTE.DataSource;
                Sample.Focus(form, Sample.TE());
                Assert.EndsWith("\r\nNo frequency data is available", form.memoEditFrequencies.Text);
                Assert.Same(charted, form.ChartDPTE.DataSource);
            }
        }
    }
}
