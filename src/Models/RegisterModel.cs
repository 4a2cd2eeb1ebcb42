/*
 * Defines a one-field phone payload and a full patient profile with identity, contact, login,
 * device and token fields, health history flags, and nullable dates and ranks.
 */
using System;

namespace HealthCare.Models
{
    public class Json_Register
    {
        public string Phone { get; set; }
    }

    public class Patients_Info
    {
        public int ID { get; set; }
        public string FullName { get; set; }
        public string IDCard { get; set; }
        /// <summary>
        /// The DateTime? fields such as IsuseDateCard, RemoveDate and Birthday can be null, while
        /// CreateDate is a plain DateTime and reads as DateTime.MinValue when unset.
        /// </summary>
        public DateTime? IsuseDateCard { get; set; }
        public string Phone { get; set; }
        public string Email { get; set; }
        public string AreaInfo { get; set; }
        public string Address { get; set; }
        public string Sex { get; set; }
        public bool? Marital { get; set; }
        public string UserName { get; set; }
        public string PassWord { get; set; }
        public string DeviceIME { get; set; }
        public string Token { get; set; }
        public string ProjectCode { get; set; }
        public int? IdPatitentsClient { get; set; }
        public string Avatar { get; set; }
        public string Note { get; set; }
        public string Status { get; set; }
        public string CreateUser { get; set; }
        public DateTime CreateDate { get; set; }
        public string RemoveUser { get; set; }
        public DateTime? RemoveDate { get; set; }
        /// <summary>
        /// MedicalCard is a non-nullable int, so an unset value reads as 0.
        /// </summary>
        public int MedicalCard { get; set; }
        public DateTime? Birthday { get; set; }
        public int? Membership_RankID { get; set; }
        public string DrugAllergy { get; set; }
        public string Prehistoric { get; set; }
        /// <summary>
        /// The bool? health flags have three states, true, false or null when no value was given;
        /// treating null as false loses that distinction.
        /// </summary>
        public bool? HepatitisB { get; set; }
        public bool? HepatitisC { get; set; }
        public bool? Tuberculosis { get; set; }
        public bool? Surgery { get; set; }
        public bool? HIV { get; set; }
        public string BloodGroup_RH { get; set; }
        public int? GUIID { get; set; }
    }
}
