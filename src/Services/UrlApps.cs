/*
 * Base addresses for the backend APIs. UrlAPI is read once from the HEALTHCARE_API environment
 * variable and falls back to the built-in address when that variable is unset.
 */
namespace HealthCare.Services
{
    public static class UrlApps
    {
        public const string UrlADM = "https://admapi.clinic-erp.example/";
        public const string UrlLANRANEX = "https://clientapi.clinic-erp.example/";
        public static readonly string UrlAPI = Environment.GetEnvironmentVariable("HEALTHCARE_API") ?? "https://mbapi.clinic-erp.example/internalMB/ExcutiveAPI";
    }
}
