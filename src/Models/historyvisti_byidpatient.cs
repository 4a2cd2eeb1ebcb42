/*
 * Plain data holder for visit history data. It has the same text properties as History_Visit_Data,
 * but no SQLite attributes and a nullable integer ID.
 */
namespace HealthCare.Models
{
   
    public class historyvisti_byidpatient
    {
        /// <summary>
        /// Nullable, so a missing ID comes through as null instead of zero.
        /// </summary>
        public int? ID { get; set; }
        public string ProjectCode { get; set; }
        public string ClientVisit { get; set; }
        public string Date { get; set; }
        public string Patients_Name { get; set; }
        public string CodeVisitClient { get; set; }
        public string IDVisitClient { get; set; }
        public string VisitTypeName { get; set; }
        public string Address { get; set; }
        public string ImgCompany { get; set; }
        public string Weight { get; set; }
        public string Height { get; set; }
        public string BMI_Result { get; set; }
        public string BMI_Info { get; set; }
        public string Header { get; set; }
        public string IDKey { get; set; }
        public string URL { get; set; }

    }
}
