namespace HealthCare.Models
{
    /// <summary>
    /// Body of a personal-info update; dates are dd/MM/yyyy text.
    /// </summary>
    public class Data_Update_Patient_Info
    {
        public string id { get; set; }
        public string phone { get; set; }
        public string fullName { get; set; }
        public string idCard { get; set; }
        public string isuseDateCard { get; set; }
        public string birthday { get; set; }
        public string sex { get; set; }
        public string address { get; set; }
        public string email { get; set; }
    }
}
