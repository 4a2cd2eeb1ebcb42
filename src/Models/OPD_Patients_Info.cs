/*
 * Holds two shapes of patient data. OPD_Patients_Info uses typed values: nullable dates, integers
 * and booleans. Patient_Info_ById holds every value as a string, so moving data between the two
 * needs a conversion for each typed field.
 */
namespace HealthCare.Models
{
    public class OPD_Patients_Info
    {
        public int ID { get; set; }
        public string PatientsCode { get; set; }
        public string FullName { get; set; }
        /// <summary>
        /// Null when no birthday is set, rather than a default date.
        /// </summary>
        public DateTime? Birthday { get; set; }
        public string IDCard { get; set; }
        public DateTime? IsuseDateCard { get; set; }
        public string Phone { get; set; }
        public string Email { get; set; }
        public int? WardInfo { get; set; }
        public string Address { get; set; }
        public int? Sex_InfoID { get; set; }
        /// <summary>
        /// Marital is a nullable bool here, whereas ADM_Patients_Info keeps it as a string.
        /// </summary>
        public bool? Marital { get; set; }
        public string Nationality { get; set; }
        public int? Country_InfoID { get; set; }
        public string DrugAllergy { get; set; }
        public string Prehistoric { get; set; }
        /// <summary>
        /// Each health flag is bool?, so it can be true, false or unset.
        /// </summary>
        public bool? HepatitisB { get; set; }
        public bool? HepatitisC { get; set; }
        public bool? Tuberculosis { get; set; }
        public bool? Surgery { get; set; }
        public bool? HIV { get; set; }
        public string LocationRecordSave { get; set; }
        public string Note { get; set; }
        public string Status { get; set; }
        public int? Resource_InfoID { get; set; }
        public string CreateUser { get; set; }
        /// <summary>
        /// Audit fields record who created, edited and removed the record, each paired with a
        /// nullable date.
        /// </summary>
        public DateTime? CreateDate { get; set; }
        public string EditedUser { get; set; }
        public DateTime? EditedDate { get; set; }
        public string RemovedUser { get; set; }
        public DateTime? RemovedDate { get; set; }
        public string RemovedReason { get; set; }
    }

    public class Patient_Info_ById
    {
        /// <summary>
        /// Holds an ID as text, whereas OPD_Patients_Info has its ID as an int.
        /// </summary>
        public string ID_OPD { get; set; }
        public string PatientsCode { get; set; }
        public string FullName { get; set; }
        public string IDCard { get; set; }
        public string IsuseDateCard { get; set; }
        public string Phone { get; set; }
        public string Email { get; set; }
        public string WardInfo { get; set; }
        public string Address { get; set; }
        public string Sex_InfoID { get; set; }
        public string Marital { get; set; }
        public string DrugAllergy { get; set; }
        public string Prehistoric { get; set; }
        public string HepatitisB { get; set; }
        public string HepatitisC { get; set; }
        public string Tuberculosis { get; set; }
        public string Surgery { get; set; }
        public string HIV { get; set; }
        public string LocationRecordSave { get; set; }
        public string Note_OPD { get; set; }
        public string Birthday { get; set; }
        public string Country_InfoID { get; set; }
        public string Nationality { get; set; }
        /// <summary>
        /// YearOld has no counterpart in OPD_Patients_Info and is stored as given; nothing here
        /// computes it from Birthday.
        /// </summary>
        public string YearOld { get; set; }
    }
}
