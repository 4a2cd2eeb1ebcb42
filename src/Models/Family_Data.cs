/*
 * Holds one family-relationship record as plain strings, pairing main and sub patient references
 * with a relative's personal details and creation audit fields.
 */
namespace HealthCare.Models
{
    public class Family_Data
    {
        public string ID { get; set; }
        public string Patients_Info_Main { get; set; }
        public string Patients_Info_Sub { get; set; }
        public string Family_Relationships_TypeID { get; set; }
        public string RelationshipType { get; set; }
        public string FullName { get; set; }
        /// <summary>
        /// Birthday and CreateDate are strings, so any date arithmetic needs them parsed first.
        /// </summary>
        public string Birthday { get; set; }
        public string IDCard { get; set; }
        public string Phone { get; set; }
        public string Sex { get; set; }
        public string CreateUser { get; set; }
        public string CreateDate { get; set; }
    }
}
