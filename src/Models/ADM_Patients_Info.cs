/*
 * Holds one patient's account and health profile as plain properties, with no behavior.
 */
namespace HealthCare.Models
{
    public class ADM_Patients_Info
    {
        public int ID { get; set; }
        public string FullName { get; set; }
        public string IDCard { get; set; }
        public string IsuseDateCard { get; set; }
        public string Phone { get; set; }
        public string Email { get; set; }
        public string AreaInfo { get; set; }
        public string Address { get; set; }
        public string Sex { get; set; }
        public string Marital { get; set; }
        public string UserName { get; set; }
        public string PassWord { get; set; }
        public string DeviceIME { get; set; }
        public string Token { get; set; }
        public string ProjectCode { get; set; }
        public string IdPatitentsClient { get; set; }
        public string Avatar { get; set; }
        public string Note { get; set; }
        public string Status { get; set; }
        public string CreateUser { get; set; }
        /// <summary>
        /// Dates such as CreateDate and Birthday are kept as strings, so nothing here parses or
        /// checks their format.
        /// </summary>
        public string CreateDate { get; set; }
        public string RemoveUser { get; set; }
        public string RemoveDate { get; set; }
       
        /// <summary>
        /// MedicalCard and ID are the only integer properties; every other value is text.
        /// </summary>
        public int MedicalCard { get; set; }
        public string Birthday { get; set; }
        public string Membership_RankID { get; set; }
        public string DrugAllergy { get; set; }
        public string Prehistoric { get; set; }
        /// <summary>
        /// HepatitisB through HIV are strings here, while OPD_Patients_Info holds the same names as
        /// bool?.
        /// </summary>
        public string HepatitisB { get; set; }
        public string HepatitisC { get; set; }
        public string Tuberculosis { get; set; }
        public string Surgery { get; set; }
        public string HIV { get; set; }
        public string BloodGroup_RH { get; set; }
        public string GUIID { get; set; }
    }
}
