/*
 * Persisted patient record; its Tests collection shares the "Patient-Tests" association name with
 * Test.Patient, which pairs the two ends, so a test added to it links back to its patient.
 */
using System;
using DevExpress.Xpo;

namespace ExpressDB
{
    /// <summary>A patient and the tests taken.</summary>
    public class Patient : XPObject
    {
        public Patient(Session session) : base(session) { }

        public string LastName { get; set; }
        public string FirstName { get; set; }
        public string PatientID { get; set; }
        public DateTime DateOfBirth { get; set; }
        public string Doctor { get; set; }

        [Association("Patient-Tests")]
        public XPCollection<Test> Tests { get { return GetCollection<Test>("Tests"); } }
    }
}
