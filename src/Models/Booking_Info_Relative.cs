/*
 * Info_Nguoi_Than_Put carries a Booking_Info object alongside Booking_InfoID, while
 * Booking_Info_Relative_Table drops that object for a flat local SQLite row; every date field is
 * kept as text in both, not as DateTime.
 */
namespace HealthCare.Models
{
    /// <summary>
    /// A relative attached to a booking, as sent to and read from the server.
    /// </summary>
    public class Info_Nguoi_Than_Put
    {
        public string ID { get; set; }
        public string Booking_InfoID { get; set; }
        public Booking_Info Booking_Info { get; set; }
        public string FullName { get; set; }
        public string Gender { get; set; }
        public string Birthday { get; set; }
        public string Note { get; set; }
        public string Status { get; set; }
        public string CreateUser { get; set; }
        public string CreateDate { get; set; }
        public string EditedUser { get; set; }
        public string EditedDate { get; set; }
        public string RemovedUser { get; set; }
        public string RemovedDate { get; set; }
    }

    /// <summary>
    /// Local row of a booking's relative.
    /// </summary>
    public class Booking_Info_Relative_Table
    {
        /// <summary>
        /// SQLite assigns this on insert; nothing makes the server's ID unique here, so inserting
        /// the same relative twice yields two rows with equal ID.
        /// </summary>
        [SQLite.PrimaryKey, SQLite.AutoIncrement]
        public int Id_Table { get; set; }
        public string ID { get; set; }
        public string Booking_InfoID { get; set; }
        public string FullName { get; set; }
        public string Gender { get; set; }
        public string Birthday { get; set; }
        public string Note { get; set; }
        public string Status { get; set; }
        public string CreateUser { get; set; }
        public string CreateDate { get; set; }
        public string EditedUser { get; set; }
        public string EditedDate { get; set; }
        public string RemovedUser { get; set; }
        public string RemovedDate { get; set; }
    }
}
