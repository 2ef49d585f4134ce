/*
 * Checks MainForm's chart handling: focusing a test binds both charts to its Frequencies, titles
 * the chart by test type, shows and fills the Boys Town bands only for the expected
 * distortion-product targets, interpolates norm percentiles between table rows, sets the constant
 * lines and colors the points by ear.
 */
using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraCharts;
using Xunit;
using Resources = CommonResources.My.Resources.Resources;

namespace ExpressDB.Tests
{
    public class ChartTests
    {
        /// <summary>
        /// Compares after rounding to four decimals, so the float means computed here may differ
        /// from MainForm's arithmetic in the last bits.
        /// </summary>
        static void AssertNorms(float p95, float p90, float p10, float p5, DPTestFrequency f)
        {
            Assert.Equal(p95, f.BTNPercentile95, 4);
            Assert.Equal(p90, f.BTNPercentile90, 4);
            Assert.Equal(p10, f.BTNPercentile10, 4);
            Assert.Equal(p5, f.BTNPercentile5, 4);
        }

        [Fact]
        public void FocusedDP6555TestShowsTheBoysTownBands()
        {
            // 0.5 and 10.0 fall outside the norm table and must get zero percentiles, 2.0 is a
            // table row, and 2.5 lies between two rows.
            DPTest test = Sample.DP();
            DPTestFrequency below = Sample.Add<DPTestFrequency>(test, 0.5, 10, 4, 6);
            DPTestFrequency onTable = Sample.Add<DPTestFrequency>(test, 2.0, 10, 4, 6);
            DPTestFrequency between = Sample.Add<DPTestFrequency>(test, 2.5, 10, 4, 6);
            DPTestFrequency above = Sample.Add<DPTestFrequency>(test, 10.0, 10, 4, 6);
            using (MainForm form = new MainForm())
            {
                Sample.Focus(form, test);

                Assert.Same(test.Frequencies, form.ChartDPTE.DataSource);
                Assert.Same(test.Frequencies, form.ChartSNR.DataSource);
                Assert.Equal(Resources.DPOAEDistortionDashProductOtoacousticEmissionTestReport, form.ChartDPTE.Titles[0].Text);
                foreach (string band in new[] { "BTHigh", "BTMed", "BTLow" })
                {
                    Assert.True(form.ChartDPTE.Series[band].Visible);
                    // Each band is bound to the test's frequency list itself: the same four
                    // objects, in the order they were added.
                    Assert.Equal(new[] { below, onTable, between, above }, (BindingList<DPTestFrequency>)form.ChartDPTE.Series[band].DataSource);
                }
                // Rows 3 and 4 are asserted to be 2 and 3 kHz; 2.5 lies halfway, so each
                // percentile must be the plain mean of theirs, e.g. 2.0 and 4.0 give 3.0.
                MainForm.BTNormsDataPerFrequency f2k = MainForm.BTNormsData[3], f3k = MainForm.BTNormsData[4];
                Assert.Equal(2.0, f2k.Frequency);
                Assert.Equal(3.0, f3k.Frequency);
                AssertNorms(f2k.Percentile95, f2k.Percentile90, f2k.Percentile10, f2k.Percentile5, onTable);
                AssertNorms((f2k.Percentile95 + f3k.Percentile95) / 2, (f2k.Percentile90 + f3k.Percentile90) / 2,
                    (f2k.Percentile10 + f3k.Percentile10) / 2, (f2k.Percentile5 + f3k.Percentile5) / 2, between);
                AssertNorms(0, 0, 0, 0, below);
                AssertNorms(0, 0, 0, 0, above);

                // Type 0 is a distortion-product type too.
                test.TestType = 0;
                Sample.Focus(form, test);
                Assert.Equal(Resources.DPOAEDistortionDashProductOtoacousticEmissionTestReport, form.ChartDPTE.Titles[0].Text);
            }
        }

