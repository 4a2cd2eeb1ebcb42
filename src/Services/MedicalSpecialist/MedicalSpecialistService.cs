/*
 * Fetches the specialist table from the "BIR" system through the APIGetWay and
 * MainFunction.CallApi wrapper path. It returns the raw JSON strings in Data, or null when the
 * response or its Data is null or empty, and callers deserialize each entry themselves.
 */
using HealthCare.Data;
using HealthCare.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace HealthCare.Services.MedicalSpecialist
{
	public class MedicalSpecialistService
	{
		LoginDatabase loginDatabase = new LoginDatabase();
		public MedicalSpecialistService()
		{
		}
		public async Task<List<string>> MedicalSpecialist()
		{
			APIGetWay aPIGetWay = new APIGetWay();
			GetWayResult getWay = await aPIGetWay.GetURL("BIR", "");
			string j_api = getWay.url + "Specialist_Info/GetTableSpecialist_MB";
			var param = JsonConvert.SerializeObject(new APIObject { url = j_api, json = "" });
			Result_ApiReposive<string> result = await MainFunction<string>.CallApi(UrlApps.UrlAPI, "POST", getWay.header, param);
			if (result != null && result.Data != null && result.Data.Count > 0)
			{
				return result.Data;
			}
			else
			{
				return null;
			}
		}
	}
}
