/*
 * Defines the login request fields and three result types that each carry a numeric Code and a
 * message, two of them also with an ID. It also defines a SQLite row that records a UserName,
 * Password and NgayLogin under an auto-incremented key.
 */
using SQLite;

namespace HealthCare.Models
{
    public class LoginInfo
    {
        public string username { get; set; }
        public string password { get; set; }
        public string projectCode { get; set; }
        public string ip { get; set; }
        public string devices { get; set; }
    }
    public class Result_Mess
    {
        public int Code { get; set; }
        public string Mess { get; set; }
    }
    /// <summary>
    /// Result_Mess_SendOTP and Result_Mess_Register have identical members.
    /// </summary>
    public class Result_Mess_SendOTP
    {
        public int Code { get; set; }
        public string Mess { get; set; }
        public int ID { get; set; }
    }
    public class Result_Mess_Register
    {
        public int Code { get; set; }
        public string Mess { get; set; }
        public int ID { get; set; }
    }

    public class Info_Login_Data
    {
        [PrimaryKey]
        [AutoIncrement]
        public int Id { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public string NgayLogin { get; set; }
    }
}