        [Fact]
        public void OtherTargetsOrATETestHideTheBands()
        {
            DPTest dp6555 = Sample.DP(), dp7060 = Sample.DP(70, 60);
            Test te = Sample.TE();
            foreach (Test t in new Test[] { dp6555, dp7060 })
                Sample.Add<DPTestFrequency>(t, 2.0, 10, 4, 6);
            Sample.Add<TETestFrequency>(te, 2.0, 10, 4, 6);
            using (MainForm form = new MainForm())
            {
                // Each pass first focuses the test that shows the bands, so the next focus is
                // proven to turn them off and unbind them.
                foreach (Test hiding in new Test[] { dp7060, te })
                {
                    Sample.Focus(form, dp6555);
                    Assert.True(form.ChartDPTE.Series["BTHigh"].Visible);

                    Sample.Focus(form, hiding);
                    foreach (string band in new[] { "BTHigh", "BTMed", "BTLow" })
                    {
                        Assert.False(form.ChartDPTE.Series[band].Visible);
                        Assert.Null(form.ChartDPTE.Series[band].DataSource);
                    }
                }
                // The loop ends on the transient-evoked test, so its report title must be the one
                // showing.
                Assert.Equal(Resources.TEOAETransientDashEvokedOtoacousticEmissionTestReport, form.ChartDPTE.Titles[0].Text);
            }
        }

        static XYDiagram TwoLines()
        {
            XYDiagram diagram = new XYDiagram();
            // Both lines start visible and have no name or axis value, so the expected result
            // rests on their order alone.
            diagram.AxisY.ConstantLines.Add(new ConstantLine { Visible = true });
            diagram.AxisY.ConstantLines.Add(new ConstantLine { Visible = true });
            return diagram;
        }

        /// <summary>
        /// Flags 2 sets the minimum-emissions bit. A transient-evoked test with setting -5 keeps
        /// only the first line and with -10 only the second; the distortion-product type with
        /// setting 0 keeps the first; with the bit clear, both are hidden.
        /// </summary>
        [Theory]
        [InlineData(-1, -5, 2, true, false)]
        [InlineData(-1, -10, 2, false, true)]
        [InlineData(1, 0, 2, true, false)]
        [InlineData(-1, -5, 0, false, false)]
        public void MinEmissionsPassLineFollowsTypeSettingAndFlag(int testType, int minPassSetting, int flags, bool line3Sigma, bool line6Sigma)
        {
            Test test = Sample.TE();
            test.TestType = testType;
            test.MinPassSetting = minPassSetting;
            test.Flags = flags;
            XYDiagram diagram = TwoLines();

            MainForm.SetMinEmissionsPassLine(test, diagram, true);

            Assert.Equal(line3Sigma, diagram.AxisY.ConstantLines[0].Visible);
            Assert.Equal(line6Sigma, diagram.AxisY.ConstantLines[1].Visible);
        }

        [Fact]
        public void PassSNRLineIsTheOnlyLineLeft()
        {
            Test test = Sample.TE();
            test.PassSNR = 6;
            XYDiagram diagram = TwoLines();

            MainForm.SetPassSNRLine(test, diagram, true);

            // Assert.Single proves the other line is removed, not just hidden; the one left sits
            // at PassSNR.
            ConstantLine line = Assert.Single(diagram.AxisY.ConstantLines);
            Assert.Equal(6, line.AxisValue);
            Assert.True(line.Visible);
        }

        [Fact]
        public void RightEarIsDrawnWithRedCirclesAndLeftWithBlueCrosses()
        {
            DPTest right = Sample.DP(), left = Sample.DP();
            left.Ear = 'L';
            foreach (Test t in new Test[] { right, left })
                Sample.Add<DPTestFrequency>(t, 2.0, 10, 4, 6);
            using (MainForm form = new MainForm())
            {
                // The view and marker are fetched once, before any focus, so MainForm must recolor
                // them in place rather than replace them.
                PointSeriesView view = (PointSeriesView)form.ChartDPTE.Series["DPTE"].View;
                Marker marker = (Marker)view.PointMarkerOptions;

                Sample.Focus(form, right);
                Assert.Equal(new[] { Color.Red, Color.Red, Color.Red }, new[] { view.Color, marker.Color, marker.BorderColor });
                Assert.Equal(MarkerKind.Circle, marker.Kind);

                Sample.Focus(form, left);
                Assert.Equal(new[] { Color.Blue, Color.Blue, Color.Blue }, new[] { view.Color, marker.Color, marker.BorderColor });
                Assert.Equal(MarkerKind.Cross, marker.Kind);
            }
        }
    }
}
