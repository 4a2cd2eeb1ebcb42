/*
 * Plain data shapes for account features: a message-plus-data result wrapper, the avatar update
 * payload, an id/text pair, and a family-relationship row that links a main patient record to a
 * sub record through integer ids and a relationship type id.
 */
using System;

namespace HealthCare.Models
{
    public class Account
    {
        public Account() { }
    }

    public class Account_Result
    {
        public string Mes { get; set; }
        public string Data { get; set; }
    }

    public class Data_Update_Avatar
    {
        public string id { get; set; }
        /// <summary>
        /// AccountService fills this with a data URL: the prefix "data:image/webp;base64," followed
        /// by the base64 text.
        /// </summary>
        public string Avatar { get; set; }
    }

    public class  Relationship
    {
        public string id { get; set; }   
        public string text { get; set; }   
    }

    public class Data_Relationships
    {
        public int ID { get; set; }
        public int Patients_Info_Main { get; set; }
        public int Patients_Info_Sub { get; set; }
        public int Family_Relationships_TypeID { get; set; }
        public string RelationshipType { get; set; }
        public string FullName { get; set; }
        public string Birthday { get; set; }
        public string IDCard { get; set; }
        public string Phone { get; set; }
        public string Sex { get; set; }
        public string CreateUser { get; set; }
        public DateTime CreateDate { get; set; }
    }
}
