/*
 * Holds one card record with SalePrice and ValuePrice as doubles and every other field, including
 * counts and dates, as strings.
 */
namespace HealthCare.Models
{
    public class MedicalCard_Old
    {
        public string ID { get; set; }
        public string Code { get; set; }
        public string Patients_InfoID { get; set; }
        public string FullName { get; set; }
        public string PatientCode { get; set; }
        public double SalePrice { get; set; }
        public double ValuePrice { get; set; }
        /// <summary>
        /// NumFreeVisit and NumExtend are strings here, so counting visits down needs parsing, e.g.
        /// "3" to 3.
        /// </summary>
        public string NumFreeVisit { get; set; }
        public string NumExtend { get; set; }
        public string ActivedDate { get; set; }
        public string ExpirationDate { get; set; }
        public string UserHandOver { get; set; }
        public string UserRecipient { get; set; }
        public string Note { get; set; }
        public string StatusID { get; set; }
    }
}
