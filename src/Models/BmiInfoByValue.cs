/*
 * Plain data holder with an integer ID and text Code, Name, Note and RemovedReason; it has no
 * behavior.
 */
namespace HealthCare.Models
{
    public class BmiInfoByValue
    {
        public int ID { get; set; }
        public string Code { get; set; }
        public string Name { get; set; }
        public string Note { get; set; }
        public string RemovedReason { get; set; }
    }
}
