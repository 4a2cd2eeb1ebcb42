/*
 * Declares a memberless UserLoginObject and a ResultLogin that groups account info, an API info
 * list and a visit history list.
 */
using System.Collections.Generic;

namespace HealthCare.Models
{
    public class UserLoginObject
    {
        public UserLoginObject()
        {
        }
    }

    public class ResultLogin
    {
        public ADM_Patients_Info AccountInfo { get; set; }
        public List<ApiInfo> List_ApiInfo {  get; set; }
        public List<historyvisti_byidpatient> HistoryVisit { get; set; }
    }
}
