/*
 * Defines a result record with an int ID, visit and patient text, note, content and create and
 * remove audit fields, plus a SQLite table copy with the same properties and an auto-increment
 * Id_Table key.
 */
namespace HealthCare.Models
{
    public class Result_IMG
    {
        public int ID { get; set; }
        public string VisitCode { get; set; }
        public string PatientName { get; set; }
        public string Note { get; set; }
        public string CreateDate { get; set; }
        public string CreateUser { get; set; }
        public string RemovedDate { get; set; }
        public string RemovedUser { get; set; }
        public string Content { get; set; }
    }

    public class Result_IMG_Data
    {
        /// <summary>
        /// Id_Table is assigned by SQLite on insert; ID stays the record's own int and is not
        /// constrained to be unique in the table.
        /// </summary>
        [SQLite.PrimaryKey, SQLite.AutoIncrement]
        public int Id_Table { get; set; }

        public int ID { get; set; }
        public string VisitCode { get; set; }
        public string PatientName { get; set; }
        public string Note { get; set; }
        public string CreateDate { get; set; }
        public string CreateUser { get; set; }
        public string RemovedDate { get; set; }
        public string RemovedUser { get; set; }
        public string Content { get; set; }
    }
}
