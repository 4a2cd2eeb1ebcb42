namespace HealthCare.Models
{
    /// <summary>
    /// A doctor as the server sends it; DoctorIMG is a data URI.
    /// </summary>
    public class Data_Info_Doctor
    {
        public string DoctorIMG { get; set; }
        public string Specialist { get; set; }
        public string FullName { get; set; }
        public string Rank { get; set; }
    }

    /// <summary>
    /// Local row of a doctor; DoctorIMG holds the Base64 image without its data-URI prefix.
    /// </summary>
    public class Data_Info_Doctor_Table
    {
        [SQLite.PrimaryKey, SQLite.AutoIncrement]
        public int Id_Table { get; set; }
        public string DoctorIMG { get; set; }
        public string Specialist { get; set; }
        public string FullName { get; set; }
        public string Rank { get; set; }
    }
}
