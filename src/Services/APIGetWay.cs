/*
 * Builds the base URL and Basic header that callers use to reach a module's gateway. GetURL loads
 * the stored user-project rows and API rows, and reads the "Default" API rows when the first read
 * is null. A module other than "ADM" with a matching API row gets a header built from that row's
 * DatabaseInfo, the first user row's id and name, and the project code. "ADM", or no API rows at
 * all, gets fixed admin values.
 */
using Google.Apis.Auth.OAuth2;
using HealthCare.Data;
using HealthCare.Models;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace HealthCare.Services
{
    public class APIGetWay
    {
        public APIGetWay()
        {
        }

        public async Task<GetWayResult> GetURL(string modulename, string projectcode = "")
        {
            LoginDatabase loginDatabase = new LoginDatabase();
            GetWayResult rs = new GetWayResult();
            List<User_Project_Data> api_info = await loginDatabase.GetItems_User_Project_Async();
            List<Api_Info_Data> gateway_info = await loginDatabase.GetItems_Api_Async();
            if (gateway_info == null)
            {
                gateway_info = await loginDatabase.GetItems_Api_Async("Default");
            }
            if (gateway_info != null && modulename != "ADM")
            {
                // SystemCode is uppercased but modulename is not, so callers must pass the module
                // code in uppercase.
                Api_Info_Data sysapi = gateway_info.FirstOrDefault(r => r.SystemCode.ToUpper() == modulename);
                if (sysapi != null)
                {
                    rs.header = $"Basic {sysapi.DatabaseInfo}:{api_info[0].UserId}:{api_info[0].UserName}:{projectcode}:{sysapi.DatabaseInfo}";

                    if (modulename == "MER")
                    {
                        modulename = "IMG";
                    }
                    rs.url = "https://" + modulename.ToLower() + "api.clinicgate.example/";
                }
                else
                {
                    // With no matching row, the result goes back with url, header and modulename
                    // all unset.
                    return rs;
                }
            }
            else
            {
                // An empty project code is sent as "0".
                projectcode = !string.IsNullOrEmpty(projectcode) ? projectcode : "0";
                rs.header = "Basic YOUR_DEFAULT_DATABASE_INFO:0:0:" + projectcode + ":YOUR_DEFAULT_DATABASE_INFO";
                rs.url = "https://admapi.clinicgate.example/";
            }
            rs.modulename = modulename;

            return rs;
        }
    }
}
