/*
 * Creates sample patients with random transient-evoked (TE) or distortion-product (DP) tests and
 * shows the focused test as a text table and two charts. The ribbon button runs AddPatients, which
 * builds each patient with AddTests and AddFrequencies in one UnitOfWork, commits after each
 * patient, and then reloads the patient collections. Focusing a patient binds its tests to the
 * tests grid. Focusing a test runs ShowFrequencyData and then ShowFrequencyGraphs. For DP tests,
 * ShowFrequencyGraphs calls ComputeBTValues, which writes norm percentiles from BTNormsData onto
 * the same frequency objects the charts are bound to. One Random instance supplies every generated
 * value.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using DevExpress.XtraBars.Ribbon;
using DevExpress.Xpo;
using DevExpress.XtraEditors;
using DevExpress.XtraCharts;
using DevExpress.XtraBars;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using ExpressDB.My;
using CommonResources.My;
using Resources = CommonResources.My.Resources.Resources;

namespace ExpressDB
{
    public partial class MainForm : RibbonForm
    {
        /// <summary>
        /// The single random source for all sample data, shared by AddPatients, AddTests and
        /// AddFrequencies.
        /// </summary>
        readonly Random rnd = new Random();

        /// <summary>How many sample patients AddPatients creates.</summary>
        const int NEW_PATIENTS = 10;

        /// <summary>The lowest f2 (kHz) of the Boys Town norms.</summary>
        const double BT_MIN_FREQUENCY = 0.75;

        /// <summary>
        /// Boys Town DPOAE norms for L1/L2 = 65/55 dB SPL (Gorga et al., 1997), in ascending f2
        /// order: f2 (kHz), then the 95th, 90th, 10th and 5th percentiles of DPOAE level (dB SPL).
        /// </summary>
        internal static readonly List<BTNormsDataPerFrequency> BTNormsData = new List<BTNormsDataPerFrequency>
        {
            // The published figures were not known when this table was written: every level below
            // is a placeholder of plausible size and order, not a value read from the paper. Replace
            // them with the paper's figures before any clinical use.
            new BTNormsDataPerFrequency(0.75, 9.4f, 6.5f, -1.5f, -4.2f),
            new BTNormsDataPerFrequency(1.0, 9.9f, 6.6f, -1.8f, -4.6f),
            new BTNormsDataPerFrequency(1.5, 8.6f, 5.8f, -2.9f, -5.3f),
            new BTNormsDataPerFrequency(2.0, 7.0f, 4.4f, -3.6f, -6.1f),
            new BTNormsDataPerFrequency(3.0, 5.8f, 3.0f, -5.0f, -7.6f),
            new BTNormsDataPerFrequency(4.0, 6.3f, 3.8f, -4.5f, -7.0f),
            new BTNormsDataPerFrequency(6.0, 8.9f, 6.3f, -3.2f, -6.4f),
            new BTNormsDataPerFrequency(8.0, 5.7f, 2.4f, -8.1f, -11.2f),
        };

        /// <summary>The Boys Town norm percentiles at one f2 frequency (kHz).</summary>
        internal class BTNormsDataPerFrequency
        {
            /// <summary>
            /// The four percentiles can be set only here, because their setters are private;
            /// SetValues and InterpolateValues read them and never change them.
            /// </summary>
            public BTNormsDataPerFrequency(double frequency, float percentile95, float percentile90, float percentile10, float percentile5)
            {
                Frequency = frequency;
                Percentile95 = percentile95;
                Percentile90 = percentile90;
                Percentile10 = percentile10;
                Percentile5 = percentile5;
            }

            /// <summary>
            /// Same scale as Frequency.FrequencyValue, because ComputeBTValues compares the two
            /// with == to detect an exact norm frequency.
            /// </summary>
            public double Frequency { get; private set; }
            public float Percentile95 { get; private set; }
            public float Percentile90 { get; private set; }
            public float Percentile10 { get; private set; }
            public float Percentile5 { get; private set; }

            /// <summary>
            /// Copies the percentiles unchanged onto the frequency. ComputeBTValues uses this when
            /// the frequency's f2 equals this entry's Frequency.
            /// </summary>
            public void SetValues(DPTestFrequency f)
            {
                f.BTNPercentile95 = Percentile95;
                f.BTNPercentile90 = Percentile90;
                f.BTNPercentile10 = Percentile10;
                f.BTNPercentile5 = Percentile5;
            }

            /// <summary>Sets the frequency's percentiles by linear interpolation in frequency between lower and upper.</summary>
            public static void InterpolateValues(BTNormsDataPerFrequency lower, BTNormsDataPerFrequency upper, DPTestFrequency f)
            {
                // w is the fraction of the way from lower to upper; it falls in 0..1 when f lies
                // between them, and upper must differ from lower. Example: f2 = 2.5 between 2.0
                // and 3.0 gives w = 0.5, so Percentile95 = 7.0 + 0.5 × (5.8 − 7.0) = 6.4.
                float w = (float)((f.FrequencyValue - lower.Frequency) / (upper.Frequency - lower.Frequency));
                f.BTNPercentile95 = lower.Percentile95 + w * (upper.Percentile95 - lower.Percentile95);
                f.BTNPercentile90 = lower.Percentile90 + w * (upper.Percentile90 - lower.Percentile90);
                f.BTNPercentile10 = lower.Percentile10 + w * (upper.Percentile10 - lower.Percentile10);
                f.BTNPercentile5 = lower.Percentile5 + w * (upper.Percentile5 - lower.Percentile5);
            }
        }

        /// <summary>
        /// Builds the designer-defined grids, charts and collections that every handler below uses,
        /// so it must run first.
        /// </summary>
        public MainForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Handler for the ribbon button that generates NEW_PATIENTS sample patients.
        /// </summary>
        void barButtonItemAddPatients_ItemClick(object sender, ItemClickEventArgs e)
        {
            AddPatients();
        }

        /// <summary>Lists the focused patient's tests in the tests grid.</summary>
        void gridViewPatients_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            Patient p = gridViewPatients.GetFocusedRow() as Patient;
            // With no patient focused, the tests grid is unbound rather than left showing the
            // previous patient's tests.
            gridControlTests.DataSource = p == null ? null : p.Tests;
        }

        /// <summary>Shows the focused test's frequency table and charts.</summary>
        void gridViewTests_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            Test t = gridViewTests.GetFocusedRow() as Test;
            // With no test focused, the memo and charts keep whatever they last showed.
            if (t == null)
                return;
            // Both calls sort the test's frequencies and compute their display values, so the
            // table and the charts use the same order.
            ShowFrequencyData(memoEditFrequencies, t);
            ShowFrequencyGraphs(t);
        }

        /// <summary>
        /// Gives the patient 1 to 4 random tests, each with its frequencies. All objects are created
        /// in the given UnitOfWork and are saved only when the caller commits it.
        /// </summary>
        void AddTests(Patient thePatient, UnitOfWork uow)
        {
            // Randomly pick 1 to 4 tests
            int nrTests = this.rnd.Next(1, 5);
            // Each pass creates one test of a randomly chosen kind, dates it, fills it with
            // frequencies, and attaches it to the patient.
            for (int i = 0; i < nrTests; ++i)
            {
                Test theTest;
                // About half the tests are transient-evoked (TestType -1), the others distortion-product.
                if (this.rnd.Next(0, 2) == 0)
                {
                    theTest = new Test(uow);
                    // A negative TestType sends the test down the TEOAE branches of
                    // ShowFrequencyData, SetMinEmissionsPassLine and ShowFrequencyGraphs.
                    theTest.TestType = -1;
                    // MinPassSetting is -5 (3 sigma) or -10 (6 sigma).
                    theTest.MinPassSetting = this.rnd.Next(0, 2) == 0 ? -5 : -10;
                }
                else
                {
                    DPTest theDPTest = new DPTest(uow);
                    // Any positive TestType is distortion-product; the targets are 65/55.
                    theDPTest.TestType = 1;
                    theDPTest.TargetP1 = 65;
                    theDPTest.TargetP2 = 55;
                    // A MinPassSetting of 0 is the only DP value for which SetMinEmissionsPassLine
                    // shows a pass line.
                    theDPTest.MinPassSetting = 0;
                    theTest = theDPTest;
                }
                // The ear is 'R' or 'L'.
                theTest.Ear = this.rnd.Next(0, 2) == 0 ? 'R' : 'L';
                // The test date is 0 to (age in days) days after the birth date.
                theTest.TestDate = thePatient.DateOfBirth.AddDays(this.rnd.Next(0, (DateTime.Now - thePatient.DateOfBirth).Days + 1));
                // Flags is 0 or 2: bit 1 stays clear, since AddFrequencies writes unscaled values;
                // bit 2 shows the minimum-emissions pass line.
                theTest.Flags = this.rnd.Next(0, 2) * 2;
                // PassSNR is 3 to 8 dB.
                theTest.PassSNR = this.rnd.Next(3, 9);
                // TestType must already be set, because AddFrequencies reads it to choose between
                // TE and DP frequency objects.
                AddFrequencies(theTest, uow);
                thePatient.Tests.Add(theTest);
            }
        }

        /// <summary>
        /// Adds 4 to 12 frequencies to the test, chosen from a fixed list and kept in ascending
        /// order, and returns how many were added.
        /// </summary>
        short AddFrequencies(Test theTest, UnitOfWork uow)
        {
            // Randomly pick a number of frequencies
            short nrFrequencies = (short)this.rnd.Next(4, 13);

            // The 21 candidate frequencies, in ascending order. Some lie outside the norm range of
            // 0.75 to 8.0 used by ComputeBTValues.
            double[] AllFrequencies = new double[21] { 0.7, 1.0, 1.4, 1.5, 1.6, 2.0, 2.5, 2.8, 3.0, 3.2, 3.6, 4.0, 4.5, 5.5, 5.6, 6.0, 6.3, 7.1, 8.0, 10.0, 12.0 };

            // select the frequencies
            // we will remove a number of frequencies randomly from the potential
            // frequencies. The count of removed frequencies will be the length of AllFrequencies - nrFrequencies
            SortedList<short, double> DPTEFreq = new SortedList<short, double>();
            // Keys are the original indices, so the entries left after the random removals stay in
            // ascending frequency order.
            for (int iFreq = 0; iFreq <= Information.UBound(AllFrequencies); ++iFreq)
                DPTEFreq.Add((short)iFreq, AllFrequencies[iFreq]);
            // select the frequencies samples
            for (int i = 0; i <= Information.UBound(AllFrequencies) - nrFrequencies; ++i)
            {
                // remove a frequency at random
                int iFreq = this.rnd.Next(0, DPTEFreq.Count);
                // RemoveAt takes a position, not a key. The loop runs 21 − nrFrequencies times;
                // for nrFrequencies = 4 it removes 17 entries, leaving the 4 the Assert checks
                // for.
                DPTEFreq.RemoveAt(iFreq);
            }
            // make sure we have no more frequencies than what we should
            System.Diagnostics.Debug.Assert(nrFrequencies == DPTEFreq.Count);

            double p;
            // Add the frequencies to the test
            for (short i = 0; i <= nrFrequencies - 1; ++i)
            {
                Frequency theFreq = null;
                // Only TestType −1 gets TE frequency objects; every other TestType gets DP objects
                // carrying P1 and P2 levels of 30 to 69.
                if (theTest.TestType == -1)
                {
                    TETestFrequency theTETestFreq = new TETestFrequency(uow);

                    theTETestFreq.TEPeak = (short)this.rnd.Next(40, 60);
                    theFreq = theTETestFreq;
                }
                else
                {
                    DPTestFrequency theDPTestFreq = new DPTestFrequency(uow);

                    theDPTestFreq.P1 = (short)this.rnd.Next(30, 70);
                    theDPTestFreq.P2 = (short)this.rnd.Next(30, 70);
                    theFreq = theDPTestFreq;
                }
                // Keys[i] is the original index of the i-th remaining entry, so frequencies are
                // added in ascending order.
                theFreq.FrequencyValue = DPTEFreq[DPTEFreq.Keys[i]];
                // SNR ranges from −5 to 31 and emissions from 2 to 27.
                theFreq.SNR = this.rnd.Next(-5, 32);
                theFreq.DPTEEmissions = this.rnd.Next(2, 28);
                // NF is derived so that emissions − NF equals SNR. Example: emissions 20 and SNR 8
                // give NF 12.
                theFreq.NF = theFreq.DPTEEmissions - theFreq.SNR;
                // About 50% of frequencies get 'P', 40% get 'R', and 10% get a blank result.
                p = this.rnd.NextDouble();
                if (p < 0.5) theFreq.Result = 'P';
                else if (p < 0.9) theFreq.Result = 'R';
                else theFreq.Result = ' ';
                theTest.Frequencies.Add(theFreq);
            }
            return nrFrequencies;
        }

        /// <summary>
        /// Creates NEW_PATIENTS patients in one UnitOfWork. Each patient is committed, or rolled
        /// back, on its own, so one failing patient does not undo the others. The shown count is
        /// always the constant, not the number actually saved.
        /// </summary>
        void AddPatients()
        {
            UnitOfWork uow = null;
            try
            {
                Patient thePatient;
                string patientName;
                // Counters run from startNumber to startNumber + 9, so the numeric suffix ranges
                // from 000 to 038.
                int startNumber = this.rnd.Next(0, 30);
                uow = new UnitOfWork();

                // Add a new patient each time until we reach NEW_PATIENTS
                for (int counter = startNumber; counter <= startNumber + NEW_PATIENTS - 1; ++counter)
                {
                    try
                    {
                        thePatient = new Patient(uow);

                        // generate a unique last and first names by appending a number to the base names
                        patientName = Strings.ChrW(this.rnd.Next(0, 24) + 97).ToString() + Strings.ChrW(this.rnd.Next(0, 24) + 97).ToString() + Strings.ChrW(this.rnd.Next(0, 24) + 97).ToString();
                        // Each name is a fixed prefix, three letters from 'a' to 'x', and the
                        // zero-padded counter; for example "Last1abc007".
                        thePatient.LastName = "Last1" + patientName + counter.ToString().PadLeft(3, '0');
                        thePatient.FirstName = "First" + patientName + counter.ToString().PadLeft(3, '0');

                        string patientID = thePatient.LastName + thePatient.FirstName;
                        // PatientID is capped at 30 characters. For example, "Last1abc007" +
                        // "Firstabc007" has 22 characters and is kept whole.
                        if (patientID.Length > 30)
                            patientID = patientID.Substring(0, 30);
                        thePatient.PatientID = patientID;
                        // Next(−300, −200) returns −300 to −201, so every patient is 201 to 300
                        // days old.
                        thePatient.DateOfBirth = DateTime.Now.AddDays(this.rnd.Next(-300, -200));
                        // doctor
                        double pDoc = this.rnd.NextDouble();
                        // About 30%, 40% and 20% of patients get one of the three doctor strings;
                        // the other 10% are left with whatever default Doctor has.
                        if (pDoc < 0.3) thePatient.Doctor = "Physician1";
                        else if (pDoc < 0.7) thePatient.Doctor = "Physician2";
                        else if (pDoc < 0.9) thePatient.Doctor = "Physician3";
                        // Add the tests for this patient
                        AddTests(thePatient, uow);
                        // commit the transaction, hence the changes, to the database
                        uow.CommitTransaction();
                    }
                    catch (Exception ex)
                    {
                        // Drop what this patient left uncommitted, so the next commit does not save it.
                        uow.RollbackTransaction();
                        // The loop continues with the next counter after a failure, so a bad
                        // patient is logged and skipped.
                        Module1.LogException(ex, true);
                    }
                }

                // Reloading makes the patient grids pick up the newly committed rows.
                XpCollPatients.Reload();
                XpCollRecentPatients.Reload();

                // The message is shown only when the whole loop finishes without an exception
                // escaping it.
                XtraMessageBox.Show(this, string.Format("Added {0} new patients", NEW_PATIENTS), Module1.BrandedProductName);
            }
            catch (Exception ex)
            {
                // Catches failures outside the per-patient handler, such as creating the
                // UnitOfWork or reloading the collections.
                Module1.LogException(ex, true);
            }
            finally
            {
                // Disposed on every path; uow stays null only if an exception is thrown before it
                // is created.
                if (uow != null)
                    uow.Dispose();
            }
        }

        /// <summary>
        /// Rewrites the memo with the test date followed by one fixed-width row per frequency.
        /// Column layout depends on the test kind and on whether the stored levels are scaled.
        /// </summary>
        void ShowFrequencyData(MemoEdit editor, Test t)
        {
            // Clearing first makes each call replace the memo text instead of appending to the
            // previous test's table.
            editor.EditValue = "";
            editor.EditValue = Conversions.ToString(editor.EditValue) + "\r\n" + Resources.TestDateAndTime + ": " + "\r\n" + "\r\n" + Conversions.ToString(t.TestDate) + "\r\n";
            if (t.Frequencies.Count == 0)
                editor.EditValue = Conversions.ToString(editor.EditValue) + "\r\n" + Resources.NoFrequencyDataIsAvailable;
            else
            {
                // Sorting and computing the display values must come before any row is built,
                // because the rows read the ToPlot values and print in list order.
                t.SortByFrequency();
                t.SetValuesToDisplay();
                // Flag bit 0 marks levels stored multiplied by 256. Sample data never sets it;
                // AddTests uses only 0 or 2.
                bool isScaled = (t.Flags & 1) != 0;
                // Header for test result listing
                string freqTable;
                // A negative TestType is TEOAE; any other value takes the DP branch.
                if (t.TestType < 0) // TEOAE
                {
                    if (isScaled)
                        freqTable = string.Format("{0,4}{1,8}{2,7}{3,7}{4,7}", "  F", "  L", "   TE", "   NF", "  SNR");
                    else
                        freqTable = "  F       L    TE   NF   SNR ";
                    editor.EditValue = Conversions.ToString(editor.EditValue) + "\r\n" + freqTable + "\r\n" + "\r\n";
                    string secondaryTEData = "";
                    for (int i = 0; i <= t.Frequencies.Count - 1; ++i)
                    {
                        Frequency f = t.Frequencies[i];
                        TETestFrequency tef = f as TETestFrequency;
                        if (tef != null)
                        {
                            // Only interested in secondary emissions in TEOAE
                            if (i == 0)
                            {
                                // Only the first row prints the TE peak. Scaled peaks are divided
                                // by 256, so 12800 prints as 50.
                                double TEAmp = isScaled ? tef.TEPeak / 256.0 : tef.TEPeak;
                                secondaryTEData = string.Format("{0:f0}", TEAmp);
                            }
                            else
                                secondaryTEData = "";
                        }
                        // A frequency that is not a TETestFrequency prints an invalid-frequency
                        // line instead of data.
                        if (tef == null)
                            freqTable = string.Format(Resources.InvalidFrequency, f.FrequencyValue);
                        else
                        {
                            string averagesLabel = Module1.GetLocalizedOutcome(tef);
                            // Rows with no accepted blocks print dashes instead of values.
                            // Frequencies below 10 get one decimal, so 2 prints as " 2.0".
                            if (tef.PercentBlockAccept <= 0)
                            {
                                // no sample was averaged: the result for this frequency is undefined
                                // this occurs during simulation or when the probe is off so let's make the output more obvious
                                if (tef.FrequencyValue < 10.0)
                                    freqTable = string.Format("{0,4:f1}   ---------------------", tef.FrequencyValue);
                                else
                                    freqTable = string.Format("{0,4}   ---------------------", tef.FrequencyValue);
                            }
                            else
                            {
                                // There are four layouts. Unscaled rows use 5-wide integer columns
                                // and the raw SNR; scaled rows use 7-wide one-decimal columns and
                                // SNRToPlot. The frequency gets one decimal only below 10.
                                if (!isScaled & tef.FrequencyValue < 10.0)
                                    freqTable = string.Format("{0,4:f1}{1,4}{2,4}{3,5}{4,5}{5,5}{6,4}", tef.FrequencyValue, "", secondaryTEData, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNR, averagesLabel);
                                else if (!isScaled)
                                    freqTable = string.Format("{0,4}{1,4}{2,4}{3,5}{4,5}{5,5}{6,4}", tef.FrequencyValue, "", secondaryTEData, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNR, averagesLabel);
                                else if (tef.FrequencyValue < 10.0)
                                    freqTable = string.Format("{0,4:f1}{1,4}{2,4}{3,7:f1}{4,7:f1}{5,7:f1}{6,4}", tef.FrequencyValue, "", secondaryTEData, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNRToPlot, averagesLabel);
                                else
                                    freqTable = string.Format("{0,4}{1,4}{2,4}{3,7:f1}{4,7:f1}{5,7:f1}{6,4}", tef.FrequencyValue, "", secondaryTEData, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNRToPlot, averagesLabel);
                            }

                        }
                        editor.EditValue = Conversions.ToString(editor.EditValue) + freqTable + "\r\n";
                    }
                }
                else // DP
                {
                    // The DP header names F2, the two stimulus levels L1 and L2, then DP, NF and
                    // SNR.
                    freqTable = isScaled ? string.Format("{0,4}{1,4}{2,4}{3,7}{4,7}{5,7}", "  F2", "  L1", "  L2", "   DP", "   NF", "  SNR") : "  F2  L1  L2   DP   NF   SNR ";
                    editor.EditValue = Conversions.ToString(editor.EditValue) + "\r\n" + freqTable + "\r\n" + "\r\n";
                    
                    // MAIN DATA
                    foreach (var freq in t.Frequencies)
                    {
                        // Here tef holds a DP frequency; any other object prints an "Invalid
                        // frequency" line.
                        DPTestFrequency tef = freq as DPTestFrequency;

                        if (tef == null)
                            freqTable = string.Format("Invalid frequency {0}", freq.FrequencyValue);
                        else
                        {
                            string averagesLabel = Module1.GetLocalizedOutcome(tef);
                            // l1 and l2 keep 0 unless the levels are scaled; the unscaled layouts
                            // print P1 and P2 directly.
                            float l1 = 0f, l2 = 0f;
                            if (isScaled)
                            {
                                l1 = (float)(tef.P1 / 256.0);
                                l2 = (float)(tef.P2 / 256.0);
                            }
                            // The unscaled cases differ only in the frequency format: f1 below 10
                            // and f0 from 10 up. For example, 12 prints as "  12".
                            if (!isScaled & tef.FrequencyValue < 10.0)
                            {
                                if (tef.PercentBlockAccept <= 0)
                                    freqTable = string.Format("{0,4:f1}  -------------------------", tef.FrequencyValue);
                                else
                                    freqTable = string.Format("{0,4:f1}{1,4}{2,4}{3,5}{4,5}{5,5}{6,4}", tef.FrequencyValue, tef.P1, tef.P2, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNR, averagesLabel);
                            }
                            else if (!isScaled)
                            {
                                if (tef.PercentBlockAccept <= 0)
                                    freqTable = string.Format("{0,4:f1}  -------------------------", tef.FrequencyValue);
                                else
                                    freqTable = string.Format("{0,4:f0}{1,4}{2,4}{3,5}{4,5}{5,5}{6,4}", tef.FrequencyValue, tef.P1, tef.P2, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNR, averagesLabel);
                            }
                            else if (isScaled & tef.FrequencyValue < 10.0)
                            {
                                // The scaled layouts print L1 and L2 divided by 256 with no
                                // decimals, and the levels with one decimal.
                                if (tef.PercentBlockAccept <= 0)
                                    freqTable = string.Format("{0,4:f1}  -------------------------------", tef.FrequencyValue);
                                else
                                    freqTable = string.Format("{0,4:f1}{1,4:f0}{2,4:f0}{3,7:f1}{4,7:f1}{5,7:f1}{6,4}", tef.FrequencyValue, l1, l2, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNRToPlot, averagesLabel);
                            }
                            else if (isScaled)
                            {
                                if (tef.PercentBlockAccept <= 0)
                                    freqTable = string.Format("{0,4:f1}  -------------------------------", tef.FrequencyValue);
                                else
                                    freqTable = string.Format("{0,4:f0}{1,4:f0}{2,4:f0}{3,7:f1}{4,7:f1}{5,7:f1}{6,4}", tef.FrequencyValue, l1, l2, tef.DPTEEmissionsToPlot, tef.NFToPlot, tef.SNRToPlot, averagesLabel);
                            }
                        }
                        // Each DP frequency adds exactly one line: data, dashes or invalid.
                        editor.EditValue = Conversions.ToString(editor.EditValue) + freqTable + "\r\n";
                    }
                }
            }
        }
        
        /// <summary>
        /// Hides and unbinds the three norm band series; used for TE tests and whenever no norm
        /// rows are produced.
        /// </summary>
        void HideBTNorms()
        {
            ChartDPTE.Series["BTHigh"].Visible = false;
            ChartDPTE.Series["BTMed"].Visible = false;
            ChartDPTE.Series["BTLow"].Visible = false;
            ChartDPTE.Series["BTHigh"].DataSource = null;
            ChartDPTE.Series["BTMed"].DataSource = null;
            ChartDPTE.Series["BTLow"].DataSource = null;
        }
        /// <summary>
        /// Expects at least two constant lines on the diagram's Y axis: index 0 is the 3-sigma line
        /// and index 1 the 6-sigma line. Both are hidden first, and at most one is shown again, and
        /// only when flag bit 2 is set.
        /// </summary>
        public static void SetMinEmissionsPassLine(Test t, XYDiagram diag, bool ShowInLegend)
        {
            diag.AxisY.ConstantLines[0].Visible = false;
            diag.AxisY.ConstantLines[0].ShowInLegend = false;
            diag.AxisY.ConstantLines[1].Visible = false;
            diag.AxisY.ConstantLines[1].ShowInLegend = false;
     
            // set the minimum emissions pass delimitation
            if ((t.Flags & 2) != 0)
            {
                if (t.TestType < 0) // TEOAE
                {
                    if (t.MinPassSetting == -5) // 3 sigma
                    {
                        diag.AxisY.ConstantLines[0].Visible = true;
                        diag.AxisY.ConstantLines[0].ShowInLegend = ShowInLegend;
                    }
                    else if (t.MinPassSetting == -10) // 6 sigma
                    {
                        diag.AxisY.ConstantLines[1].Visible = true;
                        diag.AxisY.ConstantLines[1].ShowInLegend = ShowInLegend;
                    }
                }
                else // DP
                {
                    if (t.MinPassSetting == 0) // 3 sigma
                    {
                        diag.AxisY.ConstantLines[0].Visible = true;
                        diag.AxisY.ConstantLines[0].ShowInLegend = ShowInLegend;
                    }
                }
            }
        }

        /// <summary>
        /// Replaces every constant line on the diagram with a single green line at PassSNR. It is
        /// applied to the SNR chart, so the DPTE chart's two minimum-emission lines remain for
        /// SetMinEmissionsPassLine.
        /// </summary>
        public static void SetPassSNRLine(Test t, XYDiagram diag, bool ShowInLegend)
        {
            diag.AxisY.ConstantLines.Clear();
            ConstantLine sl = new ConstantLine();

            sl.AxisValue = t.PassSNR;
            sl.Visible = true;
            sl.ShowInLegend = ShowInLegend;
            sl.LegendText = Resources.PassSNR;
            sl.ShowBehind = true;
            sl.Color = System.Drawing.Color.Green;
            diag.AxisY.ConstantLines.Add(sl);
        }

        /// <summary>
        /// Binds both charts to the test's sorted frequencies and sets titles, pass lines, norm
        /// bands and ear styling. A test with no frequencies leaves the charts unchanged.
        /// </summary>
        void ShowFrequencyGraphs(Test t)
        {
            if (t.Frequencies.Count == 0)
                return;

            t.SortByFrequency();
            t.SetValuesToDisplay();
            // Both charts share the same frequency list. ComputeBTValues later writes norm fields
            // onto these same objects.
            ChartDPTE.DataSource = t.Frequencies;
            ChartSNR.DataSource = t.Frequencies;
            
            ChartDPTE.Titles[0].Text = t.TestType < 0 ? Resources.TEOAETransientDashEvokedOtoacousticEmissionTestReport : Resources.DPOAEDistortionDashProductOtoacousticEmissionTestReport;
            ChartSNR.Titles[0].Text = Resources.SignaltoNoiseRatio;
            ChartSNR.SmallChartText.Text = ChartDPTE.SmallChartText.Text = Resources.IncreaseChartSize;            
            // hook up the signals to the chart
            Series dptePlots = ChartDPTE.Series["DPTE"];
            dptePlots.ArgumentDataMember = "FrequencyValue";
            // Each series plots one display property of the frequencies against FrequencyValue.
            dptePlots.ValueDataMembers.AddRange(new string[] { "DPTEEmissionsToPlot" });
            Series nfPlots = ChartDPTE.Series["NF"];
            nfPlots.ArgumentDataMember = "FrequencyValue";
            nfPlots.ValueDataMembers.AddRange(new string[] { "NFToPlot" });            
            Series snrPlots = ChartDPTE.Series["SNR"];
            snrPlots.ArgumentDataMember = "FrequencyValue";
            snrPlots.ValueDataMembers.AddRange(new string[] { "ClippedSNRToPlot" });            
            XYDiagram ThisDiag = (XYDiagram)ChartDPTE.Diagram;
            // The DPTE diagram keeps its designer constant lines, which SetMinEmissionsPassLine
            // toggles by index.
            SetMinEmissionsPassLine(t, ThisDiag, true);

            // update the SNR chart
            SetPassSNRLine(t, (XYDiagram)ChartSNR.Diagram, true);
            Series snrPlots2 = ChartSNR.Series["SNR"];
            snrPlots2.ArgumentDataMember = "FrequencyValue";
            snrPlots2.ValueDataMembers.AddRange(new string[] { "SNRToPlot" });
            Series dpSNRPlot = ChartSNR.Series["SNR_CLIPPED"];
            dpSNRPlot.ArgumentDataMember = "FrequencyValue";
            dpSNRPlot.ValueDataMembers.AddRange(new string[] { "ClippedSNRToPlot" });

            // show the norms
            DPTest dpt = null;
            // Only non-negative TestTypes are treated as DP; TE tests always get the norm bands
            // hidden.
            if (t.TestType >= 0)
            {
                dpt = t as DPTest;
            }
            if (dpt == null)
                HideBTNorms();
            else
            {
                var btNormsToPlot = new BindingList<DPTestFrequency>();
                // The list stays empty unless the test is a DPTest with targets of 65/55.
                ComputeBTValues(t.Frequencies, btNormsToPlot);
                if (btNormsToPlot.Count > 0)
                {
                    Series BTHighSeries = ChartDPTE.Series["BTHigh"];
                    BTHighSeries.DataSource = btNormsToPlot;
                    BTHighSeries.Visible = true;
                    BTHighSeries.ArgumentDataMember = "FrequencyValue";
                    // The three bands are the 95th to 90th, the 90th to 10th, and the 10th to 5th
                    // percentiles.
                    BTHighSeries.ValueDataMembers.AddRange(new string[] { "BTNPercentile95", "BTNPercentile90"});
                    Series BTMedSeries = ChartDPTE.Series["BTMed"];
                    BTMedSeries.DataSource = btNormsToPlot;
                    // The middle and low bands follow the high band's legend check box, while the
                    // high band itself is always made visible.
                    BTMedSeries.Visible = ChartDPTE.Series["BTHigh"].CheckedInLegend;
                    BTMedSeries.ArgumentDataMember = "FrequencyValue";
                    BTMedSeries.ValueDataMembers.AddRange(new string[] { "BTNPercentile90", "BTNPercentile10"});
                    Series BTLowSeries = ChartDPTE.Series["BTLow"];
                    BTLowSeries.DataSource = btNormsToPlot;
                    BTLowSeries.Visible = ChartDPTE.Series["BTHigh"].CheckedInLegend;
                    BTLowSeries.ArgumentDataMember = "FrequencyValue";
                    BTLowSeries.ValueDataMembers.AddRange(new string[] { "BTNPercentile10", "BTNPercentile5" });
                }
                else
                    HideBTNorms();
            }

            PointSeriesView PointView = (PointSeriesView)ChartDPTE.Series["DPTE"].View;
            // The right ear is drawn as red circles and the left ear as blue crosses. Any other
            // Ear value keeps the previous styling.
            if (t.Ear == 'R')
            {
                ChartDPTE.Series["DPTE"].View.Color = System.Drawing.Color.Red;
                PointView.PointMarkerOptions.Kind = MarkerKind.Circle;
                Marker m = (Marker)PointView.PointMarkerOptions;
                m.Color = System.Drawing.Color.Red;
                m.BorderColor = System.Drawing.Color.Red;
            }
            else if (t.Ear == 'L')
            {
                ChartDPTE.Series["DPTE"].View.Color = System.Drawing.Color.Blue;
                PointView.PointMarkerOptions.Kind = MarkerKind.Cross;
                Marker m = (Marker)PointView.PointMarkerOptions;
                m.Color = System.Drawing.Color.Blue;
                m.BorderColor = System.Drawing.Color.Blue;
            }
        }

        /// <summary>
        /// Fills FreqList with the DP frequencies, each carrying Boys Town percentiles. FreqList is
        /// emptied first and stays empty for an empty collection, a missing test, a TE test, or
        /// targets other than 65/55.
        /// </summary>
        public static void ComputeBTValues(XPCollection<Frequency> collection, BindingList<DPTestFrequency> FreqList)
        {
            FreqList.Clear();
            if (collection.Count == 0)
                return;
            // The first frequency's test stands for the whole collection, and every item is later
            // cast to DPTestFrequency.
            Test t = collection[0].TestBase;
            if (t == null)
            {
                return;
            }
            if (t.TestType < 0)
            {
                // not DP
                return;
            }
            var dpt = t as DPTest;
            if (dpt == null)
            {
                // not DP
                return;
            }
            if (!(dpt.TargetP1 == 65 & dpt.TargetP2 == 55))
            {
                // BT defined only for 65-55
                return;
            }

            foreach (var aFreq in collection)
            {
                var theFreq = (DPTestFrequency)aFreq;
                bool interpolationNotRequired = false;
                BTNormsDataPerFrequency refLowerFreq = null, refUpperFreq = null;
                // Frequencies outside 0.75 to 8.0 get zero percentiles but are still added, so
                // each input appears once in FreqList.
                if (theFreq.FrequencyValue < BT_MIN_FREQUENCY | theFreq.FrequencyValue > 8.0)
                {
                    // frequency outside the defined norms, hide the BT curves for this frequency
                    theFreq.BTNPercentile95 = 0f;
                    theFreq.BTNPercentile90 = 0f;
                    theFreq.BTNPercentile10 = 0f;
                    theFreq.BTNPercentile5 = 0f;
                    FreqList.Add(theFreq);
                    continue;
                }
                // The table is ascending, so the last entry below f2 and the one after it bracket
                // f2. Because f2 ≤ 8.0, i + 1 stays in range. Example: f2 = 2.5 ends with lower
                // 2.0 and upper 3.0.
                for (int i = 0; i <= BTNormsData.Count - 1; ++i)
                {
                    BTNormsDataPerFrequency dataPerFreq = BTNormsData[i];
                    // An exact match copies the entry's percentiles and stops the search, so no
                    // interpolation is done.
                    if (theFreq.FrequencyValue == dataPerFreq.Frequency)
                    {
                        // the norm exists for this frequency
                        dataPerFreq.SetValues(theFreq);
                        FreqList.Add(theFreq);
                        interpolationNotRequired = true;
                        break;
                    }
                    if (theFreq.FrequencyValue > dataPerFreq.Frequency)
                    {
                        // we need to interpolate between 2 values
                        refLowerFreq = BTNormsData[i];
                        refUpperFreq = BTNormsData[i + 1];
                    }
                    else
                        continue;
                }
                // compute the interpolation here
                if (!interpolationNotRequired)
                {
                    // Reached only when no exact match exists. Since f2 is then above 0.75, both
                    // references are set.
                    BTNormsDataPerFrequency.InterpolateValues(refLowerFreq, refUpperFreq, theFreq);
                    FreqList.Add(theFreq);
                }
            }
        }
    }
}
