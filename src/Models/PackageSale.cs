/*
 * Defines a package record with title, icon, sale price, description, active window and status,
 * and a detail record holding content plus create, edit and remove audit fields.
 */
namespace HealthCare.Models
{
    public class PackageSaleModel
    {
        public int ID { get; set; }
        public string Title { get; set; }   
        public string Icon {  get; set; }
        /// <summary>
        /// PriceSale is a string, so arithmetic on it needs parsing first.
        /// </summary>
        public string PriceSale {  get; set; }
        public string Note {  get; set; }
        public string Description {  get; set; }
        public string ActiveDate {  get; set; }
        public string EndDate {  get; set; }
        public string Status {  get; set; }
        public string CreateUser {  get; set; }
    }

    public class PackageSaleDetail
    {
        public int ID { get; set; }
        public string PackageSale_Info { get; set; }
        /// <summary>
        /// PackageSale_InfoID is a string while PackageSaleModel.ID is an int, so matching the two
        /// needs a conversion, e.g. "12" parsed to 12.
        /// </summary>
        public string PackageSale_InfoID { get; set; }
        public string Content { get; set; }
        public string Status { get; set; }
        public string CreateUser { get; set; }
        public string CreateDate { get; set; }
        public string EditedUser { get; set; }
        public string EditedDate {  get; set; }
        public string RemovedUser { get; set; }
        public string RemovedDate {  get; set; }
        public string RemovedReason {  get; set; }
    }
}
