/*
 * Defines the SQLite row for a stored visit history entry, keyed by an auto-incremented Id.
 */
using SQLite;

namespace HealthCare.Models
{
    public class History_Visit_Data
    {
        [PrimaryKey]
        [AutoIncrement]
        public int Id { get; set; }
        /// <summary>
        /// Apart from this field and Id, the properties match historyvisti_byidpatient. Its int? ID
        /// is held here as the string ID_History_Visit, alongside the local key.
        /// </summary>
        public string ID_History_Visit { get; set; }
        public string ProjectCode { get; set; }
        public string ClientVisit { get; set; }
        public string Date { get; set; }
        public string Patients_Name { get; set; }
        public string CodeVisitClient { get; set; }
        public string IDVisitClient { get; set; }
        public string VisitTypeName { get; set; }
        public string Address { get; set; }
        public string ImgCompany { get; set; }
        /// <summary>
        /// Weight, Height and the BMI values are text, so any arithmetic on them needs parsing
        /// first.
        /// </summary>
        public string Weight { get; set; }
        public string Height { get; set; }
        public string BMI_Result { get; set; }
        public string BMI_Info { get; set; }
        public string Header { get; set; }
        public string IDKey { get; set; }
        public string URL { get; set; }

    }
}
