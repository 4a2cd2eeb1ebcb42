/*
 * Defines a flat record that joins patient visit details, closing doctor and summary fields with
 * one service's code, conclusion, advice and signature image, plus a TestCodeData entry linking a
 * service ID and code to a test code with status flags.
 */
namespace HealthCare.Models
{
    public class PatientAndServiceKLLK
    {
        public string VisitCode { get; set; }
        public string FullName { get; set; }
        /// <summary>
        /// VisitID, PatientsID and Services_InfoID are ints while the other identifiers are
        /// strings, so joins against string IDs need parsing.
        /// </summary>
        public int VisitID { get; set; }
        public int PatientsID { get; set; }
        public string Gender { get; set; }
        public string Birthday { get; set; }
        public string Address { get; set; }
        public string Phone { get; set; }
        public string Bilingual { get; set; }
        public string DoctorClosingID { get; set; }
        public string DoctorClosing { get; set; }
        public string DateClosing { get; set; }
        public string SumStatus { get; set; }
        public string DoctorComent { get; set; }
        public string HealthyTypeID { get; set; }
        public string HealthyType { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public string SpecialistCode { get; set; }
        public string Conclude { get; set; }
        public string Advice { get; set; }
        public string Normal { get; set; }
        public string ConcludePlus { get; set; }
        public string AdvicePlus { get; set; }
        public int Services_InfoID { get; set; }
        public string ImgSign { get; set; }
    }

    public class TestCodeData
    {
        public string ID { get; set; }
        public string ServiceInfoID { get; set; }
        public string ServiceCode { get; set; }
        public string TestCode { get; set; }
        /// <summary>
        /// IsServiceDisabled is a string rather than a bool, so checking it means comparing text.
        /// </summary>
        public string IsServiceDisabled { get; set; }
        public string Status { get; set; }
    }
}
