/*
 * Holds one card summary entirely as strings: status code and name, patient identity, visit
 * allowances, activation and expiry dates, and price and usage totals.
 */
namespace HealthCare.Models
{
    public class Medical_Card_Data
    {
        public string ID { get; set; }
        public string Code { get; set; }
        public string StatusID { get; set; }
        public string CardStatusName {  get; set; }
        public string Patients_InfoID { get; set; }
        public string FullName { get; set; }
        public string PatientCode { get; set; }
        public string Phone { get; set; }
        public string NumFreeVisit { get; set; }
        public string NumExtend { get; set; }
        public string ActivedDate { get; set; }
        public string ExpirationDate { get; set; }
        public string ExpirationDateCompare { get; set; }
        /// <summary>
        /// SalePrice is a string here but a double in MedicalCard_Old, so copying between them
        /// needs a parse.
        /// </summary>
        public string SalePrice { get; set; }
        public string ValueUse { get; set; }
        public string TotalUsed { get; set; }
    }
}
