/*
 * Minimal history entry: int ID, date kept as string, int StatusID.
 */
namespace HealthCare.Models
{
    public class History
    {
        public int ID { get; set; }

        // Ngày khám
        public string CreateDate { get; set; }

        public int StatusID { get; set; }
    }
}
