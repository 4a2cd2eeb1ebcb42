/*
 * Defines the user and project details with their list of system code and database info pairs. It
 * also defines two SQLite row types that hold those values under auto-incremented integer keys.
 */
using SQLite;
using System.Security.Cryptography.X509Certificates;
using static System.Net.WebRequestMethods;

namespace HealthCare.Models
{
    public class ApiInfo
    {
        public string UserName { get; set; }
        public string UserId { get; set; }
        public string ProjectCode { get; set; }
        /// <summary>
        /// Each entry pairs a SystemCode with its DatabaseInfo. Api_Info_Data holds the same two
        /// values as a table row, and User_Project_Data adds a Token to the user fields.
        /// </summary>
        public List<Apiinfo> List_Detail { get; set; }
    }
    public class User_Project_Data
    {
        [PrimaryKey]
        [AutoIncrement]
        public int ID { get; set; }

        public string UserName { get; set; }
        public string UserId { get; set; }
        public string ProjectCode { get; set; }
        public string Token { get; set; }
    }

    public class Api_Info_Data
    {
        [PrimaryKey]
        [AutoIncrement]
        public int ID { get; set; }
        public string SystemCode { get; set; }
        public string DatabaseInfo { get; set; }
    }

    public class Apiinfo
    {
        public string SystemCode { get; set; }
        public string DatabaseInfo { get; set; }
    }
}
