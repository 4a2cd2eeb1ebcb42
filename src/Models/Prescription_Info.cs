/*
 * Holds one prescription header with int STT, ID, DoctorID, DateUse and StatusID, and text fields
 * for code, patient, diagnosis name, creator and date.
 */
namespace HealthCare.Models
{
    public class Prescription_Info
    {
        public int STT { get; set; }
        public int ID { get; set; }
        public string Code { get; set; }
        public string FullName { get; set; }
        public string Phone { get; set; }
        public int DoctorID { get; set; }
        public string ICD_Name { get; set; }
        public string CreateUser { get; set; }
        public string CreateDate { get; set; }
        /// <summary>
        /// Patients_InfoID is a string, unlike the int ID of Patients_Info.
        /// </summary>
        public string Patients_InfoID { get; set; }
        public int DateUse { get; set; }
        public int StatusID { get; set; }
        public string DoctorName { get; set; }
    }
}
