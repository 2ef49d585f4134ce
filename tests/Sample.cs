/*
 * Builds sample tests and frequencies in their own UnitOfWork sessions, then commits them under a
 * patient and focuses that patient in the form's patient grid. Parallel test runs are turned off
 * for the assembly.
 */
using System;
using DevExpress.Xpo;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ExpressDB.Tests
{
    static class Sample
    {
        /// <summary>Adds a frequency of kind T to the test.</summary>
        public static T Add<T>(Test test, double frequency, int emissions, int nf, int snr, double percentBlockAccept = 100, char result = 'P') where T : Frequency
        {
            // The frequency is created in the test's session, so T needs a constructor that takes
            // that session.
            T f = (T)Activator.CreateInstance(typeof(T), test.Session);
            f.FrequencyValue = frequency;
            f.DPTEEmissions = emissions;
            f.NF = nf;
            f.SNR = snr;
            f.PercentBlockAccept = percentBlockAccept;
            f.Result = result;
            test.Frequencies.Add(f);
            return f;
        }

        public static DPTest DP(short targetP1 = 65, short targetP2 = 55)
        {
            // Type 1 marks a DP test, with target levels 65 and 55 by default.
            return new DPTest(new UnitOfWork()) { TestType = 1, TargetP1 = targetP1, TargetP2 = targetP2, Ear = 'R', TestDate = new DateTime(2026, 3, 4, 10, 20, 30) };
        }

        public static Test TE(int flags = 0)
        {
            // Type -1 marks a TE test; flags 1 gives the scaled output.
            return new Test(new UnitOfWork()) { TestType = -1, Flags = flags, Ear = 'L', TestDate = new DateTime(2026, 3, 4, 10, 20, 30) };
        }

        /// <summary>
        /// Commits a patient with the test, then focuses both in the form's grids, as clicks do.
        /// </summary>
        public static void Focus(MainForm form, Test test)
        {
            Patient patient = new Patient(test.Session) { LastName = "Sample" };
            patient.Tests.Add(test);
            ((UnitOfWork)test.Session).CommitTransaction();
            form.XpCollPatients.Reload();
            // Searches for the patient by reference, and setting the focused row makes the form
            // show that patient's test.
            for (int i = 0; i < form.XpCollPatients.Count; i++)
                if (form.XpCollPatients[i] == patient)
                    form.gridViewPatients.FocusedRowHandle = i;
            // Fails here if the committed patient did not appear in the reloaded list.
            Assert.Same(patient, form.gridViewPatients.GetFocusedRow());
        }
    }
}
