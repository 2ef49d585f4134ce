/*
 * Clicks the sample-patient ribbon button on a fresh MainForm and checks what it committed: ten
 * more patients, each with one to four tests, and each test with four to twelve frequencies in
 * ascending order, all linked back to their owners. The count is read after a Reload but checked
 * after the click with no Reload, so the test relies on the click refreshing XpCollPatients.
 */
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace ExpressDB.Tests
{
    public class AddPatientsTests
    {
        [Fact]
        public void RibbonButtonCommitsTenPatientsWithTheirTestsAndFrequencies()
        {
            using (MainForm form = new MainForm())
            using (Timer closer = new Timer { Interval = 200 })
            {
                int messages = 0;
                // Closes the "Added 10 new patients" message box: no test waits on a person.
                closer.Tick += (s, e) =>
                {
                    // The timer runs on this thread, and the modal message box keeps pumping
                    // messages, so the tick closes the box and counts it while PerformClick is
                    // still waiting.
                    foreach (Form box in Application.OpenForms.Cast<Form>().Where(f => f != form).ToList())
                    {
                        messages++;
                        box.Close();
                    }
                };
                form.XpCollPatients.Reload();
                int before = form.XpCollPatients.Count;
                closer.Start();

                form.barButtonItemAddPatients.PerformClick();

                Assert.Equal(1, messages);
                Assert.Equal(before + 10, form.XpCollPatients.Count);
                for (int i = before; i < form.XpCollPatients.Count; i++)
                {
                    Patient patient = (Patient)form.XpCollPatients[i];
                    Assert.InRange(patient.Tests.Count, 1, 4);
                    foreach (Test test in patient.Tests)
                    {
                        Assert.Same(patient, test.Patient);
                        Assert.InRange(test.Frequencies.Count, 4, 12);
                        double[] values = test.Frequencies.Select(f => f.FrequencyValue).ToArray();
                        // Distinct then sorted equal to the originals means no frequency repeats
                        // and the list is ascending.
                        Assert.Equal(values.Distinct().OrderBy(v => v), values);
                        foreach (Frequency f in test.Frequencies)
                        {
                            Assert.Same(test, f.TestBase);
                            Assert.Equal(f.DPTEEmissions - f.SNR, f.NF);
                            if (test.TestType == -1)
                                Assert.IsType<TETestFrequency>(f);
                            else
                                Assert.IsType<DPTestFrequency>(f);
                        }
                    }
                }
            }
        }
    }
}
