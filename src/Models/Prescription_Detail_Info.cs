/*
 * Holds one prescription line entirely as strings: ordering and parent identifiers, product and
 * active substance, quantity and dosage schedule, meals, type, unit and current stock.
 */
namespace HealthCare.Models
{
    public class Prescription_Detail_Info
    {
        public string STT { get; set; }

        public string Idx { get; set; }
        public string PrescriptionID { get; set; }
        public string Prescription_DetailID { get; set; }
        public string ID { get; set; }
        public string Product_Name { get; set; }
        public string Quantity { get; set; }
        public string Dosage { get; set; }
        /// <summary>
        /// NumDay, NumTimes and NumQuantity are text, so computing a total such as 5 days times 2
        /// doses needs each one parsed to a number first.
        /// </summary>
        public string NumDay { get; set; }
        public string NumTimes { get; set; }
        public string NumQuantity { get; set; }
        public string Note { get; set; }
        public string WareHouse_ProductID { get; set; }
        public string ActiveSubstanceCode { get; set; }
        public string ActiveSubstanceName { get; set; }
        public string Meals { get; set; }
        public string PHA_OutListName { get; set; }
        public string PHA_TypeID { get; set; }
        public string Product_InfoID { get; set; }
        public string Unit { get; set; }
        public string CurrentStock { get; set; }
    }
}
