/*
 * Refreshes a local doctor table from the SHC public doctor list and reads it back. GetListDoctor
 * clears the stored list only when the response has at least one entry. It then saves each doctor
 * whose DoctorIMG is non-empty and skips the rest. GetData_Info_Doctor_Tables returns what was
 * stored, without contacting the server.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Services.Book.Doctor
{
    public class DoctorService
    {
        DoctorDatabase doctorDatabase;
        public DoctorService()
        {

        }
        public async Task GetListDoctor()
        {
            doctorDatabase = new DoctorDatabase();
            APIGetWay apiGetWay = new APIGetWay();
            GetWayResult result = await apiGetWay.GetURL("SHC", "");
            string api = result.url + "Booking_Info/GetPublicDoctorList";
            string data = JsonConvert.SerializeObject(new APIObject { url = api, json = "" });

            Result_ApiReposive<string> rs1 = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", result.header, data);
            if (rs1.Data != null)
            {
                if (rs1.Data.Count > 0)
                {
                    await doctorDatabase.Delete_List_Doctor_Data();
                    // One table object is reused for every save, with its four fields overwritten
                    // on each pass.
                    Data_Info_Doctor_Table data_Info_Doctor_Table = new Data_Info_Doctor_Table();
                    foreach (var item in rs1.Data)
                    {
                        Data_Info_Doctor data_Info_Doctor = JsonConvert.DeserializeObject<Data_Info_Doctor>(item);
                        if(!string.IsNullOrEmpty(data_Info_Doctor.DoctorIMG))
                        {
                            data_Info_Doctor_Table.Specialist = data_Info_Doctor.Specialist;
                            // Keeps DoctorIMG from index 23 on. A shorter non-empty value throws
                            // ArgumentOutOfRangeException, which propagates because nothing here
                            // catches it.
                            data_Info_Doctor_Table.DoctorIMG = data_Info_Doctor.DoctorIMG.Substring(23);
                            data_Info_Doctor_Table.FullName = data_Info_Doctor.FullName;
                            data_Info_Doctor_Table.Rank = data_Info_Doctor.Rank;
                            await doctorDatabase.SaveItem_Doctor_Async(data_Info_Doctor_Table);
                        }    
                      
                    }
                }
            }

        }
        public async Task< List< Data_Info_Doctor_Table>> GetData_Info_Doctor_Tables()
        {
            doctorDatabase = new DoctorDatabase();
            return await doctorDatabase.GetData_Info_Doctor_Tables();
        }
    }
}
